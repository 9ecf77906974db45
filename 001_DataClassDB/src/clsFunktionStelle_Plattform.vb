Imports System.Data.SqlTypes

''' <summary>
''' Record linking a Funktionsstelle (iFunktionStelleNr) to a platform (iPlattformNr).
''' </summary>
Public Class clsFunktionStelle_Plattform
    Inherits clsDBInteractionBase

    ''' <summary>
    ''' Key of this link row. Every column is a SqlTypes value, so it can carry SQL NULL, and until
    ''' something is assigned each field holds its type's default, which is NULL.
    ''' </summary>
    Private m_iFunktionStelle_PlattformNr As SqlInt32
    ''' <summary>
    ''' The two ids this row joins. Unlike the key, their setters take any value including NULL, so
    ''' nothing here checks that both are filled.
    ''' </summary>
    Private m_iFunktionStelleNr As SqlInt32
    Private m_iPlattformNr As SqlInt32
    Private m_sBeschreibung As SqlString
    ''' <summary>
    ''' Stored exactly as given: the number gets no range check, and the SqlBoolean has a third
    ''' state, NULL, beside True and False.
    ''' </summary>
    Private m_iSequenz As SqlInt32
    Private m_bAktiv As SqlBoolean
    ''' <summary>
    ''' Creation and change stamps and the changer's id. No setter fills them, so they hold only
    ''' what is assigned to them.
    ''' </summary>
    Private m_daErstellt_am As SqlDateTime
    Private m_daMutiert_am As SqlDateTime
    Private m_iMutierer As SqlInt32

    Public Property iFunktionStelle_PlattformNr() As SqlInt32
        Get
            Return m_iFunktionStelle_PlattformNr
        End Get
        Set(ByVal Value As SqlInt32)
            ' Only the key refuses NULL: the exception is thrown before the field is written, so
            ' the previous key stays in place.
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iFunktionStelle_PlattformNr", "iFunktionStelle_PlattformNr can't be NULL")
            m_iFunktionStelle_PlattformNr = Value
        End Set
    End Property

    Public Property iFunktionStelleNr() As SqlInt32
        Get
            Return m_iFunktionStelleNr
        End Get
        Set(ByVal Value As SqlInt32)
            m_iFunktionStelleNr = Value
        End Set
    End Property

    Public Property iPlattformNr() As SqlInt32
        Get
            Return m_iPlattformNr
        End Get
        Set(ByVal Value As SqlInt32)
            m_iPlattformNr = Value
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
