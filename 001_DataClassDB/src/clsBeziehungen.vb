' Runs a stored procedure chosen by name with an integer key and type, and returns its result set
' as a DataTable. It uses the connection fields inherited from clsMitarbeiter.
Imports System.Data.SqlClient

Public Class clsBeziehungen
    Inherits clsMitarbeiter

    Public Function Get_Beziehungen(ByVal Type As String, ByVal keyvalue As Integer, Optional ByVal typ As Integer = 0) As DataTable

        Dim scmCommand As New SqlCommand()
        cpMainConnectionProvider = Globals.conn

        scmCommand.CommandText = Type
        scmCommand.CommandType = CommandType.StoredProcedure
        Dim taSelectOne As New DataTable()
        Dim sqldaAdapter As New SqlDataAdapter(scmCommand)
        scmCommand.Connection = m_scoMainConnection

        Try
            scmCommand.Parameters.Add(New SqlClient.SqlParameter("@KeyValue", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, keyvalue))
            scmCommand.Parameters.Add(New SqlClient.SqlParameter("@typ", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, typ))

            ' A locally created connection is opened here and closed in Finally; a provided one
            ' stays open and joins any pending transaction.
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Open()
            ElseIf m_cpMainConnectionProvider.bIsTransactionPending = True Then
                scmCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
            End If
            sqldaAdapter.Fill(taSelectOne)

            Return taSelectOne
        Catch ex As System.Exception
            ' The error message carries the procedure name, and the original exception is kept as
            ' its inner exception.
            Throw (New System.Exception("_Get_Beziehungen:" + Type + ":::Error occured.", ex))
        Finally
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Close()
            End If
            scmCommand.Dispose()
            sqldaAdapter.Dispose()
        End Try
    End Function

End Class
