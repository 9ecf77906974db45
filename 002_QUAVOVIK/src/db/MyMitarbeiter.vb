Option Strict On
Option Explicit On

Imports System.Data.SqlTypes
Imports System.Security.Principal
Namespace DB
''' <summary>
''' Extends clsMitarbeiter with staff queries, one of them filtered to the Windows user running the
''' program.
''' </summary>
Public Class MyMitarbeiter
    Inherits clsMitarbeiter
    ''' <summary>
    ''' Captured once, when the object is created; later queries reuse this identity.
    ''' </summary>
    Private ouser As New WindowsPrincipal(WindowsIdentity.GetCurrent())

    ''' <summary>
    ''' Returns all rows from my_mitarbeiter_SelectAll; the fields of this object are not changed.
    ''' </summary>
    Public Function SelectAllwithFullname() As DataTable
        'create a SqlCommand object for this query
        Dim SelectCommand As New SqlClient.SqlCommand()

        'set basic information about the command object
        'we'll call a stored procedure named my_mitarbeiter_SelectAll
        SelectCommand.CommandText = "dbo.[my_mitarbeiter_SelectAll]"
        SelectCommand.CommandType = CommandType.StoredProcedure

        'create a DataTable that will contain the data
        Dim myDataTable As New DataTable("mitarbeiter")

        'create a SqlDataAdapter object for filling the DataTable
        Dim myDataAdapter As New SqlClient.SqlDataAdapter(SelectCommand)

        ' Set the connection for the command
        SelectCommand.Connection = m_scoMainConnection

        Try
            'add this parameter to catch any return value form the SP
            SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            ' If the base class is handling the connection then open it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                ' check if we are part of a transaction
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    ' Without this assignment SqlClient rejects the command while a transaction is
                    ' pending on the shared connection.
                    SelectCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            'Fill the DataTable by the results of the SelectCommand
            myDataAdapter.Fill(myDataTable)

            'fill the return value (previously added as a parameter) into
            'this object's attribute
            m_iErrorCode = New SqlInt32(CInt(CType(SelectCommand.Parameters("@iErrorCode").Value, SqlInt32)))


            'check if the ReturnValue from the database is different from 0 (zero means OK)
            'which generally means there was an error
            If (m_iErrorCode.Equals(New SqlInt32(0)) = False) Then
                Throw New Exception("Stored Procedure 'pr_mitarbeiter_SelectAll' reported the ErrorCode: " + m_iErrorCode.ToString())

            End If

            Return myDataTable

        Catch ex As Exception
            'Cleanup and throw another exception
            Throw New Exception("clsMitarbeiter::SelectAll::Error occured.", ex)



        Finally
            'this "finally" block will execute whether any error occurs or not
            ' If the base class is handling the connection then close it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If
            'of course, always clean up
            SelectCommand.Dispose()
            myDataAdapter.Dispose()

        End Try

    End Function
    Public Function SelectWithTGNummer() As DataTable
        'create a SqlCommand object for this query
        Dim SelectCommand As New SqlClient.SqlCommand()

        'set basic information about the command object
        'we'll call a stored procedure named my_mitarbeiter_SelectWithTGNummer
        SelectCommand.CommandText = "dbo.[my_mitarbeiter_SelectWithTGNummer]"
        SelectCommand.CommandType = CommandType.StoredProcedure

        'create a DataTable that will contain the data
        Dim myDataTable As New DataTable("mitarbeiter")

        'create a SqlDataAdapter object for filling the DataTable
        Dim myDataAdapter As New SqlClient.SqlDataAdapter(SelectCommand)

        ' Set the connection for the command
        SelectCommand.Connection = m_scoMainConnection

        Try
            ' Get_Username is evaluated while the parameter is built, so the value comes from the
            ' identity held in ouser.
            SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@stgnummer", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, Get_Username()))
            'add this parameter to catch any return value form the SP
            SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            ' If the base class is handling the connection then open it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                ' check if we are part of a transaction
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    SelectCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            'Fill the DataTable by the results of the SelectCommand
            myDataAdapter.Fill(myDataTable)

            'fill the return value (previously added as a parameter) into
            'this object's attribute
            m_iErrorCode = New SqlInt32(CInt(CType(SelectCommand.Parameters("@iErrorCode").Value, SqlInt32)))


            'check if the ReturnValue from the database is different from 0 (zero means OK)
            'which generally means there was an error
            If (m_iErrorCode.Equals(New SqlInt32(0)) = False) Then
                Throw New Exception("Stored Procedure 'pr_mitarbeiter_SelectAllWithTGNummer' reported the ErrorCode: " + m_iErrorCode.ToString())

            End If

            Return myDataTable

        Catch ex As Exception
            ' A dialog shows the message before the exception is rethrown, so the user sees it
            ' even when the caller handles the exception.
            MsgBox(ex.Message)
            'Cleanup and throw another exception
            Throw New Exception("clsMitarbeiter::SelectWithTGNummer::Error occured." & ex.Message, ex)



        Finally
            'this "finally" block will execute whether any error occurs or not
            ' If the base class is handling the connection then close it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If
            'of course, always clean up
            SelectCommand.Dispose()
            myDataAdapter.Dispose()

        End Try

    End Function
    ''' <summary>
    ''' Strips the domain part from the Windows logon name.
    ''' </summary>
    Private Function Get_Username() As String
        Dim sFullUsername As String
        sFullUsername = ouser.Identity.Name
        ' IndexOf returns -1 when there is no backslash, so adding 1 gives 0 and the whole name is
        ' kept. Example: "DOMAIN\abc" gives "abc", and "abc" stays "abc".
        Return sFullUsername.Substring(sFullUsername.IndexOf("\") + 1)
    End Function

End Class
End Namespace
