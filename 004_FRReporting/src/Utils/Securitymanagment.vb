' Describes Windows Forms controls as security objects and registers each in the database once.
' MyFormControls holds a control with its form, object type, object and item, and derives a
' description from the control. Write_Object_to_DB first asks a stored procedure whether that
' four-part combination exists, and inserts a row under a freshly drawn key only when it does not.
' ControlsCollection flattens a form's control tree into one shared collection, which FindControl
' searches by name. Both database methods use the connection held in conn.
Imports System.Windows.Forms

Namespace Utils
    Public Class MyFormControls
        Public MyControl As Object
        Public MyFormname As String
        Public MySecurityObjecttype As String
        Public MySecurityObject As String
        Public MySecurityObjectItem As String
        Public MyDescription As String
        Public MyLevel As Integer
        ''' <summary>
        ''' When desc is empty, the description comes from the control; ampersands are then removed,
        ''' so "&amp;Save" becomes "Save".
        ''' </summary>
        Sub New(ByVal ctl As Object, ByVal Formname As String, _
                ByVal securityobjecttype As String, _
                ByVal Securityobject As String, _
                ByVal SecurityObjectItem As String, _
                Optional ByVal level As Integer = 0, _
                Optional ByVal desc As String = "")

            MyControl = ctl
            MySecurityObjecttype = securityobjecttype
            MyFormname = Formname
            MySecurityObject = Securityobject
            MySecurityObjectItem = SecurityObjectItem
            If desc = "" Then
                MyDescription = Get_Description(ctl)
            Else
                MyDescription = desc
            End If
            ' Replace fails when the description is Nothing, for example a control whose Text is
            ' Nothing; the empty Catch then leaves it Nothing.
            Try
                MyDescription = MyDescription.Replace("&", "")
            Catch ex As Exception

            End Try
            MyLevel = level

        End Sub
        ''' <summary>
        ''' The type name is compared lowercased, so "Label" matches. Menus, tool strips, tab pages,
        ''' grids and labels use their visible Text, and every other control uses its Name, through
        ''' late binding.
        ''' </summary>
        Private Function Get_Description(ByRef ctl As Object) As String
            Dim ctlType As Type = ctl.GetType
            Select Case LCase(ctlType.Name)
                Case "menustrip", "toolstripmenuitem", "toolstrip", "toolstripbutton", _
                    "contextmenustrip", "tabpage", "c1truedbgrid", "label"
                    Return ctl.Text
                Case Else
                    Return ctl.Name

            End Select
        End Function
        ''' <summary>
        ''' Nothing is written when Objexists reports the entry.
        ''' </summary>
        Public Function Write_Object_to_DB()
            If Objexists() = True Then

            Else

                Dim cSecurity_object As New Global._FRReporting.DB.clsSecurityObject
                Dim my_dbkey As New Global._FRReporting.DB.clsMyKey_Tabelle
                my_dbkey.cpMainConnectionProvider = conn

                ' The drawn key becomes iSecurityObjectNr of the new row.
                Dim mykeycurr As Integer = my_dbkey.get_dbkey("SecurityObject")
                cSecurity_object.cpMainConnectionProvider = conn
                conn.OpenConnection()
                cSecurity_object.iSecurityObjectNr = mykeycurr

                cSecurity_object.sSecurityForm = MyFormname
                cSecurity_object.sSecurityObjectType = MySecurityObjecttype
                cSecurity_object.sSecurityObject = MySecurityObject
                cSecurity_object.sSecurityObjectItem = MySecurityObjectItem
                cSecurity_object.bAktiv = True
                cSecurity_object.daErstellt_am = Now
                cSecurity_object.daMutiert_am = Now
                cSecurity_object.sSecurityObjectDescriotion = MyDescription
                cSecurity_object.iLevel = MyLevel
                cSecurity_object.iMutierer = Mitarbeiternr
                cSecurity_object.iMandantnr = Mitarbeiternr
                cSecurity_object.Insert()
                conn.CloseConnection(True)
                cSecurity_object.Dispose()
                my_dbkey.Dispose()
            End If
        End Function
        Private Function Objexists() As Boolean
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandText = "dbo.[my_security_check_entry]"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = conn.scoDBConnection

            Try

                cmd.Parameters.Add(New SqlClient.SqlParameter("@form", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, MyFormname))
                cmd.Parameters.Add(New SqlClient.SqlParameter("@objecttype", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, MySecurityObjecttype))
                cmd.Parameters.Add(New SqlClient.SqlParameter("@object", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, MySecurityObject))
                cmd.Parameters.Add(New SqlClient.SqlParameter("@objectitem", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, MySecurityObjectItem))
                cmd.Parameters.Add(New SqlClient.SqlParameter("@objexists", SqlDbType.Int, 4, ParameterDirection.Output, True, 0, 0, "", DataRowVersion.Proposed, 0))
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                If cmd.Parameters("@objexists").Value > 0 Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
            Finally
                cmd.Connection.Close()
            End Try
        End Function

    End Class
    ''' <summary>
    ''' Collects every control of a form, including nested ones, for lookup by name.
    ''' </summary>
    Public Class ControlsCollection

        ''' <summary>
        ''' Shared, so there is one collection for all instances. Each new ControlsCollection resets
        ''' it, and earlier instances then see the newest form's controls.
        ''' </summary>
        Private Shared m_controls As Collection

        Public Sub New(ByVal myForm As System.Windows.Forms.Form)
            m_controls = New Collection
            ' The walker fills m_controls as a side effect of construction.
            Dim cw As New ControlWalker(myForm)
        End Sub

        Public ReadOnly Property Controls() As Collection
            Get
                Return m_controls
            End Get
        End Property

        ''' <summary>
        ''' Collection indexes start at 1. Names are compared in upper case, so "btnok" finds
        ''' "btnOK". An empty collection or no match returns the default False.
        ''' </summary>
        Public Function FindControl(ByVal ctlname As String) As Boolean
            For i As Integer = 1 To m_controls.Count
                Dim ctlMember As Control = m_controls.Item(i)
                If UCase(ctlMember.Name) = UCase(ctlname) Then
                    Return True
                End If
            Next

        End Function
        ''' <summary>
        ''' Walks depth first. Each container is added before its own children, so nested controls
        ''' appear after their parent.
        ''' </summary>
        Private Class ControlWalker
            Private mContainer As Object
            Public Sub New(ByVal Container As Object)
                If Container.haschildren Then
                    Dim c As Control
                    For Each c In Container.controls
                        m_controls.Add(c)
                        If c.HasChildren Then
                            Dim ctw As New ControlWalker(c)
                        End If
                    Next
                End If
            End Sub
        End Class
    End Class


End Namespace
