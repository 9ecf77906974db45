Namespace DB
''' <summary>
''' Subclass of clsKey_tabelle that adds no members and inherits everything unchanged.
''' </summary>
Public Class clsMyKey_Tabelle
    Inherits clsKey_tabelle

End Class
End Namespace
