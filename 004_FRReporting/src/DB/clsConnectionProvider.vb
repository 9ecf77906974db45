Namespace DB
    ''' <summary>
    ''' The connection provider of the data layer (001), under the name the reporting part uses.
    ''' </summary>
    Public Class clsConnectionProvider
        Inherits _DataClass.DB.clsConnectionProvider
    End Class

    ''' <summary>
    ''' The key table class of the data layer (001) with its get_dbkey, under the name the
    ''' reporting part's clsMyKey_Tabelle inherits.
    ''' </summary>
    Public Class clsKey_tabelle
        Inherits _DataClass.DB.clsMyKey_Tabelle
    End Class
End Namespace
