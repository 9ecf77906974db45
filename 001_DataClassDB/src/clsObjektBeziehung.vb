' Holds the values for one relation between two object numbers as nullable SqlTypes fields, read
' and written through get/set properties on a class derived from clsDBInteractionBase. Each field
' is a SqlTypes structure, so it starts as Null until a setter assigns it, and a getter returns a
' copy of the value. Only iObjekt_BeziehungNr refuses Null. Every other property stores whatever
' it is given, Null included, with no range or cross-field check.
Option Explicit On
Option Strict On

Public Class clsObjektBeziehung
    Inherits clsDBInteractionBase

#Region "Properties"

#Region "Prim_Keys"
    ''' <summary>
    ''' bAktiv and bKey_Umdrehen are SqlBoolean, so each can be True, False or Null. Code reading
    ''' them must test IsNull or IsTrue rather than assume two states.
    ''' </summary>
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_bKey_Umdrehen As SqlTypes.SqlBoolean
    Private m_daMutiert_am As SqlTypes.SqlDateTime
    Private m_daErstellt_am As SqlTypes.SqlDateTime
    Private m_iMutierer As SqlTypes.SqlInt32
    Private m_iObjekt_BeziehungNr As SqlTypes.SqlInt32
    Private m_iObjekt2 As SqlTypes.SqlInt32
    Private m_iObjekt1 As SqlTypes.SqlInt32
    Private m_sObjektname As SqlTypes.SqlString


#End Region

#Region "Non_Prim_Keys"
    ''' <summary>
    ''' The setter throws ArgumentOutOfRangeException naming this property when given SqlInt32.Null,
    ''' so a relation number cannot be cleared back to Null once set. Before any set, the getter
    ''' still returns Null.
    ''' </summary>
    Public Property iObjekt_BeziehungNr() As SqlTypes.SqlInt32
        Get
            Return m_iObjekt_BeziehungNr
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iObjekt_BeziehungNr", "iObjekt_BeziehungNr can't be NULL")
            m_iObjekt_BeziehungNr = Value
        End Set
    End Property
    Public Property iObjekt1() As SqlTypes.SqlInt32
        Get
            Return m_iObjekt1
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iObjekt1 = Value
        End Set
    End Property
    Public Property iObjekt2() As SqlTypes.SqlInt32
        Get
            Return m_iObjekt2
        End Get

        Set(ByVal Value As SqlTypes.SqlInt32)
            m_iObjekt2 = Value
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


    Public Property sObjektname() As SqlTypes.SqlString
        Get
            Return m_sObjektname
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            m_sObjektname = Value
        End Set
    End Property


    Public Property bKey_Umdrehen() As SqlTypes.SqlBoolean
        Get
            Return m_bKey_Umdrehen
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            m_bKey_Umdrehen = Value
        End Set
    End Property

#End Region
#End Region
End Class
