Imports System.Data.SqlClient

Namespace Utils
    ''' <summary>
    ''' Rights of the Mitarbeiter on the registered security objects (table SecurityObject). A row
    ''' in SecurityRestriction takes an object from one Mitarbeiter: its control or menu item is
    ''' disabled, and an object of the form "DataObject" (its SecurityObject the type, e.g.
    ''' "Plattform") makes that type read-only. Without rows everything may be used.
    ''' </summary>
    Public Class MySecurity

        Protected Overridable ReadOnly Property Mitarbeiternr As Integer
            Get
                Return Globals.Mitarbeiternr
            End Get
        End Property

        Protected Overridable ReadOnly Property Connection As _DataClass.DB.clsConnectionProvider
            Get
                Return Globals.conn
            End Get
        End Property

        ''' <summary>
        ''' The registered objects of the form, each with "gesperrt" for this Mitarbeiter.
        ''' </summary>
        Private Function Get_SecurityObjects(ByVal Formname As String) As DataTable
            Dim cmd As New SqlCommand("dbo.[my_security_get_objects]", Connection.scoDBConnection)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@form", Formname)
            cmd.Parameters.AddWithValue("@iMitarbeiternr", Mitarbeiternr)
            Dim dt As New DataTable
            Connection.OpenConnection()
            Try
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            Finally
                Connection.CloseConnection(True)
                cmd.Dispose()
            End Try
            Return dt
        End Function

        ''' <summary>
        ''' Enables each registered control or ToolStrip item of the form unless it is taken from
        ''' the Mitarbeiter.
        ''' </summary>
        Public Sub Set_Form_Security(ByVal frm As Form)
            For Each row As DataRow In Get_SecurityObjects(frm.Name).Rows
                For Each ctl As Control In frm.Controls.Find(row("SecurityObject").ToString, True)
                    If row("SecurityObjectItem").ToString = "" Then
                        ctl.Enabled = Not row("gesperrt")
                    ElseIf TypeOf ctl Is ToolStrip Then
                        For Each item As ToolStripItem In CType(ctl, ToolStrip).Items.Find(row("SecurityObjectItem").ToString, True)
                            item.Enabled = Not row("gesperrt")
                        Next
                    End If
                Next
            Next
        End Sub

        Public Function Check_DataObjectReadonly(ByVal Objekttyp As String) As Boolean
            Return Get_SecurityObjects("DataObject").Select("gesperrt = true").Any(Function(r) r("SecurityObject").ToString = Objekttyp)
        End Function
    End Class
End Namespace
