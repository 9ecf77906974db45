' Carries the column values for one Personal entry as SqlTypes fields behind plain get/set
' properties on top of clsDBInteractionBase. Every field begins as Null. Each setter stores its
' argument unchanged, except iPersonalnr, which rejects Null. iParentID holds a second number of
' the same type as iPersonalnr with no check, so Null and any Int32 are accepted for it.
Option Explicit On
Option Strict On

Public Class clsPersonal
    Inherits clsDBInteractionBase

#Region "Properties"

#Region "Prim_Keys"
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_daMutiert_am As SqlTypes.SqlDateTime
    Private m_daErstellt_am As SqlTypes.SqlDateTime
    Private m_iMutierer As SqlTypes.SqlInt32
    Private m_iSequenz As SqlTypes.SqlInt32
    Private m_iParentID As SqlTypes.SqlInt32
    Private m_iPersonalnr As SqlTypes.SqlInt32
    Private m_sName As SqlTypes.SqlString
    Private m_sTGNummer As SqlTypes.SqlString
    Private m_sBeschreibung As SqlTypes.SqlString
    Private m_sBezeichnung As SqlTypes.SqlString


    ''' <summary>
    ''' Throws ArgumentOutOfRangeException when Value.IsNull. Under Option Strict a plain Integer
    ''' argument widens implicitly to SqlInt32, so iPersonalnr = 42 stores 42 without a cast.
    ''' </summary>
    Public Property iPersonalnr() As SqlTypes.SqlInt32
        Get
            Return m_iPersonalnr
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iPersonalnr", "iPersonalnr can't be NULL")
            m_iPersonalnr = Value
        End Set
    End Property

    ''' <summary>
    ''' No Null or self-reference check is made, so nothing here stops iParentID from equalling
    ''' iPersonalnr or from staying Null.
    ''' </summary>
    Public Property iParentID() As SqlTypes.SqlInt32
        Get
            Return m_iParentID
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)

            m_iParentID = Value
        End Set
    End Property


#End Region

#Region "Non_Prim_Keys"
    ''' <summary>
    ''' sBezeichnung, sBeschreibung, sTGNummer and sName store the given SqlString unchanged, with
    ''' no length limit or trimming applied in this class.
    ''' </summary>
    Public Property sBezeichnung() As SqlTypes.SqlString
        Get
            Return m_sBezeichnung
        End Get

        Set(ByVal Value As SqlTypes.SqlString)
            m_sBezeichnung = Value
        End Set
    End Property

    Public Property sBeschreibung() As SqlTypes.SqlString
        Get
            Return m_sBeschreibung
        End Get

        Set(ByVal Value As SqlTypes.SqlString)
            m_sBeschreibung = Value
        End Set
    End Property

    Public Property sTGNummer() As SqlTypes.SqlString
        Get
            Return m_sTGNummer
        End Get

        Set(ByVal Value As SqlTypes.SqlString)
            m_sTGNummer = Value
        End Set
    End Property

    Public Property sName() As SqlTypes.SqlString
        Get
            Return m_sName
        End Get

        Set(ByVal Value As SqlTypes.SqlString)
            m_sName = Value
        End Set
    End Property


    ''' <summary>
    ''' iSequenz is an ordinary SqlInt32 with no range check, so negative values and duplicates
    ''' across entries are accepted.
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


#End Region
#End Region
End Class
