Imports System
Imports System.Data.SqlClient
Imports _FRReporting.DB

Module Globals
    Public sConnectionString As String
    Public conn As New _FRReporting.DB.clsConnectionProvider
    Public ConnectionFileName As String = ""
    Public SecurityDaten As New System.Data.DataSet
    Public Mitarbeiternr As Integer
    Public Spaltendaten As New DataTable
    Public TmpFilepath As String
End Module
