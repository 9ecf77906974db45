Imports System.Data.SqlTypes

''' <summary>
''' Record linking a Funktionsstelle (iFunktionstelleNr) to a permission (iBerechtigungNr).
''' </summary>
Public Class clsFunktionstelle_Berechtigung
    Inherits clsDBInteractionBase

    ''' <summary>
    ''' Key of this permission link. As SqlTypes, each field can hold SQL NULL and does so until a
    ''' value is read in or assigned.
    ''' </summary>
    Private m_iFunktionstelle_BerechtigungNr As SqlInt32
    ''' <summary>
    ''' The position and the permission this row joins. Both setters accept NULL, so a half-filled
    ''' link can exist in memory.
    ''' </summary>
    Private m_iFunktionstelleNr As SqlInt32
    Private m_iBerechtigungNr As SqlInt32
    ''' <summary>
    ''' Free text, kept as SqlString without a length check, so NULL and an empty text stay
    ''' distinct.
    ''' </summary>
    Private m_sBeschreibung As SqlString
    ''' <summary>
    ''' No range check on the number; the SqlBoolean flag knows NULL as a third state beside True
    ''' and False.
    ''' </summary>
    Private m_iSequenz As SqlInt32
    Private m_bAktiv As SqlBoolean
    ''' <summary>
    ''' Created and changed stamps plus the changer's id. The setters only store what they get and
    ''' never fill in a time or user themselves.
    ''' </summary>
    Private m_daErstellt_am As SqlDateTime
    Private m_daMutiert_am As SqlDateTime
    Private m_iMutierer As SqlInt32

    Public Property iFunktionstelle_BerechtigungNr() As SqlInt32
        Get
            Return m_iFunktionstelle_BerechtigungNr
        End Get
        Set(ByVal Value As SqlInt32)
            ' Guard of the key alone: a NULL value throws before the field is touched, so after a
            ' failed set the former key remains.
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iFunktionstelle_BerechtigungNr", "iFunktionstelle_BerechtigungNr can't be NULL")
            m_iFunktionstelle_BerechtigungNr = Value
        End Set
    End Property

    Public Property iFunktionstelleNr() As SqlInt32
        Get
            Return m_iFunktionstelleNr
        End Get
        Set(ByVal Value As SqlInt32)
            m_iFunktionstelleNr = Value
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

    Public Property iMutierer() As SqlInt32
        Get
            Return m_iMutierer
        End Get
        Set(ByVal Value As SqlInt32)
            m_iMutierer = Value
        End Set
    End Property

End Class
