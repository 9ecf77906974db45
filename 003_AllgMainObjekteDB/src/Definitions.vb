Option Strict On
Option Explicit On 
''' <summary> 
''' interface, welches die allgemeinen Methoden von internen Datenbankklassen definiert
''' </summary>
Public Interface ICommonDBAccess

    Function Insert() As Boolean

    Function Update() As Boolean

    Function Delete() As Boolean

    ''' <summary>
    ''' Even a single record comes back as a DataTable.
    ''' </summary>
    Function SelectOne() As System.Data.DataTable

    Function SelectAll() As System.Data.DataTable

End Interface
 ''' <summary>
''' Enumeration of errors that can be thrown by LLBLgen Pro generated classes
''' </summary>
Public Enum LLBLError

    ''' <summary>
    ''' Zero means success, and an unassigned LLBLError variable defaults to it.
    ''' </summary>
    AllOk = 0


End Enum
