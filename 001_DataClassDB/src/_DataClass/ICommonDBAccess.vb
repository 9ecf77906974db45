' Declares the common record operations: insert, update and delete report success as a Boolean,
' and the selects return a DataTable.
Imports _DataClass.DB
Namespace Global._DataClass
Namespace DB
    Public Interface ICommonDBAccess

        Function Insert() As Boolean
        Function Update() As Boolean
        Function Delete() As Boolean
        Function SelectOne() As DataTable
        Function SelectAll() As DataTable

    End Interface
End Namespace
End Namespace
