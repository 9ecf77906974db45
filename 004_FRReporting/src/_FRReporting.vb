''' <summary>
''' Entry of the reporting part: the caller hands over its connection, the signed-in Mitarbeiter
''' and its temp folder, then opens the report selection.
''' </summary>
Public Class _FRReporting

    Public Property ConnectionString As String
        Get
            Return Globals.sConnectionString
        End Get
        Set(ByVal value As String)
            Globals.sConnectionString = value
            Globals.conn.sConnectionString = value
        End Set
    End Property

    Public Property Mitarbeiternr As Integer
        Get
            Return Globals.Mitarbeiternr
        End Get
        Set(ByVal value As Integer)
            Globals.Mitarbeiternr = value
        End Set
    End Property

    Public Property TempFilePath As String
        Get
            Return Globals.TmpFilepath
        End Get
        Set(ByVal value As String)
            Globals.TmpFilepath = value
        End Set
    End Property

    ''' <summary>
    ''' Shows the report selection as a window of the given MDI form.
    ''' </summary>
    Public Sub ReportSelect(ByVal parent As Form)
        Dim frm As New FrmReportSelect
        frm.MdiParent = parent
        frm.Show()
    End Sub
End Class
