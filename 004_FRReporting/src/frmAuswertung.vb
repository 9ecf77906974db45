''' <summary>
''' Shows the first table of a DataSet read-only in a C1 TrueDBGrid, with buttons to print-preview
''' it, export it to Excel and remove selected columns. The constructors store the DataSet and a
''' display name. Load binds the grid to Tables(0) and formats each column. The column-delete
''' handler removes columns from that same DataTable, then rebinds and repeats Load's formatting.
''' The Excel button writes Tables(0) under a random name in the folder held in Globals.TmpFilepath,
''' which only the three-argument constructor sets. DatatableToExcel is shared and does not use any
''' form state.
''' </summary>
Public Class frmAuswertung
    Dim Auswertungsdaten As DataSet
    Dim Auswertungsname As String

    Public Sub New(ByVal Auswertungname As String, ByRef Auswertungsdaten As DataSet)
        InitializeComponent()
        Me.Text += ": " & Auswertungname
        ' Only the reference is kept, so removing columns later changes the DataSet the caller
        ' passed in.
        Me.Auswertungsdaten = Auswertungsdaten
        Me.Auswertungsname = Auswertungname
    End Sub

    ''' <summary>
    ''' As above, with the folder where the Excel button writes its file.
    ''' </summary>
    Public Sub New(ByVal Auswertungname As String, ByRef Auswertungsdaten As DataSet, ByVal TempFilePath As String)
        ' The name is appended to the title after InitializeComponent has set the base title.
        Me.New(Auswertungname, Auswertungsdaten)
        ' Globals.TmpFilepath is shared, so a form built with the two-argument constructor exports
        ' to whatever folder was set last.
        Globals.TmpFilepath = TempFilePath
    End Sub


    Private Sub frmAuswertung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            C1Daten.DataSource = Auswertungsdaten
            ' Only Tables(0) is shown. An empty DataSet throws here, and the empty Catch leaves
            ' the grid unformatted.
            C1Daten.DataMember = Auswertungsdaten.Tables(0).TableName

            ' The loop indexes grid columns by table position, so it assumes the grid built one
            ' column per table column in the same order.
            For Colcounter As Integer = 0 To Auswertungsdaten.Tables(0).Columns.Count - 1
                C1Daten.Splits(0).DisplayColumns(Colcounter).AutoSize()
                If C1Daten.Columns(Colcounter).DataType.Name = "DateTime" Then
                    C1Daten.Columns(Colcounter).NumberFormat = "dd.MM.yyyy HH:mm:ss"
                End If

                If C1Daten.Columns(Colcounter).Caption = "Journaleintrag" Then
                    C1Daten.Splits(0).DisplayColumns(Colcounter).Width = 250
                End If

                ' Locking every display column makes the grid read-only.
                C1Daten.Splits(0).DisplayColumns(Colcounter).Locked = True
            Next
        Catch
        End Try
    End Sub


    Private Sub TSBtnExcelExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnExcelExport.Click
        Cursor = Cursors.WaitCursor

        Dim Dateiname As String
        Dim Extension As String
        Dim SavePath As String

        'Sicheren Dateinamen erzeugen
        Dateiname = System.IO.Path.GetRandomFileName
        ' GetRandomFileName returns 12 characters in the form 8 + "." + 3; cutting the last 4
        ' drops the dot and extension, leaving the 8-character base.
        Dateiname = Dateiname.Substring(0, Len(Dateiname) - 4)

        'tmp-Verzeichnis für die Excel-Datei
        SavePath = Globals.TmpFilepath & "\" & Dateiname & ""

        Dim XLS As New XLSLib.clsXLSLib

        XLS.Write_Excel(SavePath, Auswertungsdaten.Tables(0))

        Extension = SavePath & ".xls"

        ' The file written at SavePath is renamed to end in ".xls" so that Process.Start opens it
        ' with the program registered for that extension; without one it stays in the tmp folder.
        Rename(SavePath, Extension)
        Try
            ' If no program can open the file, the error is ignored and the cursor is still reset
            ' below.
            Process.Start(Extension)
        Catch
        End Try

        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Uses late-bound COM automation of Excel. Column names go to row 1 and data rows start at row
    ''' 2; the workbook is then saved, reopened and shown. It returns True on success. On an
    ''' exception it shows the message and falls through, returning the Boolean default False.
    ''' </summary>
    Public Shared Function DatatableToExcel(ByVal aDataTable As DataTable, ByVal aOutputFilename As String) As Boolean
        System.Windows.Forms.Application.DoEvents()
        Dim colcounter As Integer
        Dim rowcounter As Integer
        Dim oExcel As New Object
        Dim oBooks As New Object
        Dim oSheet As New Object
        Dim dtColumn As DataColumn
        Dim dtRow As DataRow
        Dim zellentext As String

        Try
            System.Windows.Forms.Application.DoEvents()

            '//start Excel and get Application object
            oExcel = CreateObject("Excel.application")

            '//get a workbook
            oBooks = oExcel.Workbooks.add

            '//get the ActiveSheet
            oSheet = oBooks.ActiveSheet
            '// setzen der Überschriften in die Zeile 1
            For Each dtColumn In aDataTable.Columns
                colcounter = colcounter + 1
                ' colcounter starts at 0, so the first header lands in Excel's 1-based column 1.
                oExcel.Cells(1, colcounter) = dtColumn.ColumnName
            Next

            '//cycle through datarows
            For Each dtRow In aDataTable.Rows
                rowcounter = rowcounter + 1
                ' Reset so each row starts again in column 1.
                colcounter = 0 'für jede zeile wieder in spalte eins starten
                '//cycle through datacolumns
                For Each dtColumn In aDataTable.Columns

                    colcounter = colcounter + 1

                    Try
                        ' The +1 skips the header row: the first DataRow (rowcounter 1) goes to
                        ' Excel row 2.
                        oExcel.Cells(rowcounter + 1, colcounter) = dtRow(dtColumn.ColumnName)
                    Catch ex As Exception
                        ' If the raw value is rejected, it is converted to a string and prefixed
                        ' with an apostrophe so Excel stores it as text. If that also fails, a
                        ' placeholder text is written instead.
                        zellentext = dtRow(dtColumn.ColumnName)
                        '// Hilfsweise voranstellen von ' in Excel, weil dann als Text exportiert
                        zellentext = "'" & zellentext
                        Try
                            oExcel.Cells(rowcounter + 1, colcounter) = zellentext
                        Catch ex5 As Exception
                            oExcel.Cells(rowcounter + 1, colcounter) = "'* Text beim Export entfernt"
                        End Try
                    End Try


                Next

            Next

            '// Spaltenweite automatisch anpassen
            oSheet.Columns.AutoFit()

            '//resave book
            oBooks.SaveAs(aOutputFilename)

            '// öffnen der gespeicherten Datei in excel
            oExcel.Workbooks.Open(aOutputFilename)

            '//make excel visible
            oExcel.Visible = True

            '// leeren von Objektvariablen
            oSheet = Nothing
            oBooks = Nothing
            oExcel = Nothing

            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function


    Private Sub TSBtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnPrint.Click

        Dim PageHeaderFont As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim StandardFont As Font = New Font("Arial", 12, FontStyle.Regular)


        With C1Daten.PrintInfo
            .PageHeaderStyle.Font = PageHeaderFont
            .PageSettings.Margins.Bottom = 20
            .PageSettings.Margins.Top = 80
            .PageSettings.Landscape = True
            ' Now is evaluated on each click, so the footer shows the time the preview was
            ' requested.
            .PageFooter = "Seite \p von \P" & vbLf & "Druckdatum " & Now
            .PageHeader = Auswertungsname
            .ShowProgressForm = True
            .UseGridColors = True
            .RepeatColumnHeaders = True
            .VarRowHeight = C1.Win.C1TrueDBGrid.PrintInfo.RowHeightEnum.LikeGrid
            .WrapText = C1.Win.C1TrueDBGrid.PrintInfo.WrapTextEnum.Wrap
            ' Page breaks follow the grid's splits.
            .PageBreak = C1.Win.C1TrueDBGrid.PrintInfo.PageBreaksEnum.OnSplit
            .FillAreaWidth = C1.Win.C1TrueDBGrid.PrintInfo.FillEmptyEnum.ExtendAll

            .PrintPreview()
        End With


    End Sub

    Private Sub TSBtnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnQuit.Click
        Me.Close()
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub


    Private Sub C1Daten_FetchScrollTips(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchScrollTipsEventArgs) Handles C1Daten.FetchScrollTips
        Try
            Select Case e.ScrollBar
                Case C1.Win.C1TrueDBGrid.ScrollBarEnum.Horizontal
                    ' While scrolling horizontally, the tip shows the caption of the column being
                    ' scrolled to.
                    e.ScrollTip = C1Daten.Columns(e.ColIndex).Caption
                Case C1.Win.C1TrueDBGrid.ScrollBarEnum.Vertical
                    ' e.Row is zero-based, so the first of 50 rows shows "1 / 50".
                    e.ScrollTip = e.Row + 1 & " / " & Auswertungsdaten.Tables(0).Rows.Count
            End Select
            e.TipStyle.ForeColor = Color.Blue
        Catch
        End Try
    End Sub


    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' The delete item is enabled only when at least one column is selected.
        If C1Daten.SelectedCols.Count > 0 Then
            SpalteLöschenToolStripMenuItem.Enabled = True
        Else
            SpalteLöschenToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub SpalteLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpalteLöschenToolStripMenuItem.Click
        For Colcounter As Integer = 0 To C1Daten.SelectedCols.Count - 1
            ' Removes the DataTable column whose name equals the grid column's caption.
            Auswertungsdaten.Tables(0).Columns.Remove(C1Daten.SelectedCols(Colcounter).Caption)
            Auswertungsdaten.AcceptChanges()
        Next

        ' Clearing DataSource first makes the grid rebuild its columns from the reduced table. The
        ' rebuilt columns need Load's formatting again, which the loop below repeats and must be
        ' kept in step with Load.
        C1Daten.DataSource = Nothing
        C1Daten.DataSource = Auswertungsdaten
        C1Daten.DataMember = Auswertungsdaten.Tables(0).TableName

        For Colcounter As Integer = 0 To Auswertungsdaten.Tables(0).Columns.Count - 1
            C1Daten.Splits(0).DisplayColumns(Colcounter).AutoSize()
            If C1Daten.Columns(Colcounter).DataType.Name = "DateTime" Then
                C1Daten.Columns(Colcounter).NumberFormat = "dd.MM.yyyy HH:mm:ss"
            End If

            If C1Daten.Columns(Colcounter).Caption = "Journaleintrag" Then
                C1Daten.Splits(0).DisplayColumns(Colcounter).Width = 250
            End If

            C1Daten.Splits(0).DisplayColumns(Colcounter).Locked = True
        Next

    End Sub

End Class
