Imports System.Data.SqlTypes

''' <summary>
''' Record for one Funktionsstelle (position) in the organisation tree, with its own key
''' iFunktionstelleNr, its iParentID and the position number sFunktionsstelle.
''' </summary>
Public Class clsFunktionstelle
    Inherits clsDBInteractionBase

    ''' <summary>
    ''' Own key of the position. All fields are SqlTypes and start as their default, SQL NULL, until
    ''' the record is read or assigned.
    ''' </summary>
    Private m_iFunktionstelleNr As SqlInt32
    ''' <summary>
    ''' Parent position in the tree. The setter stores any value, so NULL, zero or a key that does
    ''' not exist are all kept, and nothing here stops a position from naming itself as parent.
    ''' </summary>
    Private m_iParentID As SqlInt32
    ''' <summary>
    ''' Three free texts kept as SqlString without length or content checks; only sFunktionsstelle
    ''' is specific to this record type.
    ''' </summary>
    Private m_sBezeichnung As SqlString
    Private m_sBeschreibung As SqlString
    Private m_sFunktionsstelle As SqlString
    ''' <summary>
    ''' Stored as given: no range check on the number, and the flag can be NULL as well as True or
    ''' False.
    ''' </summary>
    Private m_iSequenz As SqlInt32
    Private m_bAktiv As SqlBoolean
    ''' <summary>
    ''' Audit stamps and changer id. No setter here fills them; they carry whatever is assigned.
    ''' </summary>
    Private m_daErstellt_am As SqlDateTime
    Private m_daMutiert_am As SqlDateTime
    Private m_iMutierer As SqlInt32

    Public Property iFunktionstelleNr() As SqlInt32
        Get
            Return m_iFunktionstelleNr
        End Get
        Set(ByVal Value As SqlInt32)
            ' The key is the only property guarded against NULL. The throw comes before the
            ' assignment, so a failed set leaves the old key untouched.
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iFunktionstelleNr", "iFunktionstelleNr can't be NULL")
            m_iFunktionstelleNr = Value
        End Set
    End Property

    Public Property iParentID() As SqlInt32
        Get
            Return m_iParentID
        End Get
        Set(ByVal Value As SqlInt32)
            m_iParentID = Value
        End Set
    End Property

    Public Property sBezeichnung() As SqlString
        Get
            Return m_sBezeichnung
        End Get
        Set(ByVal Value As SqlString)
            m_sBezeichnung = Value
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

    Public Property sFunktionsstelle() As SqlString
        Get
            Return m_sFunktionsstelle
        End Get
        Set(ByVal Value As SqlString)
            m_sFunktionsstelle = Value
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
