' Lists temporary permission records in a grid, colours each row by how close its "Termin" date
' is, exports the visible rows to Excel or a delimited file, and offers context-menu actions for
' the current row. On load, Refresh_Data fetches the table from dc and binds it, and only then is
' form security applied. The MouseDown handler moves the grid's current row to the row under the
' pointer. The context menu's Opening handler and every menu action then read their values from
' that current row.
Imports System.ComponentModel
Imports _DataClass

Public Class frmTempBerechtigung
    ''' <summary>
    ''' Data access object used both to load the records and to deactivate one.
    ''' </summary>
    Dim dc As New DataClass
    Dim SpaltenTitel As New Utils.Tabellenspalte
    Dim sec As New Utils.MySecurity

    Private Sub frmTempBerechtigung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Refresh_Data()
        sec.Set_Form_Security(Me)
    End Sub
    ''' <summary>
    ''' Called on load and again after a deactivation, so the grid always shows the table most
    ''' recently returned by dc.
    ''' </summary>
    Public Sub Refresh_Data()
        Dim dt As New DataTable
        dt = dc.Get_Temp_Berechtgungen

        ' Clearing the DataSource first makes the grid drop its previous binding before it binds
        ' to the new table.
        C1Daten.DataSource = Nothing
        C1Daten.DataSource = dt
        C1Daten.DataMember = dt.TableName

        ' Column titles are looked up under the key "TempBerechtigung" for the bound table.
        SpaltenTitel.Spaltentitel_aktualisieren(C1Daten, "TempBerechtigung", dt, True)

    End Sub
    Private Sub SchliessenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SchliessenToolStripMenuItem.Click

        Me.Close()

    End Sub

    Private Sub TSBtnQuit_Click(sender As Object, e As EventArgs) Handles TSBtnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exports only the rows currently visible in the grid's first split, in their displayed order.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click


        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.DefaultExt.Insert(0, "*.xlsx")
        SaveFileDialog1.Filter = "Excel-Dateien|*.xlsx"
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        If SaveFileDialog1.FileName = "" Then Exit Sub


        Dim dt_datenquelle As New DataTable
        ' Copy keeps the bound table's schema, and Rows.Clear then empties it, so visible rows can
        ' be appended to it. This assumes the DataSource is a DataTable.
        dt_datenquelle = C1Daten.DataSource.Copy
        dt_datenquelle.Rows.Clear()


        ' Moving the Bookmark to a row makes Columns(column).Value return that row's cell. Values
        ' are copied by position, so grid column n fills table column n.
        For row As Integer = 0 To C1Daten.Splits(0).Rows.Count - 1
            If C1Daten.Splits(0).Rows(row).Visible = True Then
                Dim NewRow As DataRow = dt_datenquelle.NewRow
                For column As Integer = 0 To C1Daten.Splits(0).DisplayColumns.Count - 1
                    C1Daten.Bookmark = row
                    NewRow(column) = C1Daten.Columns(column).Value

                Next
                dt_datenquelle.Rows.Add(NewRow)
            End If
        Next
        ' Puts the current row back on the first row after the copy loop moved it; any exception
        ' from this is ignored.
        Try
            C1Daten.Bookmark = 0
        Catch

        End Try

        ' The ".xlsx" check is case-sensitive, and the second check accepts an upper-case "XLSX"
        ' ending. Any other name is written as a semicolon-separated file in the system default
        ' encoding.
        If SaveFileDialog1.FileName.EndsWith(".xlsx") = True Or SaveFileDialog1.FileName.EndsWith("XLSX") = True Then


            DatatableToExcel(dt_datenquelle, SaveFileDialog1.FileName)
        Else
            C1Daten.ExportToDelimitedFile(SaveFileDialog1.FileName, 0, ";", "", "", True, System.Text.Encoding.Default.BodyName)


        End If


    End Sub
    ''' <summary>
    ''' Drives Excel through late binding. The header goes in row 1 and data starts in row 2,
    ''' because Excel cells are 1-based. The sheet is then autofitted, saved, reopened and shown.
    ''' Returns True on success; on an exception it closes the progress form, shows the message and
    ''' returns the default False.
    ''' </summary>
    Public Shared Function DatatableToExcel(ByVal aDataTable As DataTable, ByVal aOutputFilename As String) As Boolean
        Application.DoEvents()
        Dim fortschritt As New frmFortschritt
        Dim lXLApp As New Object
        Dim lXLWrk As New Object
        Dim lXLCur As New Object
        Dim lXLCounter As New Integer
        Dim lCounter As New Integer
        Try

            fortschritt.Show()
            Application.DoEvents()


            fortschritt.ProgressBar1.Minimum = 0
            ' One progress step per data row.
            fortschritt.ProgressBar1.Maximum = aDataTable.Rows.Count
            fortschritt.ProgressBar1.Step = 1
            fortschritt.ProgressBar1.Value = 0

            lXLApp = CreateObject("Excel.application")
            lXLWrk = lXLApp.Workbooks.add()
            lXLCur = lXLWrk.ActiveSheet

            For Each mySpalte As DataColumn In aDataTable.Columns
                lXLCounter = lXLCounter + 1
                lXLApp.Cells(1, lXLCounter) = mySpalte.ColumnName
            Next

            For Each myZeile As DataRow In aDataTable.Rows
                ' The bar is set before the counter is incremented. For the third row, the bar
                ' shows 2 and the values go to Excel row 4.
                fortschritt.ProgressBar1.Value = lCounter
                lCounter = lCounter + 1
                lXLCounter = 0
                For Each mySpalte As DataColumn In aDataTable.Columns
                    lXLCounter = lXLCounter + 1
                    lXLApp.Cells(lCounter + 1, lXLCounter) = myZeile(mySpalte.ColumnName)
                Next
            Next
            lXLCur.Columns.AutoFit

            lXLWrk.SaveAs(aOutputFilename)
            ' Reopens the saved file and makes Excel visible so the user sees the result.
            lXLApp.Workbooks.Open(aOutputFilename)

            lXLApp.Visible = True
            lXLCur = Nothing
            lXLWrk = Nothing
            lXLApp = Nothing
            fortschritt.Close()
            Return True
        Catch ex As Exception
            fortschritt.Close()
            MsgBox(ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' Opens the overview for the current row's Personalnr as a child of the same MDI parent.
    ''' </summary>
    Private Sub PerosnAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PerosnAnzeigenToolStripMenuItem.Click
        Dim f2 As New frmUebersichtRE(C1Daten.Columns("Personalnr").Value)
        f2.MdiParent = Me.MdiParent
        f2.Show()
    End Sub

    Private Sub FunktionstelleAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FunktionstelleAnzeigenToolStripMenuItem.Click
        Dim f2 As New frmUebersichtRE(C1Daten.Columns("Funktionstellenr").Value)
        f2.MdiParent = Me.MdiParent
        f2.Show()
    End Sub

    Private Sub InaktivierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InaktivierenToolStripMenuItem.Click
        If MsgBox("Temporäre Berechtigung inaktivieren?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

        ' Deactivates the record under the logged-in employee number, then reloads the grid so it
        ' disappears or updates.
        dc.Delete_temp_Berechtigung(C1Daten.Columns("NrTempBerechtigung").Value, clsmitarbeiter.iMitarbeiternr.Value)
        Refresh_Data()
    End Sub

    ''' <summary>
    ''' All three items are disabled first, and at most one is re-enabled according to the current
    ''' row's Datatype. The person item is not touched.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        FunktionstelleAnzeigenToolStripMenuItem.Enabled = False
        BerechtigungAnzeigenToolStripMenuItem.Enabled = False
        PlattformAnzeigenToolStripMenuItem.Enabled = False

        If C1Daten.Columns("Datatype").Value = "Funktionstelle" Then FunktionstelleAnzeigenToolStripMenuItem.Enabled = True
        If C1Daten.Columns("Datatype").Value = "Berechtigung" Then BerechtigungAnzeigenToolStripMenuItem.Enabled = True
        If C1Daten.Columns("Datatype").Value = "Plattform" Then PlattformAnzeigenToolStripMenuItem.Enabled = True
    End Sub

    Private Sub BerechtigungAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BerechtigungAnzeigenToolStripMenuItem.Click
        Dim f2 As New frmUebersichtRE(C1Daten.Columns("Funktionstellenr").Value)
        f2.MdiParent = Me.MdiParent
        f2.Show()
    End Sub

    Private Sub PlattformAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlattformAnzeigenToolStripMenuItem.Click
        Dim f2 As New frmUebersichtRE(C1Daten.Columns("Funktionstellenr").Value)
        f2.MdiParent = Me.MdiParent
        f2.Show()
    End Sub

    Private Sub C1Daten_Click(sender As Object, e As EventArgs) Handles C1Daten.Click

    End Sub

    Private Sub C1Daten_MouseDown(sender As Object, e As MouseEventArgs) Handles C1Daten.MouseDown
        ' Makes a right-click act on the clicked row, since the context menu reads from the
        ' current row.
        C1Daten.Bookmark = C1Daten.RowContaining(e.Y)
    End Sub

    Private Sub C1Daten_FetchRowStyle(sender As Object, e As C1.Win.C1TrueDBGrid.FetchRowStyleEventArgs) Handles C1Daten.FetchRowStyle

        Try
            ' difference is the number of days from now until Termin. With Tage = 14, a Termin 10
            ' days ahead gives 10 and gets the warning colours, while one 3 days past gives -3 and
            ' gets the expired colours. An exception, such as a non-date Termin, leaves the
            ' default style.
            Dim dtDatum As Date = C1Daten.Columns("Termin").CellValue(e.Row)
            Dim difference As Integer = DateDiff(DateInterval.Day, (dtDatum), DateAndTime.Now) * -1
            If difference > My.Settings.Tage Then
                If My.Settings.Foreground_gueltig <> "" Then e.CellStyle.ForeColor = ColorTranslator.FromHtml(My.Settings.Foreground_gueltig)
            End If
            If difference >= 0 And difference <= My.Settings.Tage Then

                If My.Settings.Foreground_vor_ablauf <> "" Then e.CellStyle.ForeColor = ColorTranslator.FromHtml(My.Settings.Foreground_vor_ablauf)
                If My.Settings.Background_vor_ablauf <> "" Then e.CellStyle.BackColor = ColorTranslator.FromHtml(My.Settings.Background_vor_ablauf)
            End If
            If difference < 0 Then
                If My.Settings.Foreground_abgelaufen <> "" Then e.CellStyle.ForeColor = ColorTranslator.FromHtml(My.Settings.Foreground_abgelaufen)
                If My.Settings.Background_abgelaufen <> "" Then e.CellStyle.BackColor = ColorTranslator.FromHtml(My.Settings.Background_abgelaufen)
            End If
            ' Compares full timestamps, so a Termin earlier today (difference 0) still ends with
            ' the expired colours instead of the warning ones.
            If CDate(dtDatum) < DateAndTime.Now Then

                If My.Settings.Foreground_abgelaufen <> "" Then e.CellStyle.ForeColor = ColorTranslator.FromHtml(My.Settings.Foreground_abgelaufen)
                If My.Settings.Background_abgelaufen <> "" Then e.CellStyle.BackColor = ColorTranslator.FromHtml(My.Settings.Background_abgelaufen)

            End If
        Catch ex As Exception

        End Try


    End Sub
End Class
