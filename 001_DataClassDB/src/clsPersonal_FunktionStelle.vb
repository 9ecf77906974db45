' Holds one assignment of a Personal number to a FunktionStelle number as SqlTypes fields on a
' clsDBInteractionBase subclass. Its shape matches the other Personal link classes, with
' iFunktionStelleNr as the second reference. Every field is Null until assigned, only the link
' number's setter refuses Null, and all other setters store the argument as is. Because the fields
' are value-type structures, getters return copies, and changing a returned value does not change
' the object.
Option Explicit On
Option Strict On

Public Class clsPersonal_FunktionStelle
    Inherits clsDBInteractionBase

#Region "Properties"

#Region "Prim_Keys"
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_daErstellt_am As SqlTypes.SqlDateTime
    Private m_daMutiert_am As SqlTypes.SqlDateTime
    Private m_iBeziehungstypnr As SqlTypes.SqlInt32
    Private m_iMutierer As SqlTypes.SqlInt32
    Private m_iPersonalNr As SqlTypes.SqlInt32
    Private m_iPersonal_FunktionStelleNr As SqlTypes.SqlInt32
    Private m_iFunktionStelleNr As SqlTypes.SqlInt32
    Private m_iSequenz As SqlTypes.SqlInt32
    Private m_sBeschreibung As SqlTypes.SqlString


    ''' <summary>
    ''' Throws ArgumentOutOfRangeException for Null, naming iPersonal_FunktionStelleNr as the
    ''' parameter. Zero and negative numbers pass.
    ''' </summary>
    Public Property iPersonal_FunktionStelleNr() As SqlTypes.SqlInt32
        Get
            Return m_iPersonal_FunktionStelleNr
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iPersonal_FunktionStelleNr", "iPersonal_FunktionStelleNr can't be NULL")
            m_iPersonal_FunktionStelleNr = Value
        End Set
    End Property

    ''' <summary>
    ''' iPersonalNr and iFunktionStelleNr have no checks, so a link can be built with either side
    ''' Null.
    ''' </summary>
    Public Property iPersonalNr() As SqlTypes.SqlInt32
        Get
            Return m_iPersonalNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iPersonalNr = Value
        End Set
    End Property
    Public Property iFunktionStelleNr() As SqlTypes.SqlInt32
        Get
            Return m_iFunktionStelleNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iFunktionStelleNr = Value
        End Set
    End Property


#End Region

#Region "Non_Prim_Keys"

    Public Property sBeschreibung() As SqlTypes.SqlString
        Get
            Return m_sBeschreibung
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            m_sBeschreibung = Value
        End Set
    End Property


    ''' <summary>
    ''' iSequenz accepts any Int32 or Null, with no uniqueness check among links of the same
    ''' Personal number.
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


    ''' <summary>
    ''' iMutierer and daMutiert_am are independent setters. Nothing here updates one when the other
    ''' changes, so both must be set if both should reflect a change.
    ''' </summary>
    Public Property iMutierer() As SqlTypes.SqlInt32
        Get
            Return m_iMutierer
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iMutierer = Value
        End Set
    End Property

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
