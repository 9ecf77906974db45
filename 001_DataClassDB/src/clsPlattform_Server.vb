' Models a link between a Plattform number and a server number as ten SqlTypes fields on a
' clsDBInteractionBase subclass, each read and written through its own property. Every field is
' Null until set. iPlattform_ServerNr's setter throws on Null, and all the others accept any
' value. The properties do not touch one another, so no call order among them is required.
Option Explicit On
Option Strict On


Public Class clsPlattform_Server
    Inherits clsDBInteractionBase

#Region "Properties"

#Region "Prim_Keys"
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_daErstellt_am As SqlTypes.SqlDateTime
    Private m_daMutiert_am As SqlTypes.SqlDateTime
    Private m_iBeziehungstypnr As SqlTypes.SqlInt32
    Private m_iMutierer As SqlTypes.SqlInt32
    Private m_iPlattformNr As SqlTypes.SqlInt32
    Private m_iPlattform_ServerNr As SqlTypes.SqlInt32
    Private m_iServerNr As SqlTypes.SqlInt32
    Private m_iSequenz As SqlTypes.SqlInt32
    Private m_sBeschreibung As SqlTypes.SqlString


    ''' <summary>
    ''' Passing SqlInt32.Null raises ArgumentOutOfRangeException named for this property, and the
    ''' stored value stays unchanged when it fires. Passing 7 stores 7.
    ''' </summary>
    Public Property iPlattform_ServerNr() As SqlTypes.SqlInt32
        Get
            Return m_iPlattform_ServerNr
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iPlattform_ServerNr", "iPlattform_ServerNr can't be NULL")
            m_iPlattform_ServerNr = Value
        End Set
    End Property

    ''' <summary>
    ''' iPlattformNr and iServerNr are not compared or checked, so both may be Null or equal.
    ''' </summary>
    Public Property iPlattformNr() As SqlTypes.SqlInt32
        Get
            Return m_iPlattformNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iPlattformNr = Value
        End Set
    End Property
    Public Property iServerNr() As SqlTypes.SqlInt32
        Get
            Return m_iServerNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iServerNr = Value
        End Set
    End Property


#End Region

#Region "Non_Prim_Keys"

    ''' <summary>
    ''' sBeschreibung stores the SqlString unchanged, Null included.
    ''' </summary>
    Public Property sBeschreibung() As SqlTypes.SqlString
        Get
            Return m_sBeschreibung
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            m_sBeschreibung = Value
        End Set
    End Property


    ''' <summary>
    ''' iSequenz is unbounded and may repeat across links.
    ''' </summary>
    Public Property iSequenz() As SqlTypes.SqlInt32
        Get
            Return m_iSequenz
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iSequenz = Value
        End Set
    End Property


    Public Property bAktiv() As SqlTypes.SqlBoolean
        Get
            Return m_bAktiv
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            m_bAktiv = Value
        End Set
    End Property


    Public Property daErstellt_am() As SqlTypes.SqlDateTime
        Get
            Return m_daErstellt_am
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            m_daErstellt_am = Value
        End Set
    End Property


    ''' <summary>
    ''' daMutiert_am is not compared with daErstellt_am, so any order between the two timestamps is
    ''' accepted.
    ''' </summary>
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
    ''' iBeziehungstypnr accepts any SqlInt32 without lookup.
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
