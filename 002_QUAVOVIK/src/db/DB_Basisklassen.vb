Imports System.Data.SqlTypes

Namespace DB
    ''' <summary>
    ''' The connection provider of the data layer (001), under the name the program uses.
    ''' </summary>
    Public Class clsConnectionProvider
        Inherits _DataClass.DB.clsConnectionProvider
    End Class

    ''' <summary>
    ''' The record base of the data layer (001), under the name the program's record classes
    ''' inherit.
    ''' </summary>
    Public Class clsDBInteractionBase
        Inherits _DataClass.DB.clsDBInteractionBase
    End Class

    ''' <summary>
    ''' The Mitarbeiter record of the data layer (001), under the name MyMitarbeiter inherits.
    ''' </summary>
    Public Class clsMitarbeiter
        Inherits _DataClass.DB.clsMitarbeiter
    End Class

    ''' <summary>
    ''' The Objekt record of the data layer (001); SelectAll reads all object types.
    ''' </summary>
    Public Class clsObjekt
        Inherits _DataClass.DB.clsObjekt
    End Class

    ''' <summary>
    ''' The message texts (table Meldungstexte: Meldungstextnr, Sprache, Text), read with SelectAll.
    ''' </summary>
    Public Class clsMeldungstexte
        Inherits clsDBInteractionBase
    End Class

    ''' <summary>
    ''' The definition of one application (table Applikation): whether the login dialog shows, the
    ''' temp folder and the tag of external staff.
    ''' </summary>
    Public Class clsApplikation
        Inherits clsDBInteractionBase

        Public Property iApplikationsnr As SqlInt32
        Public Property bShowlogin As SqlBoolean
        Public Property sTmp_filepath As SqlString
        Public Property sTag_Externe_MA As SqlString
    End Class
End Namespace
