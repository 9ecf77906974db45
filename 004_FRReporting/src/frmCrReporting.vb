' Shows or edits a FastReport report for an evaluation number, using the caller's DataSet as its
' data. A constructor stores the data, the evaluation number and the evaluation object. The caller
' then calls DisplayReport to render into the form's preview control, or DesignReport to open the
' designer. Both methods look up the report file through the document manager and rename the
' DataSet tables to the names the report binds to. They then register the data and fill in the
' title and parameter values.
Imports FastReport


Public Class frmcrreporting

#Region " Globale Variablen "

    ''' <summary>
    ''' This is the same DataSet object the caller passed, so the table renaming in the report
    ''' methods is visible to the caller as well.
    ''' </summary>
    Private ds As DataSet
    Private auswertungnr As Integer
    Private dms As New Utils.MyDocMgmt
    Private auswertung As New QUAVAREL.Auswertung.clsAuswertung
    Private rptfilename As String
    ''' <summary>
    ''' When True, the report methods join the evaluation parameters into the Parameters value. The
    ''' short constructor leaves it at True.
    ''' </summary>
    Private printparam As Boolean = True
    Private StandardAuswertung As Boolean = True
    Private Design As Boolean = False

#End Region

#Region " Konstruktoren "

    Public Sub New(ByRef ds As DataSet, ByVal Auswertungnr As Integer, ByRef auswertung As Global._FRReporting.QUAVAREL.Auswertung.clsAuswertung, ByVal printparam As Boolean, ByVal Design As Boolean)
        InitializeComponent()
        Me.ds = ds
        Me.auswertungnr = Auswertungnr
        Me.auswertung = auswertung
        Me.printparam = printparam
        Me.StandardAuswertung = True
        Me.Design = Design
    End Sub
    ''' <summary>
    ''' Leaves auswertung as the default object created with the field, whose titles and parameters
    ''' the report methods still read.
    ''' </summary>
    Public Sub New(ByRef ds As DataSet, ByVal Auswertungnr As Integer)
        InitializeComponent()
        Me.ds = ds
        Me.auswertungnr = Auswertungnr
        Me.StandardAuswertung = False
    End Sub

#End Region

    Private Sub frmcrreporting_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Sub DesignReport()

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' An empty file name skips the load, so the report starts blank.
        rptfilename = dms.Get_RptDatei(auswertungnr, "")

        ' This runs outside the Try, so a DataSet with no tables throws to the caller instead of
        ' showing a message box. With three tables the names become Daten, Daten_1 and Daten_2.
        ' Trim drops the leading space that Str puts before positive numbers.
        Me.ds.Tables(0).TableName = "Daten"

        For i As Integer = 1 To ds.Tables.Count - 1
            Me.ds.Tables(i).TableName = "Daten_" & Trim(Str(i))
        Next

        Dim report As New Report

        Try

            If rptfilename <> "" Then
                report.Load(rptfilename)
            End If

            report.RegisterData(ds)

            Dim s1 As FastReport.Data.DataComponentBase = report.GetDataSource("Daten")
            s1.Enabled = True

            report.SetParameterValue("Titel1", auswertung.TitelZeile1)
            report.SetParameterValue("Titel2", auswertung.TitelZeile2)

            If printparam Then
                Dim intloop As Integer = 0
                Dim parametrstring As String = ""
                ' ParamCollection is read from index 1 to Count. Values A, B and C give A|B|C, and
                ' an empty collection gives an empty string.
                For intloop = 1 To auswertung.ParamCollection.Count
                    If parametrstring <> "" Then
                        parametrstring = parametrstring & "|"
                    End If
                    parametrstring = parametrstring & auswertung.ParamCollection(intloop).ToString
                Next

                report.SetParameterValue("Parameters", parametrstring)
            End If

            Me.Cursor = Cursors.Default

            report.Preview = Me.PreviewControl1
            ' After the designer returns, the report is disposed and this form closes.
            report.Design()

            report.Dispose()
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Public Sub DisplayReport()

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        rptfilename = dms.Get_RptDatei(auswertungnr, "")

        Me.ds.Tables(0).TableName = "Daten"

        For i As Integer = 1 To ds.Tables.Count - 1
            Me.ds.Tables(i).TableName = "Daten_" & Trim(Str(i))
        Next

        Dim report As New Report

        Try
            If rptfilename <> "" Then
                report.Load(rptfilename)
            End If

            report.RegisterData(ds)

            Dim s1 As FastReport.Data.DataComponentBase = report.GetDataSource("Daten")
            s1.Enabled = True

            report.SetParameterValue("Titel1", auswertung.TitelZeile1)
            report.SetParameterValue("Titel2", auswertung.TitelZeile2)

            If printparam Then
                Dim intloop As Integer = 0
                Dim parametrstring As String = ""
                For intloop = 1 To auswertung.ParamCollection.Count
                    If parametrstring <> "" Then
                        parametrstring = parametrstring & "|"
                    End If
                    parametrstring = parametrstring & auswertung.ParamCollection(intloop).ToString
                Next

                report.SetParameterValue("Parameters", parametrstring)

            End If

            Me.Cursor = Cursors.Default

            report.Preview = Me.PreviewControl1
            ' Show renders into the embedded preview control, so the report is not disposed and
            ' the form stays open for viewing.
            report.Show()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Both the menu item and the toolbar button only close the form.
    ''' </summary>
    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()

    End Sub

    Private Sub TSBtnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnQuit.Click
        Me.Close()
    End Sub

End Class
