' Holds one Objekt entry as SqlTypes fields exposed by get/set properties on
' DB.clsDBInteractionBase, with the base class named through the DB namespace. Besides the number,
' texts, active flag and audit values, it stores two more strings, sDBOBject and
' sStored_Proc_Beziehungen, exactly as given. All fields start as Null, only iObjektnr rejects
' Null, and no property validates or uses another.
Option Explicit On
Option Strict On

Public Class clsObjekt
    Inherits DB.clsDBInteractionBase
#Region "Properties"

#Region "Prim_Keys"
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_daMutiert_am As SqlTypes.SqlDateTime
    Private m_daErstellt_am As SqlTypes.SqlDateTime
    Private m_iMutierer As SqlTypes.SqlInt32
    Private m_iObjektnr As SqlTypes.SqlInt32
    Private m_sDBOBject As SqlTypes.SqlString
    Private m_sStored_Proc_Beziehungen As SqlTypes.SqlString
    Private m_sBeschreibung As SqlTypes.SqlString
    Private m_sBezeichnung As SqlTypes.SqlString


    ''' <summary>
    ''' ArgumentOutOfRangeException is thrown for Null, leaving the stored number as it was; any
    ''' non-Null Int32 is kept.
    ''' </summary>
    Public Property iObjektnr() As SqlTypes.SqlInt32
        Get
            Return m_iObjektnr
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iObjektnr", "iObjektnr can't be NULL")
            m_iObjektnr = Value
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
    ''' bAktiv can be True, False or Null.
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
    ''' daErstellt_am and daMutiert_am are set independently, and no ordering between them is
    ''' checked.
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
    ''' sDBOBject is stored unchanged, Null included, with no check of its content.
    ''' </summary>
    Public Property sDBOBject() As SqlTypes.SqlString
        Get
            Return m_sDBOBject
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            m_sDBOBject = Value
        End Set
    End Property


    ''' <summary>
    ''' sStored_Proc_Beziehungen is kept as an unchecked SqlString, and nothing in this class reads
    ''' or runs it.
    ''' </summary>
    Public Property sStored_Proc_Beziehungen() As SqlTypes.SqlString
        Get
            Return m_sStored_Proc_Beziehungen
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            m_sStored_Proc_Beziehungen = Value
        End Set
    End Property


#End Region
#End Region
End Class
