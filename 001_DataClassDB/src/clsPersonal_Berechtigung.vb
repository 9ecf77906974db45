' Represents one link between a Personal number and a Berechtigung number, held as SqlTypes fields
' on a clsDBInteractionBase subclass. Besides its own link number and both referenced numbers, it
' carries a relation type number, a sequence, a description and audit values. Fields start as
' Null, setters copy the value in, and only iPersonal_BerechtigungNr throws on Null. No check ties
' iPersonalNr or iBerechtigungNr to existing entries, so either may be Null, zero or repeated.
Option Explicit On
Option Strict On

Public Class clsPersonal_Berechtigung
    Inherits clsDBInteractionBase

#Region "Properties"

#Region "Prim_Keys"
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_daErstellt_am As SqlTypes.SqlDateTime
    Private m_daMutiert_am As SqlTypes.SqlDateTime
    Private m_iBeziehungstypnr As SqlTypes.SqlInt32
    Private m_iMutierer As SqlTypes.SqlInt32
    Private m_iPersonalNr As SqlTypes.SqlInt32
    Private m_iPersonal_BerechtigungNr As SqlTypes.SqlInt32
    Private m_iBerechtigungNr As SqlTypes.SqlInt32
    Private m_iSequenz As SqlTypes.SqlInt32
    Private m_sBeschreibung As SqlTypes.SqlString


    ''' <summary>
    ''' Null is rejected with ArgumentOutOfRangeException before the field changes, so a failed set
    ''' leaves the previous value in place.
    ''' </summary>
    Public Property iPersonal_BerechtigungNr() As SqlTypes.SqlInt32
        Get
            Return m_iPersonal_BerechtigungNr
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iPersonal_BerechtigungNr", "iPersonal_BerechtigungNr can't be NULL")
            m_iPersonal_BerechtigungNr = Value
        End Set
    End Property

    ''' <summary>
    ''' Both reference numbers accept SqlInt32.Null, so a half-filled link can exist. Reading .Value
    ''' of a Null SqlInt32 throws SqlNullValueException, so test IsNull first.
    ''' </summary>
    Public Property iPersonalNr() As SqlTypes.SqlInt32
        Get
            Return m_iPersonalNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iPersonalNr = Value
        End Set
    End Property
    Public Property iBerechtigungNr() As SqlTypes.SqlInt32
        Get
            Return m_iBerechtigungNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iBerechtigungNr = Value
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


    ''' <summary>
    ''' daErstellt_am and daMutiert_am take SqlDateTime, whose range is narrower than DateTime's. An
    ''' out-of-range DateTime fails when the SqlDateTime is built, before this setter runs.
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
    ''' iBeziehungstypnr is stored as given, without validation against any list of relation types.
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
