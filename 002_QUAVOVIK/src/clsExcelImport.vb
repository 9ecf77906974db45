' Lets the user pick a spreadsheet or semicolon-separated text file, loads it into the shared
' Importdata data set, and then sends each row of its first table to a SQL Server stored
' procedure. Import_Excel has to run first, because Update_Data and Update_MassenData both read
' Importdata.Tables(0). Rows are sent one at a time, and each call's output text is appended to a
' frmDatenverarbeitung log window. A leading "N" in that text marks the run as having errors. When
' the personnel procedure answers with "Multiple::", Update_Manually lets the user settle the
' function assignments in frmUpdate.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports QUAVOVIK.Utils
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1TrueDBGrid
Imports MyNameSpace


Public Class clsExcelImport
    Private ofd As New OpenFileDialog
    Private MyMsg As New MyMessage
    ''' <summary>
    ''' Holds every table the import methods load. It is never cleared, so a repeated import adds
    ''' more tables, while the update methods read only the first one.
    ''' </summary>
    Private Importdata As New DataSet

    ''' <summary>
    ''' Returns True when the chosen file added at least one table to Importdata. Cancel or an empty
    ''' file name returns False and leaves Importdata untouched.
    ''' </summary>
    Public Function Import_Excel() As Boolean
        Dim sExcelFile As String
        ofd.Filter = "Excel-Dateien (*.xlsx)|*.xlsx|Excel-Dateien (*.xls)|*.xls|CSV-Dateien (*.csv)|*.csv|Text-Dateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
        If ofd.ShowDialog = DialogResult.Cancel Then
            Return False
        Else
            sExcelFile = ofd.FileName
            If sExcelFile = "" Then
                Return False
            Else
                ' The returned DataTable is not used; success is judged only by whether Importdata
                ' now holds a table.
                FillDataTableFromText(sExcelFile)
                If Importdata.Tables.Count = 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Chooses a loader from the last three characters of the path, upper-cased; e.g. "daten.csv"
    ''' gives "CSV". A ".xlsx" path yields "LSX", which matches no case, so the five-character check
    ''' at the end handles it.
    ''' </summary>
    Private Function FillDataTableFromText(ByVal file As String) As DataTable
        Dim filetype As String = UCase(Right(file, 3))

        Select Case (filetype)
            Case "CSV"
                ' Treats the first line as column headers and splits fields on semicolons.
                Dim ca As New CSVDataAdapter(file, True, ";"c)
                ca.Fill(Importdata)
                Importdata.Tables(0).TableName = "ImportData"
            Case "TXT"
                Dim ca As New CSVDataAdapter(file, True, ";"c)
                ca.Fill(Importdata)
                ' A text file counts only if its first header is Partnernr. Otherwise the table is
                ' kept but emptied, so Import_Excel still reports success and the update loops
                ' process zero rows.
                If Importdata.Tables(0).Columns(0).ColumnName <> "Partnernr" Then
                    Importdata.Tables(0).Rows.Clear()
                End If
                Importdata.Tables(0).TableName = "ImportData"
            Case "XLS"
                If oledbimport(file, "XLS") Then : Importdata.Tables(0).TableName = "ImportData" : End If
            Case "XLSX"
                If oledbimport(file, "XLSX") Then : Importdata.Tables(0).TableName = "ImportData" : End If
        End Select

        ' Catches ".xlsx" paths, e.g. "liste.xlsx" gives ".XLSX", which the three-character switch
        ' above cannot match.
        If UCase(Right(file, 5)) = ".XLSX" Then
            If oledbimport(file, "XLSX") Then : Importdata.Tables(0).TableName = "ImportData" : End If
        End If
    End Function
    ''' <summary>
    ''' Returns True as soon as a table has been added to Importdata.
    ''' </summary>
    Private Function oledbimport(ByVal file As String, ByVal filetype As String) As Boolean
        Dim Connect As OleDbConnection
        Dim sSQL, sConnect, sModulname As String
        Dim table As New DataTable
        Dim da As New OleDbDataAdapter

        Select Case filetype
            Case "XLS"
                Try
                    Dim xls As New XLSLib.clsXLSLib
                    ' Loads the workbook through XLSLib with True as the second argument. Any
                    ' exception is swallowed, and execution falls through to the OleDb attempt
                    ' below.
                    table = xls.Get_Excel(file, True)
                    Importdata.Tables.Add(table)

                    Return True
                Catch ex As Exception
                End Try
            Case "XLSX"
                Try
                    Dim xls As New XLSLib.clsXLSLib
                    table = xls.Get_Excel(file, True)
                    Importdata.Tables.Add(table)

                    Return True
                Catch ex As Exception
                End Try
        End Select

        ' The inner Try stores an open failure's message in sModulname and carries on, so the
        ' resulting failure surfaces in the outer Catch, which returns False; Finally disposes the
        ' adapter and the connection.
        Try
            Try

                Connect = New OleDbConnection

                Connect.ConnectionString = sConnect

                Connect.Open()

            Catch ex As Exception

                sModulname = ex.Message

            End Try

            da = New OleDbDataAdapter(sSQL, Connect)

            da.Fill(table)

            Importdata.Tables.Add(table)
            Return True
        Catch ex As Exception
            Return False
        Finally
            da.Dispose()
            Connect.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Shows the sheet picker modally and returns the chosen sheet name, or an empty string when
    ''' the dialog closes with anything other than OK.
    ''' </summary>
    Private Function Get_Sheetname(ByVal excelfile As String) As String
        Dim SheetForm As New frmExcelSheets
        SheetForm.ExcelFile = excelfile
        SheetForm.ShowDialog()
        If SheetForm.DialogResult = DialogResult.OK Then
            Return SheetForm.ExcelSheet
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Sends each imported row to dbo.update_personal_from_excel and logs its text result. Columns
    ''' are read by position: 0 number, 1 name, 2 function position, 4 mutation kind; column 3 is
    ''' not sent.
    ''' </summary>
    Public Function Update_Data()
        Dim frm As New frmDatenverarbeitung
        frm.Show()
        frm.ProgressBar1.Minimum = 0
        ' The maximum equals the row count, so the bar fills after exactly one step per row.
        frm.ProgressBar1.Maximum = Importdata.Tables(0).Rows.Count
        frm.ProgressBar1.Value = 0
        frm.txtResult.Text = "Personaldaten-Verarbeitung vom " & Now.ToShortDateString
        frm.txtResult.AppendText(vbNewLine & "Start: " & Now.ToShortTimeString)
        frm.txtResult.AppendText(vbNewLine & "----------------------")
        frm.txtResult.AppendText(vbNewLine)

        Dim myConnection As New SqlConnection()
        myConnection.ConnectionString = Globals.sConnectionString
        Dim mySPCmd As New SqlCommand()
        mySPCmd.CommandText = "dbo.update_personal_from_excel"
        mySPCmd.CommandType = CommandType.StoredProcedure

        Dim sResultat As String
        Dim bErrorsExist As Boolean = False

        For Each row As DataRow In Importdata.Tables(0).Rows
            ' Parameters are rebuilt for every row, in the order that the positional indexes below
            ' rely on.
            mySPCmd.Parameters.Clear()
            mySPCmd.Parameters.Add("@tgnummer", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@funktionstelle", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@Mutart", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@Name", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@Mutierer", SqlDbType.Int)
            mySPCmd.Parameters.Add("@resultat", SqlDbType.VarChar)
            '
            mySPCmd.Parameters(0).Value = row(0) 'TG
            mySPCmd.Parameters(1).Value = row(2) 'Funktionsstelle
            mySPCmd.Parameters(2).Value = row(4) 'Mutationsart
            mySPCmd.Parameters(3).Value = row(1) 'Name
            '
            mySPCmd.Parameters(4).Value = Globals.clsmitarbeiter.iMitarbeiternr.Value 'Mutierer
            mySPCmd.Parameters(5).Value = "" 'Resultat (OutPut-Parameter)
            mySPCmd.Parameters(5).Direction = ParameterDirection.Output
            ' An output VarChar parameter needs an explicit size; a result longer than 1024
            ' characters comes back cut off.
            mySPCmd.Parameters(5).Size = 1024
            '
            mySPCmd.Connection = myConnection 'verknüpfen mit der Verbindung
            'Verbindung öffnen
            myConnection.Open()
            '
            Try
                ' The connection is opened just before this call and closed again in Finally, so
                ' no connection stays open between rows.
                mySPCmd.ExecuteNonQuery()
                sResultat = mySPCmd.Parameters(5).Value
                ' A result containing "Multiple::" hands the row to Update_Manually, and its
                ' returned text is logged instead of the raw result.
                If sResultat.IndexOf("Multiple::") > -1 Then
                    frm.txtResult.AppendText(Update_Manually(row, sResultat))
                Else
                    frm.txtResult.AppendText(vbNewLine + mySPCmd.Parameters(5).Value)
                    ' A result starting with "N", e.g. "NOK: ...", flags the whole run as having
                    ' errors; other results are only logged.
                    If Left(mySPCmd.Parameters(5).Value, 1) = "N" Then
                        bErrorsExist = True
                    End If
                End If
            Catch ex As Exception
                frm.txtResult.AppendText(vbNewLine & "Fehler: " & ex.Message)
                bErrorsExist = True
            Finally
                'Verbindung schliessen
                myConnection.Close()
            End Try

            frm.ProgressBar1.Value += 1
            ' Lets the log window repaint and respond between rows, since the loop runs on the UI
            ' thread.
            Application.DoEvents()
        Next
        'Verbindung schliessen
        myConnection.Close()
        mySPCmd.Dispose()

        frm.txtResult.AppendText(vbNewLine & "----------------------")
        frm.txtResult.AppendText(vbNewLine & "Ende: " & Now.ToShortTimeString)

        ' The summary box depends only on whether any row set bErrorsExist.
        frm.ShowMessage(bErrorsExist)
    End Function

    ''' <summary>
    ''' Sends each row to dbo.update_massendaten as a command in column 0 plus twenty field values,
    ''' logging results the same way as Update_Data.
    ''' </summary>
    Public Function Update_MassenData()
        Dim frm As New frmDatenverarbeitung
        frm.Show()
        frm.ProgressBar1.Minimum = 0
        frm.ProgressBar1.Maximum = Importdata.Tables(0).Rows.Count
        frm.ProgressBar1.Value = 0
        frm.txtResult.Text = "Massendaten-Verarbeitung vom " & Now.ToShortDateString
        frm.txtResult.AppendText(vbNewLine & "Start: " & Now.ToShortTimeString)
        frm.txtResult.AppendText(vbNewLine & "----------------------")
        frm.txtResult.AppendText(vbNewLine)

        Dim myConnection As New SqlConnection()
        myConnection.ConnectionString = Globals.sConnectionString
        Dim mySPCmd As New SqlCommand()
        mySPCmd.CommandText = "dbo.update_massendaten"
        mySPCmd.CommandType = CommandType.StoredProcedure

        Dim sResultat As String
        Dim bErrorsExist As Boolean = False

        ' Pads the table to 21 columns so that row(0) to row(20) exist; e.g. a table with 5
        ' columns gets F6 to F21 added. The new cells hold DBNull, which ToString turns into empty
        ' strings.
        If Importdata.Tables(0).Columns.Count < 21 Then
            For intChltCtr = Importdata.Tables(0).Columns.Count + 1 To 21
                Importdata.Tables(0).Columns.Add("F" & intChltCtr.ToString)
            Next
        End If

        For Each row As DataRow In Importdata.Tables(0).Rows
            mySPCmd.Parameters.Clear()
            mySPCmd.Parameters.Add("@cmd", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f1", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f2", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f3", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f4", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f5", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f6", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f7", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f8", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f9", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f10", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f11", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f12", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f13", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f14", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f15", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f16", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f17", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f18", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f19", SqlDbType.VarChar)
            mySPCmd.Parameters.Add("@f20", SqlDbType.VarChar)
            '
            mySPCmd.Parameters.Add("@Mutierer", SqlDbType.Int)
            mySPCmd.Parameters.Add("@resultat", SqlDbType.VarChar)
            '
            mySPCmd.Parameters(0).Value = row(0).ToString 'cmd
            mySPCmd.Parameters(1).Value = row(1).ToString 'F1
            mySPCmd.Parameters(2).Value = row(2).ToString 'F2
            mySPCmd.Parameters(3).Value = row(3).ToString 'F3
            mySPCmd.Parameters(4).Value = row(4).ToString 'F4
            mySPCmd.Parameters(5).Value = row(5).ToString 'F5
            mySPCmd.Parameters(6).Value = row(6).ToString 'F6
            mySPCmd.Parameters(7).Value = row(7).ToString 'F7
            mySPCmd.Parameters(8).Value = row(8).ToString 'F8
            mySPCmd.Parameters(9).Value = row(9).ToString 'F9
            mySPCmd.Parameters(10).Value = row(10).ToString 'F10
            mySPCmd.Parameters(11).Value = row(11).ToString 'F11
            mySPCmd.Parameters(12).Value = row(12).ToString 'F12
            mySPCmd.Parameters(13).Value = row(13).ToString 'F13
            mySPCmd.Parameters(14).Value = row(14).ToString 'F14
            mySPCmd.Parameters(15).Value = row(15).ToString 'F15
            mySPCmd.Parameters(16).Value = row(16).ToString 'F16
            mySPCmd.Parameters(17).Value = row(17).ToString 'F17
            mySPCmd.Parameters(18).Value = row(18).ToString 'F18
            mySPCmd.Parameters(19).Value = row(19).ToString 'F19
            mySPCmd.Parameters(20).Value = row(20).ToString 'F20
            '
            mySPCmd.Parameters(21).Value = Globals.clsmitarbeiter.iMitarbeiternr.Value 'Mutierer
            mySPCmd.Parameters(22).Value = "" 'Resultat (OutPut-Parameter)
            mySPCmd.Parameters(22).Direction = ParameterDirection.Output
            mySPCmd.Parameters(22).Size = 1024
            '
            mySPCmd.Connection = myConnection 'verknüpfen mit der Verbindung
            'Verbindung öffnen
            myConnection.Open()
            '
            Try
                mySPCmd.ExecuteNonQuery()
                sResultat = mySPCmd.Parameters(22).Value
                frm.txtResult.AppendText(vbNewLine + mySPCmd.Parameters(22).Value)
                ' Uses the same "N" prefix rule as Update_Data; there is no Multiple:: handling
                ' here.
                If Left(mySPCmd.Parameters(22).Value, 1) = "N" Then
                    bErrorsExist = True
                End If
            Catch ex As Exception
                frm.txtResult.AppendText(vbNewLine & "Fehler: " & ex.Message)
                bErrorsExist = True
            Finally
                'Verbindung schliessen
                myConnection.Close()
            End Try

            frm.ProgressBar1.Value += 1
            Application.DoEvents()
        Next
        'Verbindung schliessen
        myConnection.Close()
        mySPCmd.Dispose()

        frm.txtResult.AppendText(vbNewLine & "----------------------")
        frm.txtResult.AppendText(vbNewLine & "Ende: " & Now.ToShortTimeString)

        frm.ShowMessage(bErrorsExist)
    End Function

    ''' <summary>
    ''' Lets the user choose which function positions the person keeps, writes each choice, and
    ''' returns a log line starting with "OK:" or "NOK:".
    ''' </summary>
    Private Function Update_Manually(ByRef dr As DataRow, ByVal Resultattext As String) As String
        Dim Partnerbezeichnung As String
        ' Drops the first ten characters, the length of "Multiple::", so "Multiple::abc" becomes
        ' "abc" when the text starts with that prefix.
        Resultattext = Resultattext.Substring(10, Len(Resultattext) - 10)
        Dim clsPers As New _DataClass.db.Personal
        clsPers.sConnectionString = Globals.sConnectionString
        Dim clsFunkt As New _DataClass.db.Funktionstelle
        clsFunkt.sConnectionString = Globals.sConnectionString
        ' Looks the person up by the row's first column; if no match is found, Partnerbezeichnung
        ' stays Nothing.
        If clsPers.get_mitarbeiter_by_tgnummer(dr(0)) Then
            Partnerbezeichnung = clsPers.sTGNummer.Value & " " & clsPers.sName.Value
        End If
        Dim tabFunkTelle As New DataTable
        tabFunkTelle = clsPers.get_funktionsbeziehungen(clsPers.iPersonalnr)
        ' The new Sel column becomes index 4, so the code expects four columns before it. Existing
        ' relationships are marked 1, meaning checked.
        tabFunkTelle.Columns.Add("Sel", GetType(System.Int32)) '5. Spalte hinzufügen
        For Each row As DataRow In tabFunkTelle.Rows
            row(4) = 1 '5. Spalte assign
        Next
        ' The function position named in column 2 of the imported row is appended unchecked, with
        ' -1 in column 0.
        If clsFunkt.get_FunktionStelle_by_Funktionstelle(dr(2)) = True Then
            Dim row As DataRow = tabFunkTelle.NewRow
            row(0) = -1
            row(1) = clsFunkt.iFunktionstelleNr.Value
            row(2) = clsFunkt.sFunktionsstelle.Value
            row(3) = clsFunkt.sBezeichnung.Value
            row(4) = 0
            tabFunkTelle.Rows.Add(row)
        End If

        Dim frm As New frmUpdate(Partnerbezeichnung, tabFunkTelle)
        frm.ShowDialog()
        ' Abort writes nothing and returns a NOK line. Update_Data logs it without setting
        ' bErrorsExist, because that flag is checked only on direct results.
        If frm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
            Resultattext = vbNewLine & "NOK: " & Resultattext & "Manueller Abgleich durch Benutzer abgebrochen"
        Else
            ' Check-list item i is paired with table row i, so this relies on frmUpdate listing
            ' the rows in table order.
            For i = 0 To frm.clb.Items.Count - 1
                Dim clsFunBez As New _DataClass.db.Personal_FunktionStelle
                clsFunBez.sConnectionString = Globals.sConnectionString
                ' Passes the relationship id (-1 for the appended candidate), the person number,
                ' the function position number and the item's check state.
                clsFunBez.Update_Data(tabFunkTelle.Rows(i).Item(0), clsPers.iPersonalnr.Value, tabFunkTelle.Rows(i).Item(1), (frm.clb.GetItemCheckState(i)))
            Next
            Resultattext = vbNewLine & "OK:  " & Resultattext & "Manueller Abgleich durchgeführt"
        End If

        Return Resultattext
    End Function
End Class
