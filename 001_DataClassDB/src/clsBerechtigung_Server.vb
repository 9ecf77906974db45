Imports System.Data.SqlTypes

''' <summary>
''' Record linking a permission (iBerechtigungNr) to a server (iServerNr).
''' </summary>
Public Class clsBerechtigung_Server
    Inherits clsDBInteractionBase

    ''' <summary>
    ''' Declared first because the inherited Insert, Delete and SelectOne take the first SqlTypes
    ''' property as the key. Insert writes the number the procedure hands back into it, unless that
    ''' number is NULL.
    ''' </summary>
    Private m_iBerechtigung_ServerNr As SqlInt32
    Private m_iBerechtigungNr As SqlInt32
    Private m_iServerNr As SqlInt32
    Private m_sBeschreibung As SqlString
    Private m_iSequenz As SqlInt32
    Private m_bAktiv As SqlBoolean
    Private m_daErstellt_am As SqlDateTime
    Private m_daMutiert_am As SqlDateTime
    Private m_iMutierer As SqlInt32

    Public Property iBerechtigung_ServerNr() As SqlInt32
        Get
            Return m_iBerechtigung_ServerNr
        End Get
        Set(ByVal Value As SqlInt32)
            ' A NULL key is refused; the inherited SelectOne assigns through this setter, so a row
            ' whose key column is DBNull would throw there.
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iBerechtigung_ServerNr", "iBerechtigung_ServerNr can't be NULL")
            m_iBerechtigung_ServerNr = Value
        End Set
    End Property

    Public Property iBerechtigungNr() As SqlInt32
        Get
            Return m_iBerechtigungNr
        End Get
        Set(ByVal Value As SqlInt32)
            m_iBerechtigungNr = Value
        End Set
    End Property

    Public Property iServerNr() As SqlInt32
        Get
            Return m_iServerNr
        End Get
        Set(ByVal Value As SqlInt32)
            m_iServerNr = Value
        End Set
    End Property

    Public Property sBeschreibung() As SqlString
        Get
            Return m_sBeschreibung
        End Get
        Set(ByVal Value As SqlString)
            m_sBeschreibung = Value
        End Set
    End Property

    Public Property iSequenz() As SqlInt32
        Get
            Return m_iSequenz
        End Get
        Set(ByVal Value As SqlInt32)
            m_iSequenz = Value
        End Set
    End Property

    Public Property bAktiv() As SqlBoolean
        Get
            Return m_bAktiv
        End Get
        Set(ByVal Value As SqlBoolean)
            m_bAktiv = Value
        End Set
    End Property

    Public Property daErstellt_am() As SqlDateTime
        Get
            Return m_daErstellt_am
        End Get
        Set(ByVal Value As SqlDateTime)
            m_daErstellt_am = Value
        End Set
    End Property

    Public Property daMutiert_am() As SqlDateTime
        Get
            Return m_daMutiert_am
        End Get
        Set(ByVal Value As SqlDateTime)
            m_daMutiert_am = Value
        End Set
    End Property

    ''' <summary>
    ''' Like every property here except the key, it accepts NULL, which SelectOne sets for a DBNull
    ''' column.
    ''' </summary>
    Public Property iMutierer() As SqlInt32
        Get
            Return m_iMutierer
        End Get
        Set(ByVal Value As SqlInt32)
            m_iMutierer = Value
        End Set
    End Property

End Class
