Imports System
Imports System.Data.SqlClient
Imports _FRReporting.DB

Module Globals
    Public sConnectionString As String
    Public conn As New Global._FRReporting.DB.clsConnectionProvider
    Public ConnectionFileName As String = ""
    Public SecurityDaten As New System.Data.DataSet
    Public Mitarbeiternr As Integer
    Public Spaltendaten As New DataTable
    Public TmpFilepath As String

    ''' <summary>
    ''' The connection of the reports that run on the TXP database: there is one database, the program's own.
    ''' </summary>
    Public Function Get_TXP_Connection() As String
        Return sConnectionString
    End Function
End Module
