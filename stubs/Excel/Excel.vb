' Stand-in for Microsoft Excel (its COM automation and Microsoft.Office.Interop.Excel), which
' can't be had here; it is not the real program and shows no window. It has only the members that
' QUAVOVIK calls. CreateObject("Excel.Application") finds it by its ProgId. Cells are kept per
' sheet; SaveAs writes a real workbook (.xls or .xlsx by the file's extension) and Workbooks.Open
' reads one, both through the NPOI package.
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Property Visible As Boolean

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.Active
            End Get
        End Property

        ' A cell of the active sheet, counted from 1.
        Public Property Cells(row As Integer, column As Integer) As Object
            Get
                Dim value As Object = Nothing
                ActiveWorkbook.ActiveSheet.Values.TryGetValue(New Point(column, row), value)
                Return value
            End Get
            Set(value As Object)
                ActiveWorkbook.ActiveSheet.Values(New Point(column, row)) = value
            End Set
        End Property

        Public Sub Quit()
            ' Only drops the active workbook, whereas Excel ends the application.
            Workbooks.Active = Nothing
        End Sub
    End Class

    Public Class Workbooks
        Friend Active As Workbook

        Public Function Add() As Workbook
            Active = New Workbook
            ' Always one sheet with this fixed name, whereas Excel adds as many sheets as its
            ' settings ask for, named in the user's language.
            Active.Sheets.Add(New Worksheet With {.Name = "Tabelle1"})
            Return Active
        End Function

        Public Function Open(filename As String) As Workbook
            Active = New Workbook
            Using wb = WorkbookFactory.Create(filename)
                For i As Integer = 0 To wb.NumberOfSheets - 1
                    Dim sheet = wb.GetSheetAt(i)
                    Dim ws As New Worksheet With {.Name = sheet.SheetName}
                    For Each r As IRow In sheet
                        For Each c As ICell In r.Cells
                            ws.Values(New Point(c.ColumnIndex + 1, r.RowNum + 1)) = CellValue(c)
                        Next
                    Next
                    Active.Sheets.Add(ws)
                Next
            End Using
            Return Active
        End Function

        Private Shared Function CellValue(c As ICell) As Object
            Select Case c.CellType
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(c) Then Return c.DateCellValue
                    Return c.NumericCellValue
                Case CellType.String
                    Return c.StringCellValue
                Case CellType.Boolean
                    Return c.BooleanCellValue
                Case CellType.Blank
                    Return Nothing
                Case Else
                    Return c.ToString()
            End Select
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Sheets As New List(Of Worksheet)

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                ' Always the first sheet, whereas Excel tracks which sheet was activated; after
                ' Close, with no sheets left, this throws.
                Return Sheets(0)
            End Get
        End Property

        ' Numbers and dates stay numbers, a leading ' marks text, as in Excel.
        Public Sub SaveAs(filename As String)
            Dim wb As IWorkbook
            If filename.EndsWith(".xls", StringComparison.OrdinalIgnoreCase) Then wb = New NPOI.HSSF.UserModel.HSSFWorkbook Else wb = New NPOI.XSSF.UserModel.XSSFWorkbook
            Dim datestyle = wb.CreateCellStyle()
            datestyle.DataFormat = wb.CreateDataFormat().GetFormat("dd.mm.yyyy hh:mm:ss")
            For Each ws In Sheets
                Dim sheet = wb.CreateSheet(ws.Name)
                For Each kv In ws.Values.OrderBy(Function(v) v.Key.Y).ThenBy(Function(v) v.Key.X)
                    Dim r = If(sheet.GetRow(kv.Key.Y - 1), sheet.CreateRow(kv.Key.Y - 1))
                    Dim c = r.CreateCell(kv.Key.X - 1)
                    Dim v = kv.Value
                    If v Is Nothing OrElse TypeOf v Is DBNull Then
                    ElseIf TypeOf v Is Boolean Then
                        c.SetCellValue(CBool(v))
                    ElseIf TypeOf v Is Date Then
                        c.SetCellValue(CDate(v))
                        c.CellStyle = datestyle
                    ElseIf TypeOf v Is Byte OrElse TypeOf v Is Short OrElse TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Single OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal Then
                        c.SetCellValue(CDbl(v))
                    Else
                        Dim s = CStr(v)
                        c.SetCellValue(If(s.StartsWith("'"), s.Substring(1), s))
                    End If
                Next
                If ws.AutoFit Then
                    For Each col In ws.Values.GroupBy(Function(v) v.Key.X)
                        sheet.SetColumnWidth(col.Key - 1, Math.Min(255, col.Max(Function(v) Convert.ToString(v.Value).Length) + 2) * 256)
                    Next
                End If
            Next
            Using f As New System.IO.FileStream(filename, System.IO.FileMode.Create)
                wb.Write(f)
            End Using
            wb.Close()
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' SaveChanges is ignored and nothing is written, whereas Excel saves the workbook
            ' first when it is True.
            Sheets.Clear()
        End Sub
    End Class

    Public Class Worksheet
        Public Property Name As String
        Friend ReadOnly Values As New Dictionary(Of Point, Object)
        Friend AutoFit As Boolean

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me)
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            Me.sheet = sheet
        End Sub

        Public Sub AutoFit()
            ' Only marks the sheet; widths are set at SaveAs from the length of each value's text,
            ' whereas Excel fits the columns at once to their displayed content.
            sheet.AutoFit = True
        End Sub
    End Class

End Namespace
