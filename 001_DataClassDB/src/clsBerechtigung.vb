''' <summary>
''' Carries the column values of one record as System.Data.SqlTypes fields behind plain get/set
''' properties, so any value can also hold database NULL. Only the iBerechtigungNr setter checks its
''' input, refusing NULL; every other setter stores the given value unchanged. No member shown here
''' touches the database; the class only inherits clsDBInteractionBase.
''' </summary>
Public Class clsBerechtigung
    Inherits clsDBInteractionBase

    ' Structure member variable definitions.
    Private m_bAktiv As SqlTypes.SqlBoolean

    Private m_daErstellt_am As SqlTypes.SqlDateTime

    Private m_daMutiert_am As SqlTypes.SqlDateTime

    Private m_iMutierer As SqlTypes.SqlInt32

    Private m_iSequenz As SqlTypes.SqlInt32

    Private m_iParentID As SqlTypes.SqlInt32

    Private m_iBerechtigungNr As SqlTypes.SqlInt32

    Private m_sBeschreibung As SqlTypes.SqlString

    Private m_sBezeichnung As SqlTypes.SqlString

    ''' <summary>
    ''' Assigns nothing, so each field keeps its default SqlTypes value, whose IsNull is True;
    ''' reading iBerechtigungNr before any assignment therefore returns Null even though its setter
    ''' forbids Null.
    ''' </summary>
    Public Sub New()

    End Sub

#Region "Public Properties"
    Public Property iBerechtigungNr() As SqlTypes.SqlInt32
        Get
            Return Me.m_iBerechtigungNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)

            ' SqlInt32 is a structure, so NULL is detected through IsNull rather than Nothing; on
            ' NULL the exception is thrown before the assignment, so an earlier value such as 42
            ' stays in place.
            If (Value.IsNull) Then
                Throw New System.ArgumentOutOfRangeException("iBerechtigungNr", "iBerechtigungNr can't be NULL")
            End If

            Me.m_iBerechtigungNr = Value
        End Set
    End Property

    Public Property iParentID() As SqlTypes.SqlInt32
        Get
            Return Me.m_iParentID
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)

            ' Accepts NULL and stores it as is, unlike iBerechtigungNr above.
            Me.m_iParentID = Value
        End Set
    End Property

    Public Property sBezeichnung() As SqlTypes.SqlString
        Get
            Return Me.m_sBezeichnung
        End Get
        Set(ByVal Value As SqlTypes.SqlString)

            Me.m_sBezeichnung = Value
        End Set
    End Property

    Public Property sBeschreibung() As SqlTypes.SqlString
        Get
            Return Me.m_sBeschreibung
        End Get
        Set(ByVal Value As SqlTypes.SqlString)

            Me.m_sBeschreibung = Value
        End Set
    End Property

    Public Property iSequenz() As SqlTypes.SqlInt32
        Get
            Return Me.m_iSequenz
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)

            Me.m_iSequenz = Value
        End Set
    End Property

    Public Property bAktiv() As SqlTypes.SqlBoolean
        Get
            Return Me.m_bAktiv
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)

            ' SqlBoolean can be True, False or Null, so callers reading bAktiv should test IsTrue
            ' or IsNull, since taking its Value while it is Null throws.
            Me.m_bAktiv = Value
        End Set
    End Property

    Public Property daErstellt_am() As SqlTypes.SqlDateTime
        Get
            Return Me.m_daErstellt_am
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)

            Me.m_daErstellt_am = Value
        End Set
    End Property

    Public Property daMutiert_am() As SqlTypes.SqlDateTime
        Get
            Return Me.m_daMutiert_am
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)

            Me.m_daMutiert_am = Value
        End Set
    End Property

    Public Property iMutierer() As SqlTypes.SqlInt32
        Get
            Return Me.m_iMutierer
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)

            Me.m_iMutierer = Value
        End Set
    End Property

#End Region

End Class
