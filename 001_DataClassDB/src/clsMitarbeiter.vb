Imports System.Data.SqlTypes

''' <summary>
''' Record for one Mitarbeiter (the users of the program), read through the generic
''' pr_Mitarbeiter_SelectOne of clsDBInteractionBase.
''' </summary>
Public Class clsMitarbeiter
    Inherits clsDBInteractionBase

    ''' <summary>
    ''' Number of the Mitarbeiter. It starts as SQL NULL, and reading its Value before a number is
    ''' set throws SqlNullValueException.
    ''' </summary>
    Private m_iMitarbeiternr As SqlInt32
    ''' <summary>
    ''' Name, first name and Tgnummer are plain SqlString values without checks; NULL stays distinct
    ''' from an empty text.
    ''' </summary>
    Private m_sName As SqlString
    Private m_sVorname As SqlString
    Private m_sTgnummer As SqlString

    Public Property iMitarbeiternr() As SqlInt32
        Get
            Return m_iMitarbeiternr
        End Get
        Set(ByVal Value As SqlInt32)
            ' Only the number refuses NULL. The throw comes before the assignment, so a rejected
            ' set leaves the previous number.
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("iMitarbeiternr", "iMitarbeiternr can't be NULL")
            m_iMitarbeiternr = Value
        End Set
    End Property

    Public Property sName() As SqlString
        Get
            Return m_sName
        End Get
        Set(ByVal Value As SqlString)
            m_sName = Value
        End Set
    End Property

    Public Property sVorname() As SqlString
        Get
            Return m_sVorname
        End Get
        Set(ByVal Value As SqlString)
            m_sVorname = Value
        End Set
    End Property

    Public Property sTgnummer() As SqlString
        Get
            Return m_sTgnummer
        End Get
        Set(ByVal Value As SqlString)
            m_sTgnummer = Value
        End Set
    End Property

End Class
