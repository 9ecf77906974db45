Imports _DataClass.DB

''' <summary>
''' Drives clsMyKey_Tabelle with its own connection provider instead of the program's Globals.
''' </summary>
Public Class KeyTabelleTests

    <Fact>
    Public Sub Get_dbkey_hands_out_distinct_keys_across_table_names()
        Dim conn As New clsConnectionProvider With {.sConnectionString = TestDatabase.ConnectionString}
        Dim key As New clsMyKey_Tabelle
        key.cpMainConnectionProvider = conn

        Dim plattform = key.get_dbkey("Plattform")
        Dim server = key.get_dbkey("Server")

        Assert.True(plattform > 0)
        ' Keys requested for two different table names differ.
        Assert.NotEqual(plattform, server)

        ' A connection the caller already opened stays open.
        conn.OpenConnection()
        key.get_dbkey("Plattform")
        ' get_dbkey leaves a connection that the caller opened still open. Closing it stays with
        ' the caller.
        Assert.Equal(ConnectionState.Open, conn.scoDBConnection.State)
        conn.CloseConnection(True)
        key.Dispose()
    End Sub

End Class
