' Represents one link from a Plattform number to a Berechtigung number as SqlTypes fields on a
' clsDBInteractionBase subclass. It has its own link number plus a relation type, a sequence, a
' description and audit values. Fields begin as Null, each setter stores its argument unchanged,
' and iPlattform_BerechtigungNr alone throws on Null. It mirrors clsPersonal_Berechtigung field
' for field, with iPlattformNr in place of iPersonalNr.
Option Explicit On
Option Strict On

Public Class clsPlattform_Berechtigung
    Inherits clsDBInteractionBase

#Region "Properties"

#Region "Prim_Keys"
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_daErstellt_am As SqlTypes.SqlDateTime
    Private m_daMutiert_am As SqlTypes.SqlDateTime
    Private m_iBeziehungstypnr As SqlTypes.SqlInt32
    Private m_iMutierer As SqlTypes.SqlInt32
    Private m_iPlattformNr As SqlTypes.SqlInt32
    Private m_iPlattform_BerechtigungNr As SqlTypes.SqlInt32
    Private m_iBerechtigungNr As SqlTypes.SqlInt32
    Private m_iSequenz As SqlTypes.SqlInt32
    Private m_sBeschreibung As SqlTypes.SqlString


    ''' <summary>
    ''' Null is refused with ArgumentOutOfRangeException; any non-Null Int32, zero or negative, is
    ''' accepted.
    ''' </summary>
    Public Property iPlattform_BerechtigungNr() As SqlTypes.SqlInt32
        Get
            Return m_iPlattform_BerechtigungNr
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iPlattform_BerechtigungNr", "iPlattform_BerechtigungNr can't be NULL")
            m_iPlattform_BerechtigungNr = Value
        End Set
    End Property

    ''' <summary>
    ''' iPlattformNr and iBerechtigungNr take Null or any number unchecked. To read one as an
    ''' Integer, test IsNull first, since .Value on Null throws SqlNullValueException.
    ''' </summary>
    Public Property iPlattformNr() As SqlTypes.SqlInt32
        Get
            Return m_iPlattformNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iPlattformNr = Value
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

    ''' <summary>
    ''' iSequenz has no range or duplicate check among links of the same Plattform number.
    ''' </summary>
    Public Property iSequenz() As SqlTypes.SqlInt32
        Get
            Return m_iSequenz
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iSequenz = Value
        End Set
    End Property


    ''' <summary>
    ''' bAktiv is SqlBoolean and may be True, False or Null.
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
    ''' The SqlDateTime setters accept Null. A DateTime outside SqlDateTime's range fails when
    ''' converted, before it reaches the setter.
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
    ''' iBeziehungstypnr is stored without validation, Null included.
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
