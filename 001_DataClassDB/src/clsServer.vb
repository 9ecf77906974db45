' Holds one server entry as SqlTypes fields behind get/set properties on a clsDBInteractionBase
' subclass. It stores the entry's number, a parent number, description texts, a sequence, an
' active flag and audit values. Fields are Null until assigned, and only iServerNr's setter
' refuses Null. It has the same fields and rules as clsPlattform, with iServerNr in place of
' iPlattformNr.
Option Explicit On
Option Strict On

Public Class clsServer
    Inherits clsDBInteractionBase

#Region "Properties"

#Region "Prim_Keys"
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_daErstellt_am As SqlTypes.SqlDateTime
    Private m_daMutiert_am As SqlTypes.SqlDateTime
    Private m_iMutierer As SqlTypes.SqlInt32
    Private m_iSequenz As SqlTypes.SqlInt32
    Private m_iParentID As SqlTypes.SqlInt32
    Private m_iServerNr As SqlTypes.SqlInt32
    Private m_sBeschreibung As SqlTypes.SqlString
    Private m_sBezeichnung As SqlTypes.SqlString
    ''' <summary>
    ''' Throws ArgumentOutOfRangeException for Null before storing, so a failed set keeps the old
    ''' number. Before any set, the getter returns SqlInt32.Null.
    ''' </summary>
    Public Property iServerNr() As SqlTypes.SqlInt32
        Get
            Return m_iServerNr
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iServerNr", "iServerNr can't be NULL")
            m_iServerNr = Value
        End Set
    End Property


    ''' <summary>
    ''' iParentID takes Null or any number, even iServerNr itself; no existence or cycle check is
    ''' done.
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
    ''' iSequenz accepts any Int32 or Null.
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
    ''' bAktiv is a three-state SqlBoolean, and SqlBoolean.IsTrue is False for both False and Null.
    ''' </summary>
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
    ''' iMutierer is independent of the timestamps and is not filled in automatically.
    ''' </summary>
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
