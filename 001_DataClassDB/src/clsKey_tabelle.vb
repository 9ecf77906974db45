''' <summary>
''' Record class of the key table; clsMyKey_Tabelle adds get_dbkey on top of it.
''' </summary>
Public Class clsKey_tabelle
    Inherits clsDBInteractionBase

End Class
