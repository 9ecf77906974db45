''' <summary>
''' Carries one record's values as System.Data.SqlTypes fields behind get/set properties, so each
''' can also hold database NULL. It repeats the property set of clsBerechtigung except sBezeichnung
''' and iParentID, and adds iPlattformNr, iBeziehungstypnr and its own iBerechtigung_PlattformNr.
''' Only the iBerechtigung_PlattformNr setter refuses NULL; here iBerechtigungNr accepts NULL,
''' unlike in clsBerechtigung.
''' </summary>
Public Class clsBerechtigung_Plattform
    Inherits clsDBInteractionBase

    ' Structure member variable definitions.
    Private m_bAktiv As SqlTypes.SqlBoolean

    Private m_daErstellt_am As SqlTypes.SqlDateTime

    Private m_daMutiert_am As SqlTypes.SqlDateTime

    Private m_iBeziehungstypnr As SqlTypes.SqlInt32

    Private m_iMutierer As SqlTypes.SqlInt32

    Private m_iBerechtigungNr As SqlTypes.SqlInt32

    Private m_iBerechtigung_PlattformNr As SqlTypes.SqlInt32

    Private m_iPlattformNr As SqlTypes.SqlInt32

    Private m_iSequenz As SqlTypes.SqlInt32

    Private m_sBeschreibung As SqlTypes.SqlString

    ''' <summary>
    ''' Leaves every field at its default SqlTypes value, which reports IsNull as True, so
    ''' iBerechtigung_PlattformNr reads as Null until set even though its setter rejects Null.
    ''' </summary>
    Public Sub New()

    End Sub

#Region "Public Properties"
    Public Property iBerechtigung_PlattformNr() As SqlTypes.SqlInt32
        Get
            Return Me.m_iBerechtigung_PlattformNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)

            ' On NULL the ArgumentOutOfRangeException is raised before the field changes, so a
            ' previously stored number is kept; any non-null SqlInt32, including zero or negative
            ' values, passes.
            If (Value.IsNull) Then
                Throw New System.ArgumentOutOfRangeException("iBerechtigung_PlattformNr", "iBerechtigung_PlattformNr can't be NULL")
            End If

            Me.m_iBerechtigung_PlattformNr = Value
        End Set
    End Property

    Public Property iBerechtigungNr() As SqlTypes.SqlInt32
        Get
            Return Me.m_iBerechtigungNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)

            ' Stores NULL without complaint here, whereas the same property in clsBerechtigung
            ' throws on NULL, so code copying values from this class into clsBerechtigung needs to
            ' check IsNull first.
            Me.m_iBerechtigungNr = Value
        End Set
    End Property

    Public Property iPlattformNr() As SqlTypes.SqlInt32
        Get
            Return Me.m_iPlattformNr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)

            Me.m_iPlattformNr = Value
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

    Public Property iBeziehungstypnr() As SqlTypes.SqlInt32
        Get
            Return Me.m_iBeziehungstypnr
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)

            ' Like every setter here except iBerechtigung_PlattformNr, any value including Null is
            ' stored unchanged with no range check.
            Me.m_iBeziehungstypnr = Value
        End Set
    End Property

#End Region

End Class
