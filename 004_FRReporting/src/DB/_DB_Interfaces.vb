' Defines a shared contract for insert, update, delete and select operations, and a one-value
' error enum.
Namespace DB
    Public Interface ICommonDBAccess
        Function Insert() As Boolean
        Function Update() As Boolean
        Function Delete() As Boolean
        Function SelectOne() As DataTable
        Function SelectAll() As DataTable
    End Interface


End Namespace

Namespace DB
    Public Enum LLBLError
        AllOk
    End Enum

End Namespace
