Imports System.Data.SqlClient

''' <summary>
''' Holds the one SqlConnection that the record classes share once their cpMainConnectionProvider
''' is set. Open and Close tolerate a connection that is already open or closed, because callers
''' also open and close it directly.
''' </summary>
Public Class clsConnectionProvider

    Private m_scoDBConnection As New SqlConnection
    Private m_stCurrentTransaction As SqlTransaction

    Public Property sConnectionString() As String
        Get
            Return m_scoDBConnection.ConnectionString
        End Get
        Set(ByVal Value As String)
            If m_scoDBConnection.ConnectionString = Value Then Exit Property
            If m_scoDBConnection.State <> ConnectionState.Closed Then m_scoDBConnection.Close()
            m_scoDBConnection.ConnectionString = Value
        End Set
    End Property

    Public ReadOnly Property scoDBConnection() As SqlConnection
        Get
            Return m_scoDBConnection
        End Get
    End Property

    Public ReadOnly Property bIsTransactionPending() As Boolean
        Get
            Return m_stCurrentTransaction IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property stCurrentTransaction() As SqlTransaction
        Get
            Return m_stCurrentTransaction
        End Get
    End Property

    Public Function OpenConnection() As Boolean
        If m_scoDBConnection.State <> ConnectionState.Open Then m_scoDBConnection.Open()
        Return True
    End Function

    ''' <summary>
    ''' Commits a pending transaction when bCommitPendingTransaction is True, else rolls it back,
    ''' then closes the connection.
    ''' </summary>
    Public Function CloseConnection(ByVal bCommitPendingTransaction As Boolean) As Boolean
        If bIsTransactionPending Then
            If bCommitPendingTransaction Then m_stCurrentTransaction.Commit() Else m_stCurrentTransaction.Rollback()
            m_stCurrentTransaction = Nothing
        End If
        If m_scoDBConnection.State <> ConnectionState.Closed Then m_scoDBConnection.Close()
        Return True
    End Function

End Class
