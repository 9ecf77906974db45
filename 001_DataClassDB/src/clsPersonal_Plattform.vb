' Represents one link between a Personal number and a Plattform number, held as SqlTypes fields on
' a clsDBInteractionBase subclass and reached through get/set properties. Values start as Null.
' iPersonal_PlattformNr is the one property whose setter rejects Null; the rest accept anything,
' Null included. No property reads or changes another, so the order in which they are set makes no
' difference here.
Option Explicit On
Option Strict On

Public Class clsPersonal_Plattform
    Inherits clsDBInteractionBase

#Region "Properties"

#Region "Prim_Keys"
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_daErstellt_am As SqlTypes.SqlDateTime
    Private m_daMutiert_am As SqlTypes.SqlDateTime
    Private m_iBeziehungstypnr As SqlTypes.SqlInt32
    Private m_iMutierer As SqlTypes.SqlInt32
    Private m_iPersonalNr As SqlTypes.SqlInt32
    Private m_iPersonal_PlattformNr As SqlTypes.SqlInt32
    Private m_iPlattformNr As SqlTypes.SqlInt32
    Private m_iSequenz As SqlTypes.SqlInt32
    Private m_sBeschreibung As SqlTypes.SqlString


    ''' <summary>
    ''' A Null value raises ArgumentOutOfRangeException and leaves the stored link number untouched.
    ''' </summary>
    Public Property iPersonal_PlattformNr() As SqlTypes.SqlInt32
        Get
            Return m_iPersonal_PlattformNr
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iPersonal_PlattformNr", "iPersonal_PlattformNr can't be NULL")
            m_iPersonal_PlattformNr = Value
        End Set
    End Property

    ''' <summary>
    ''' iPersonalNr and iPlattformNr are not checked for Null, nor matched against existing
    ''' clsPersonal or clsPlattform entries.
    ''' </summary>
    Public Property iPersonalNr() As SqlTypes.SqlInt32
        Get
            Return m_iPersonalNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iPersonalNr = Value
        End Set
    End Property
    Public Property iPlattformNr() As SqlTypes.SqlInt32
        Get
            Return m_iPlattformNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iPlattformNr = Value
        End Set
    End Property


#End Region

#Region "Non_Prim_Keys"

    ''' <summary>
    ''' sBeschreibung stores the SqlString unchanged, keeping its compare options and locale as
    ''' supplied.
    ''' </summary>
    Public Property sBeschreibung() As SqlTypes.SqlString
        Get
            Return m_sBeschreibung
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            m_sBeschreibung = Value
        End Set
    End Property


    Public Property iSequenz() As SqlTypes.SqlInt32
        Get
            Return m_iSequenz
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iSequenz = Value
        End Set
    End Property


    ''' <summary>
    ''' bAktiv is a three-state SqlBoolean. Null here is neither active nor inactive, and
    ''' SqlBoolean.IsTrue is False for it.
    ''' </summary>
    Public Property bAktiv() As SqlTypes.SqlBoolean
        Get
            Return m_bAktiv
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            m_bAktiv = Value
        End Set
    End Property


    ''' <summary>
    ''' daErstellt_am may be later or earlier than daMutiert_am; no ordering between the two
    ''' timestamps is enforced.
    ''' </summary>
    Public Property daErstellt_am() As SqlTypes.SqlDateTime
        Get
            Return m_daErstellt_am
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            m_daErstellt_am = Value
        End Set
    End Property


    Public Property daMutiert_am() As SqlTypes.SqlDateTime
        Get
            Return m_daMutiert_am
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            m_daMutiert_am = Value
        End Set
    End Property


    Public Property iMutierer() As SqlTypes.SqlInt32
        Get
            Return m_iMutierer
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iMutierer = Value
        End Set
    End Property

    ''' <summary>
    ''' iBeziehungstypnr takes any SqlInt32, Null included.
    ''' </summary>
    Public Property iBeziehungstypnr() As SqlTypes.SqlInt32
        Get
            Return m_iBeziehungstypnr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iBeziehungstypnr = Value
        End Set
    End Property

#End Region
#End Region
End Class
