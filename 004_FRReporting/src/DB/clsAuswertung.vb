Imports System.Data.SqlTypes

Namespace DB
    ''' <summary>
    ''' Definition of one report (table Auswertung): its SQL text, view or procedure, the SQL type
    ''' (SQL, VIEW, SP) and whether it offers report and table output.
    ''' </summary>
    Public Class clsAuswertung
        Inherits _DataClass.DB.clsDBInteractionBase

        Public Property iAuswertungNr As SqlInt32
        Public Property sSQL As SqlString
        Public Property sSQLType As SqlString
        Public Property bReport As SqlBoolean
        Public Property bExcel_Report As SqlBoolean
    End Class

    ''' <summary>
    ''' One named parameter set of a Mitarbeiter for a report (table Mitarbeiter_Auswertungsparameter).
    ''' </summary>
    Public Class clsMitarbeiter_Auswertungsparameter
        Inherits _DataClass.DB.clsDBInteractionBase

        Public Property iMitarbeiter_AuswertungsparameterNr As SqlInt32
        Public Property iAuswertungnr As SqlInt32
        Public Property iMitarbeiternr As SqlInt32
        Public Property sBeschreibung As SqlString
        Public Property sParameterdaten As SqlString
        Public Property sTitelzeile1 As SqlString
        Public Property sTitelzeile2 As SqlString
        Public Property sSQLWhere As SqlString
        Public Property bParamPrint As SqlBoolean

        ''' <summary>
        ''' Every insert is a new set; the routine draws its key.
        ''' </summary>
        Public Overrides Function Insert() As Boolean
            iMitarbeiter_AuswertungsparameterNr = SqlInt32.Null
            Return MyBase.Insert()
        End Function
    End Class

    ''' <summary>
    ''' One registered control of a form (table SecurityObject), as MySecurity reads it.
    ''' </summary>
    Public Class clsSecurityObject
        Inherits _DataClass.DB.clsDBInteractionBase

        Public Property iSecurityObjectNr As SqlInt32
        Public Property sSecurityForm As SqlString
        Public Property sSecurityObjectType As SqlString
        Public Property sSecurityObject As SqlString
        Public Property sSecurityObjectItem As SqlString
        Public Property sSecurityObjectDescriotion As SqlString
        Public Property iLevel As SqlInt32
        Public Property bAktiv As SqlBoolean
        Public Property daErstellt_am As SqlDateTime
        Public Property daMutiert_am As SqlDateTime
        Public Property iMutierer As SqlInt32
        Public Property iMandantnr As SqlInt32
    End Class
End Namespace
