''' <summary>
''' Dialog that lists the worksheet names of a workbook and hands back the chosen one. The caller
''' sets ExcelFile before showing the form. Load opens that file through Excel interop to fill
''' lstSheets. OK or a double-click stores the choice in ExcelSheet and closes with result OK.
''' </summary>
Public Class frmExcelSheets

    Dim m_excelsheet As String
    Dim m_excelfile As String

    Public Property ExcelSheet As String
        Get
            Return m_excelsheet
        End Get
        Set(ByVal value As String)
            m_excelsheet = value
        End Set
    End Property

    Public Property ExcelFile As String
        Get
            Return m_excelfile
        End Get
        Set(ByVal value As String)
            m_excelfile = value
        End Set
    End Property

    Private Sub frmExcelSheets_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Alle Sheets in ListBox eintragen

        Dim ExcelObj As New Microsoft.Office.Interop.Excel.Application,
            ExcelSheet As Microsoft.Office.Interop.Excel.Worksheet

        ExcelObj.Workbooks.Open(ExcelFile)

        For Each ExcelSheet In ExcelObj.ActiveWorkbook.Sheets
            lstSheets.Items.Add(ExcelSheet.Name)
        Next

        ' Closing with False discards any changes, and Quit ends the Excel instance created above.
        ExcelObj.ActiveWorkbook.Close(False)
        ExcelObj.Quit()

        ExcelObj = Nothing

    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        If lstSheets.SelectedItem Is Nothing Then Exit Sub
        ' The name is wrapped in brackets with a trailing dollar sign, so a sheet named Data
        ' becomes [Data$].
        ExcelSheet = "[" & lstSheets.SelectedItem & "$]"
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtnAbbruch_Click(sender As Object, e As EventArgs) Handles BtnAbbruch.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler is wired to DoubleClick, so double-clicking a sheet acts like pressing OK.
    ''' </summary>
    Private Sub lstSheets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSheets.DoubleClick
        BtnOK_Click(sender, e)
    End Sub
End Class
