' Holds one Plattform entry as SqlTypes fields exposed by get/set properties on a
' clsDBInteractionBase subclass. It stores the entry's number, a parent number, text fields, a
' sequence, an active flag and audit values. Every field is Null until set, only iPlattformNr's
' setter rejects Null, and nothing relates the fields to each other. iParentID can point at
' another number, but no existence or cycle check happens here.
Option Explicit On
Option Strict On

Public Class clsPlattform
    Inherits clsDBInteractionBase

#Region "Properties"

#Region "Prim_Keys"
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_daErstellt_am As SqlTypes.SqlDateTime
    Private m_daMutiert_am As SqlTypes.SqlDateTime
    Private m_iMutierer As SqlTypes.SqlInt32
    Private m_iSequenz As SqlTypes.SqlInt32
    Private m_iParentID As SqlTypes.SqlInt32
    Private m_iPlattformNr As SqlTypes.SqlInt32
    Private m_sBeschreibung As SqlTypes.SqlString
    Private m_sBezeichnung As SqlTypes.SqlString


    ''' <summary>
    ''' On Null the setter throws ArgumentOutOfRangeException before assignment, so the previous
    ''' number stays. Reading the property before any set returns SqlInt32.Null.
    ''' </summary>
    Public Property iPlattformNr() As SqlTypes.SqlInt32
        Get
            Return m_iPlattformNr
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iPlattformNr", "iPlattformNr can't be NULL")
            m_iPlattformNr = Value
        End Set
    End Property


    ''' <summary>
    ''' iParentID accepts Null and any number, including iPlattformNr itself.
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
    ''' sBezeichnung and sBeschreibung store the SqlString as given, with no trimming or length
    ''' limit applied.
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

    ''' <summary>
    ''' iSequenz takes any Int32 or Null, without range or uniqueness checks.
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
