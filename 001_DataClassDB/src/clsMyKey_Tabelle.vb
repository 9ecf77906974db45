Imports System.Data.SqlTypes

''' <summary>
''' Adds get_dbkey on top of clsKey_tabelle, reusing its connection members.
''' </summary>
Public Class clsMyKey_Tabelle
    Inherits clsKey_tabelle

    ''' <summary>
    ''' Returns the key number that sp_get_dbkey hands out for Tablename.
    ''' </summary>
    Public Function get_dbkey(ByVal Tablename As String) As Long
        'create a SqlCommand object for this query
        Dim get_dbkeyCommand As New SqlClient.SqlCommand()
        Dim dbkey As Long

        'set basic information about the command object
        'we'll call a stored procedure named sp_get_dbkey
        get_dbkeyCommand.CommandText = "dbo.[sp_get_dbkey]"
        get_dbkeyCommand.CommandType = CommandType.StoredProcedure

        'Set the connection for the command
        get_dbkeyCommand.Connection = m_scoMainConnection

        Try
            get_dbkeyCommand.Parameters.Add(New SqlClient.SqlParameter("@Tablename", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Tablename))

            ' dbkey is a Long but the output is declared Int, so returned values stay within the
            ' Int32 range.
            get_dbkeyCommand.Parameters.Add(New SqlClient.SqlParameter("@dbkey", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, dbkey))

            'add this parameter to catch any return value form the SP
            get_dbkeyCommand.Parameters.Add(New SqlClient.SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            'If the base class is handling the connection then open it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                ' check if we are part of a transaction
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    get_dbkeyCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            ' A connection that is already open (the caller's) is used as it is and left open.
            Dim bWasOpen As Boolean = get_dbkeyCommand.Connection.State = ConnectionState.Open
            If Not bWasOpen Then get_dbkeyCommand.Connection.Open()

            ' The key is read before the error code is checked; a DBNull key makes the conversion
            ' throw, which lands in the Catch below.
            get_dbkeyCommand.ExecuteNonQuery()

            'fill the return values (previously added as parameters) into

            dbkey = CType(get_dbkeyCommand.Parameters("@dbkey").Value, Long)

            'this object's attribute
            m_iErrorCode = New SqlInt32(CInt(CType(get_dbkeyCommand.Parameters("@iErrorCode").Value, SqlInt32)))

            'close the connection, unless it was open before
            If Not bWasOpen Then get_dbkeyCommand.Connection.Close()

            'check if the ReturnValue from the database is different from 0 (zero means OK)
            'which generally means there was an error
            If (m_iErrorCode.Equals(New SqlInt32(0)) = False) Then
                Throw New Exception("Stored Procedure 'sp_get_dbkey' reported the ErrorCode: " + m_iErrorCode.ToString())
            Else
                Return dbkey
            End If

        Catch ex As Exception
            'Cleanup and throw another exception
            Throw New Exception("clsKey_tabelle::get_dbkey::Error occured." & ex.Message, ex)

        Finally

            ' If the base class is handling the connection then close it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If

            'of course, always clean up
            get_dbkeyCommand.Dispose()

        End Try
    End Function

End Class
