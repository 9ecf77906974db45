' Error code enumeration whose only value is AllOk, zero.
Imports _DataClass.DB
Namespace Global._DataClass
Namespace DB
    Public Enum LLBLError
        AllOk = 0
    End Enum
End Namespace
End Namespace
