Imports NPOI.SS.UserModel

Namespace Global.XLSLib
    ''' <summary>
    ''' Writes a table to an Excel workbook and reads the first sheet of one back, through the NPOI
    ''' package (.xls and .xlsx).
    ''' </summary>
    Public Class clsXLSLib

        ''' <summary>
        ''' Writes the column names and the rows to an .xls workbook at exactly this path (the caller
        ''' gives the file its extension afterwards).
        ''' </summary>
        Public Sub Write_Excel(ByVal Dateiname As String, ByVal Tabelle As DataTable)
            ' HSSF writes the binary .xls format, which holds at most 65,536 rows and 256 columns,
            ' so the table plus its header row must fit in that.
            Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook
            ' An unnamed table gives the sheet the name Daten.
            Dim sheet As ISheet = wb.CreateSheet(If(Tabelle.TableName = "", "Daten", Tabelle.TableName))
            ' One date style is made for the whole workbook, and every date cell shares it.
            Dim datum As ICellStyle = wb.CreateCellStyle()
            datum.DataFormat = wb.CreateDataFormat().GetFormat("dd.mm.yyyy hh:mm:ss")
            ' Row 0 holds the column names, so table row r goes to sheet row r + 1.
            Dim kopf As IRow = sheet.CreateRow(0)
            For c As Integer = 0 To Tabelle.Columns.Count - 1
                kopf.CreateCell(c).SetCellValue(Tabelle.Columns(c).ColumnName)
            Next
            For r As Integer = 0 To Tabelle.Rows.Count - 1
                Dim zeile As IRow = sheet.CreateRow(r + 1)
                For c As Integer = 0 To Tabelle.Columns.Count - 1
                    Dim wert As Object = Tabelle.Rows(r)(c)
                    ' A DBNull creates no cell at all, and Get_Excel leaves such a place empty
                    ' when it reads the file back.
                    If wert Is DBNull.Value Then Continue For
                    Dim zelle As ICell = zeile.CreateCell(c)
                    ' Booleans and dates keep their Excel types, and every numeric type becomes a
                    ' double; for example, Decimal 12.5 is written as the number 12.5. All other
                    ' values, such as strings or Guids, are written as text.
                    Select Case Type.GetTypeCode(wert.GetType)
                        Case TypeCode.Boolean
                            zelle.SetCellValue(CBool(wert))
                        Case TypeCode.DateTime
                            zelle.SetCellValue(CDate(wert))
                            zelle.CellStyle = datum
                        Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                            zelle.SetCellValue(CDbl(wert))
                        Case Else
                            zelle.SetCellValue(wert.ToString)
                    End Select
                Next
            Next
            ' FileMode.Create overwrites an existing file at this path.
            Using f As New IO.FileStream(Dateiname, IO.FileMode.Create)
                wb.Write(f)
            End Using
            wb.Close()
        End Sub

        ''' <summary>
        ''' The first sheet as a table; with Kopfzeile its first row gives the column names.
        ''' </summary>
        Public Function Get_Excel(ByVal Dateiname As String, ByVal Kopfzeile As Boolean) As DataTable
            Dim Tabelle As New DataTable
            ' WorkbookFactory tells .xls from .xlsx by content. Nothing is the password and True
            ' opens the file read-only.
            Using wb As IWorkbook = WorkbookFactory.Create(Dateiname, Nothing, True)
                Dim sheet As ISheet = wb.GetSheetAt(0)
                Tabelle.TableName = sheet.SheetName
                ' FirstRowNum is the first row present in the sheet, not always 0, and the header
                ' is read from that row.
                Dim erste As Integer = sheet.FirstRowNum
                Dim spalten As Integer = 0
                ' LastCellNum is one past the last cell index, so it is a count. A row with cells
                ' up to column C gives 3, and the widest row sets the number of table columns. A
                ' row without cells gives -1, which Math.Max discards.
                For r As Integer = erste To sheet.LastRowNum
                    If sheet.GetRow(r) IsNot Nothing Then spalten = Math.Max(spalten, sheet.GetRow(r).LastCellNum)
                Next
                For c As Integer = 0 To spalten - 1
                    ' Columns without header text are named Spalte1, Spalte2 and so on, by
                    ' position. With Kopfzeile, two equal header texts make Columns.Add throw.
                    Dim name As String = "Spalte" & (c + 1)
                    If Kopfzeile AndAlso sheet.GetRow(erste) IsNot Nothing AndAlso sheet.GetRow(erste).GetCell(c) IsNot Nothing Then name = sheet.GetRow(erste).GetCell(c).ToString
                    Tabelle.Columns.Add(name)
                Next
                For r As Integer = If(Kopfzeile, erste + 1, erste) To sheet.LastRowNum
                    Dim zeile As IRow = sheet.GetRow(r)
                    ' Rows missing from the sheet are skipped, so blank rows do not appear in the
                    ' table.
                    If zeile Is Nothing Then Continue For
                    Dim neu As DataRow = Tabelle.NewRow()
                    For c As Integer = 0 To spalten - 1
                        Dim zelle As ICell = zeile.GetCell(c)
                        If zelle Is Nothing Then Continue For
                        ' The date test must come before the plain numeric test, because Excel
                        ' stores dates as numbers. Every value lands as a string in the current
                        ' culture's format, so all table columns are text.
                        If zelle.CellType = CellType.Numeric AndAlso DateUtil.IsCellDateFormatted(zelle) Then
                            neu(c) = zelle.DateCellValue.ToString
                        ElseIf zelle.CellType = CellType.Numeric Then
                            neu(c) = zelle.NumericCellValue.ToString
                        Else
                            neu(c) = zelle.ToString
                        End If
                    Next
                    Tabelle.Rows.Add(neu)
                Next
            End Using
            Return Tabelle
        End Function
    End Class
End Namespace
