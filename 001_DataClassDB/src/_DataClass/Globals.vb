' Holds project-wide state as module fields that every caller reads and writes in common.
Imports _DataClass.DB
Namespace Global._DataClass
Module Globals

#Region "Projektspezifische Globale variablen"
	Public Spaltendaten As DataTable = New DataTable
	Public sConnectionString As String
	Public conn As New _DataClass.DB.clsConnectionProvider
	Public Mitarbeiternr As Integer
	''' <summary>
	''' Starts as an empty string rather than Nothing.
	''' </summary>
	Public ConnectionFileName As String = ""
#End Region
	
End Module
End Namespace
