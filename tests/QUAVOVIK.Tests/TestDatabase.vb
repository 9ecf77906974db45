''' <summary>
''' Joins the data layer to the test database the way the program does: through the
''' DataClass.ConnectionString and Mitarbeiternr setters. The connection string is a setting
''' (QUAVOVIK_CONNECTION) that points at the SQL Server stand-in on this machine.
''' </summary>
Module TestDatabase
    Public ReadOnly ConnectionString As String = If(Environment.GetEnvironmentVariable("QUAVOVIK_CONNECTION"),
        "Data Source=127.0.0.1,14330;Initial Catalog=quavovik;User ID=quavovik;Password=quavovik")

    Public Sub Connect()
        Dim Datenklasse As New _DataClass.DataClass
        Datenklasse.ConnectionString = ConnectionString
        Datenklasse.Mitarbeiternr = 1
    End Sub
End Module
