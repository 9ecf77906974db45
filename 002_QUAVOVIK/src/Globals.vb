Imports DevComponents.AdvTree

''' <summary>
''' Program-wide values; every window shares these single instances. The connection string is the
''' program's setting ConnectionString.
''' </summary>
Public Module Globals
    Public sConnectionString As String = My.Settings.ConnectionString
    Public conn As New DB.clsConnectionProvider With {.sConnectionString = sConnectionString}
    Public ConnectionFileName As String = ""
    Public clsapplication As New DB.clsApplikation
    Public clsmitarbeiter As New DB.clsMitarbeiter
    Public Objekt As DataTable
    Public Objekt_Beziehung As DataTable
    Public Generic_Event_Handler As New _Generic_Event_Handler.Generic_Event_Handler
    Public ExcelExport_Form_exists As Boolean = False
    ''' <summary>
    ''' 0 none, 1 move, 2 copy relations; the grid holds the relations chosen.
    ''' </summary>
    Public MoveCopy As Integer = 0
    Public MoveCopy_Grid As Object
    Public treedata_for_search As New DataTable
    Public Update_Treedata_for_search As Boolean = False
    Public TempTreeControl As AdvTree
    Public TempTreeTargetControl As AdvTree
    Public TempTreeOldParentNode As Node
    Public TempTreeNewParentNode As Node
    Public TempTreeCurrentNode As Node
    Public ncol As New Collection
End Module
