Imports _DataClass.DB
#Region "Imports"
Imports System.Data.SqlClient
#End Region

Namespace Global._DataClass
''' <summary>
''' Each setter writes through to the shared Globals, so the value last set on any instance is the
''' one every DB class uses from then on.
''' </summary>
Public Class DataClass
    Private m_connectionstring As String
    Private m_Mitarbeiternr As Integer
    Public Property ConnectionString() As String
        Get
            Return Me.m_connectionstring
        End Get
        Set(ByVal Value As String)

                ' The field is set before the update because Update_Connectionstring reads the
                ' property back.
                Me.m_connectionstring = Value
                Update_Connectionstring()
        End Set
    End Property
    Public Property Mitarbeiternr() As Integer
        Get
            Return Me.m_Mitarbeiternr
        End Get
        Set(ByVal Value As Integer)
                Me.m_Mitarbeiternr = Value
                Update_Mitarbeiter()
        End Set
    End Property
    ''' <summary>
    ''' Both targets change together: the SqlConnection calls below read Globals.sConnectionString,
    ''' while clsObjekt gets Globals.conn. Updating only one would send the lookups and the
    ''' procedure calls to different databases.
    ''' </summary>
    Public Sub Update_Connectionstring()
        Globals.sConnectionString = Me.ConnectionString
        Globals.conn.sConnectionString = Me.ConnectionString

    End Sub
    Public Sub Update_Mitarbeiter()
        Globals.Mitarbeiternr = Me.Mitarbeiternr
    End Sub

    ''' <summary>
    ''' Creates an object through its parameterless constructor. Type.GetType without an assembly
    ''' name searches only the calling assembly and mscorlib, so ClassName must include the
    ''' namespace, e.g. "_DataClass.DB.Personal".
    ''' </summary>
    Public Shared Function CreateNew(ByVal ClassName As String) As Object
        If ClassName Is Nothing Then
            Throw New ArgumentNullException(ClassName)
        End If

        Dim T As Type = Type.GetType(ClassName)

        If T Is Nothing Then
            Throw New Exception("Unknown Type " & ClassName)
        End If

        ' Dim Types(-1) makes a zero-length array, so GetConstructor finds the parameterless
        ' constructor and Invoke passes no arguments.
        Dim Types(-1) As Type
        Dim C As System.Reflection.ConstructorInfo = T.GetConstructor(Types)

        ' A class with only parameterized constructors fails here, not at Invoke.
        If C Is Nothing Then
            Throw New Exception("No default constructor for " & T.FullName)
        End If

        Return C.Invoke(Types)
    End Function
    ''' <summary>
    ''' Same lookup as the shared overload, but the result replaces the caller's variable through
    ''' ByRef Obj.
    ''' </summary>
    Public Sub CreateNew(ByVal ClassName As String, ByRef Obj As Object)
        If ClassName Is Nothing Then
            Throw New ArgumentNullException(ClassName)
        End If

        Dim T As Type = Type.GetType(ClassName)

        If T Is Nothing Then
            Throw New Exception("Unknown Type " & ClassName)
        End If

        Dim Types(-1) As Type
        Dim C As System.Reflection.ConstructorInfo = T.GetConstructor(Types)

        If C Is Nothing Then
            Throw New Exception("No default constructor for " & T.FullName)
        End If

        Obj = C.Invoke(Types)

    End Sub

#Region "Selection-Entries"
    ''' <summary>
    ''' Gibt für einen Text den ENUM des zugehörigen Selektiontyps zurück
    ''' </summary>
    ''' <param name="type"></param>
    ''' <returns></returns>
    public Function Get_Selectiontype(ByVal type As String) As Struktur_Selectiontype
        Select Case type
            Case "Berechtigung"
                ' Entspricht bei der Berechtigung folgende Systemtabellen
                ' Bezeichnung = Berechtigung
                ' Beschreibung = Selektion Berechtigung
                Return Struktur_Selectiontype.Berechtigung
            Case "Organisation"
                ' Entspricht bei der Organisation folgende Systemtabellen
                ' Bezeichnung = Organisation
                ' Beschreibung = Selektion Organisation
                Return Struktur_Selectiontype.Organisation
            ' Funktionstelle and Organisation both give the Organisation member;
            ' Get_SelectionTypeText maps that member back to "Funktionstelle".
            Case "Funktionstelle"
                ' Entspricht bei der Funktionstelle folgende Systemtabellen
                ' Bezeichnung = Funktionstelle
                ' Beschreibung = Selektion Funktionstelle
                Return Struktur_Selectiontype.Organisation
            Case "Personal"
                ' Entspricht bei der Organisation folgende Systemtabellen
                ' Bezeichnung = Personal
                ' Beschreibung = Selektion Personal
                Return Struktur_Selectiontype.Personal
            Case "Plattform"
                ' Entspricht bei der Organisation folgende Systemtabellen
                ' Bezeichnung = Plattform
                ' Beschreibung = Selektion Plattform
                Return Struktur_Selectiontype.Plattform
            Case "Server"
                ' Entspricht bei der Organisation folgende Systemtabellen
                ' Bezeichnung = Server
                ' Beschreibung = Selektion Server
                Return Struktur_Selectiontype.Server
            ' Both the spaced and the unspaced spelling are accepted; the reverse mapping returns
            ' only the unspaced one.
            Case "Verwaltung durch", "VerwaltungDurch"
                ' Entspricht bei der Verwaltung Durch folgende Systemtabellen
                ' Bezeichnung = VerwaltungDurch
                ' Beschreibung = Beziehung Verwaltung durch
                Return Struktur_Selectiontype.Verwaltungdurch
            Case "Verwaltung mit", "VerwaltungMit"
                ' Entspricht bei der Verwaltung mit folgende Systemtabellen
                ' Bezeichnung = VerwaltungMit
                ' Beschreibung = Beziehung Verwaltung mit
                Return Struktur_Selectiontype.Verwaltungmit
            Case Else

        End Select
    End Function

    ''' <summary>
    ''' Diese Funktion gibt für ein Enum den zugehörigen Text zurück
    ''' </summary>
    ''' <param name="Type"></param>
    ''' <returns>Retourniert den Text für das zugehörige Enum</returns>
    ''' <remarks></remarks>
    Public Function Get_SelectionTypeText(ByVal Type As DataClass.Struktur_Selectiontype) As String
        Select Case Type
            Case Struktur_Selectiontype.Berechtigung
                Return "Berechtigung"
            Case Struktur_Selectiontype.Organisation
                Return "Funktionstelle"
            Case Struktur_Selectiontype.Personal
                Return "Personal"
            Case Struktur_Selectiontype.Plattform
                Return "Plattform"
            Case Struktur_Selectiontype.Server
                Return "Server"
            Case Struktur_Selectiontype.Verwaltungdurch
                Return "VerwaltungDurch"
            Case Struktur_Selectiontype.Verwaltungmit
                Return "VerwaltungMit"
            Case Else
        End Select
    End Function
    ''' <summary>
    ''' The members take the values 0 to 6 in this order, so reordering them changes any numeric
    ''' value that is stored or compared.
    ''' </summary>
    Public Enum Struktur_Selectiontype
        Berechtigung
        Organisation
        Personal
        Plattform
        Server
        Verwaltungdurch
        Verwaltungmit
    End Enum

#End Region

#Region "Beziehungen"
    ''' <summary>
    ''' Takes the first active clsObjekt row whose Bezeichnung or Beschreibung equals Type and runs
    ''' that row's Stored_Proc_Beziehungen with Keyvalue. If no row matches, the function returns
    ''' Nothing.
    ''' </summary>
    Public Function Get_Beziehungen(ByVal Type As String, ByVal Keyvalue As Integer) As DataTable
        Dim objobjekt As New _DataClass.db.clsObjekt
        objobjekt.cpMainConnectionProvider = Globals.conn

        Dim dt As New DataTable

        dt = objobjekt.SelectAll
        For Each dr As DataRow In dt.Rows
            If dr("Aktiv") = True And (dr("Bezeichnung") = Type Or dr("Beschreibung") = Type) Then
                ' gefunden
                Dim objclsbez As New _DataClass.DB.clsBeziehungen
                ' The third argument is 0 here; the export variant passes 1.
                Get_Beziehungen = objclsbez.Get_Beziehungen(dr("Stored_Proc_Beziehungen"), Keyvalue, 0)
                Exit For
            End If
        Next


    End Function

    ''' <summary>
    ''' Same lookup as Get_Beziehungen. Only the third argument differs (1). The export reads ID,
    ''' Bezeichnung, Beschreibung, Sequenz, Typ and, if present, Zusatz from the result.
    ''' </summary>
    Private Function Get_Data_BezExcelExport(ByVal Type As String, ByVal Keyvalue As Integer) As DataTable
        Dim objobjekt As New _DataClass.db.clsObjekt
        objobjekt.cpMainConnectionProvider = Globals.conn

        Dim dt As New DataTable

        dt = objobjekt.SelectAll
        For Each dr As DataRow In dt.Rows
            If dr("Aktiv") = True And (dr("Bezeichnung") = Type Or dr("Beschreibung") = Type) Then
                ' gefunden
                Dim objclsbez As New _DataClass.DB.clsBeziehungen
                Get_Data_BezExcelExport = objclsbez.Get_Beziehungen(dr("Stored_Proc_Beziehungen"), Keyvalue, 1)
                Exit For
            End If
        Next


    End Function
    ''' <summary>
    ''' Builds one flat table for spreadsheet export, with one row per relation of object Keyvalue;
    ''' each row repeats that object's key, Bezeichnung and Beschreibung. Type serves both as a
    ''' selection text and as a class name under _DataClass.db, so it must fit both.
    ''' </summary>
    Public Function Get_Data_for_ExcelExport(ByVal Type As String, ByVal Keyvalue As Integer) As DataTable
        Dim dtquelle As New DataTable
        Dim dtziel As New DataTable
        ' Columns are added in output order: Key and the two M_ columns first, then the
        ' type-specific columns, then the relation columns.
        dtziel.Columns.Add("Key", System.Type.GetType("System.Int32"))
        dtziel.Columns.Add("M_Bezeichnung", System.Type.GetType("System.String"))
        dtziel.Columns.Add("M_Beschreibung", System.Type.GetType("System.String"))
        ' Bestimmte Spaten Hinzufügen um beide Keyvalues auszugeben
        ' Organisation - Funktionstelle : Funktionsstellennummer
        ' Personal : Personalnummer
        Select Case Get_Selectiontype(Type)
            Case Struktur_Selectiontype.Organisation
                ' Hier muss die Funktionsstellennummer ausgegeben werden
                dtziel.Columns.Add("Funktionsnummer", System.Type.GetType("System.Int32"))
            Case Struktur_Selectiontype.Berechtigung
                ' Keine weiteren Informationen erforderlich
            Case Struktur_Selectiontype.Plattform
                ' keine weiteren Informationen notwendig
            Case Struktur_Selectiontype.Personal
                ' Hier muss die Personalnummer ausgegeben werden
                dtziel.Columns.Add("UserID", System.Type.GetType("System.String"))
                dtziel.Columns.Add("Name", System.Type.GetType("System.String"))
            Case Struktur_Selectiontype.Server
                ' keine weiteren Informationen notwendig
            Case Struktur_Selectiontype.Verwaltungdurch
                ' keine weiteren Informationen notwendig
            Case Struktur_Selectiontype.Verwaltungmit
                ' keine weiteren Informationen notwendig
        End Select


        ' These are added after the type-specific columns so that those sit between the object
        ' data and the relation data.
        dtziel.Columns.Add("ID", System.Type.GetType("System.Int32"))
        dtziel.Columns.Add("Sequenz", System.Type.GetType("System.Int32"))
        dtziel.Columns.Add("Bezeichnung", System.Type.GetType("System.String"))
        dtziel.Columns.Add("Beschreibung", System.Type.GetType("System.String"))
        dtziel.Columns.Add("Typ", System.Type.GetType("System.String"))
        dtziel.Columns.Add("Zusatz", System.Type.GetType("System.String"))

        ' Aufbau des Quellobjekts
        Dim quellobjekt
        CreateNew("_DataClass.DB." & Type, quellobjekt)

        ' Late-bound: get_data, Get_Keyvalue, sbezeichnung, sbeschreibung, sFunktionsstelle,
        ' stgnummer and sname are resolved at run time on the class that Type names. A class
        ' without them raises MissingMemberException.
        quellobjekt.get_data(Keyvalue)
        dtquelle = Get_Data_BezExcelExport(Type, Keyvalue)
        ' Durchlaufen der Bezierungstabelle
        For Each item In dtquelle.Rows
            ' erstellen der Datenbestandteile des Objektes
            Dim drziel As DataRow
            drziel = dtziel.NewRow
            drziel("ID") = item("ID")
            drziel("Bezeichnung") = item("Bezeichnung")
            drziel("Beschreibung") = item("Beschreibung")
            drziel("Sequenz") = item("Sequenz")
            drziel("Typ") = item("Typ")
            drziel("Key") = quellobjekt.Get_Keyvalue
            drziel("M_Bezeichnung") = quellobjekt.sbezeichnung.ToString
            drziel("M_Beschreibung") = quellobjekt.sbeschreibung.ToString
            ' Not every relation procedure returns a Zusatz column. Reading a missing column
            ' throws, and the empty Catch leaves the cell DBNull.
            Try
                drziel("Zusatz") = item("Zusatz")
            Catch ex As Exception

            End Try
            ' Aufbau der einzelnen Selektontypen
            Select Case Get_Selectiontype(Type)
                ' This must mirror the Select above that added the columns, because writing to a
                ' column that was not added throws. The Funktionsnummer string is converted to
                ' Int32 when it is stored.
                Case Struktur_Selectiontype.Organisation
                    ' Hier muss die Funktionsstellennummer ausgegeben werden
                    drziel("Funktionsnummer") = quellobjekt.sFunktionsstelle.ToString
                Case Struktur_Selectiontype.Berechtigung
                    ' Keine weiteren Informationen erforderlich
                Case Struktur_Selectiontype.Plattform
                    ' keine weiteren Informationen notwendig
                Case Struktur_Selectiontype.Personal
                    ' Hier muss die Personalnummer ausgegeben werden
                    drziel("UserID") = quellobjekt.stgnummer.ToString
                    drziel("Name") = quellobjekt.sname.ToString
                Case Struktur_Selectiontype.Server
                    ' keine weiteren Informationen notwendig
                Case Struktur_Selectiontype.Verwaltungdurch
                    ' keine weiteren Informationen notwendig
                Case Struktur_Selectiontype.Verwaltungmit
                    ' keine weiteren Informationen notwendig
            End Select
            dtziel.Rows.Add(drziel)
        Next
        Dim enumtyp As Struktur_Selectiontype = Get_Selectiontype(Type)

        ' The rename runs after the rows are filled so the loop can still write to M_Bezeichnung;
        ' renaming a column keeps its data.
        Select Case enumtyp
            Case Struktur_Selectiontype.Organisation
                dtziel.Columns("M_Bezeichnung").ColumnName = "Funktionsstelle"
            Case Else
        End Select

        Return dtziel
    End Function
#End Region

#Region "Allgemeine Funktionen"
    ''' <summary>
    ''' Diese Funktion dient um alle gewünschten Daten aus eine Stammdaten-Tabelle zu entnehmen
    ''' </summary>
    ''' <param name="Tabelle">Bezeichnung</param>
    ''' <param name="orderby">Bezeichnung der Tabelle nach der Sortiert werden soll</param>
    ''' <returns>Datatable</returns>
    ''' <remarks></remarks>
    Public Function Get_Stammdaten(ByVal Tabelle As String, ByVal orderby As String) As DataTable

        ' Passes Tabelle, orderby and the current Mitarbeiternr to sp_get_stammdaten and returns
        ' its first result table. On any error the message is shown and the function returns
        ' Nothing.
        Dim sqlcomm As New SqlCommand
        Dim sqlconn As New SqlConnection
        ' The empty command text is only a placeholder; SelectCommand is replaced with sqlcomm
        ' before Fill.
        Dim sqldtadap As New SqlDataAdapter("", sqlconn)
        Dim ds As New DataSet
        sqlcomm.CommandText = "sp_get_stammdaten"
        sqlcomm.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
        sqlcomm.Parameters.Add("@Tabelle", SqlDbType.VarChar, 255)
        sqlcomm.Parameters.Add("@Orderby", SqlDbType.VarChar, 255)

        ' Values are set by index, so they must stay in the same order as the Add calls above.
        sqlcomm.Parameters(0).Value = Mitarbeiternr
        sqlcomm.Parameters(1).Value = Tabelle
        sqlcomm.Parameters(2).Value = orderby

        sqlcomm.CommandType = CommandType.StoredProcedure
        sqlcomm.Connection = sqlconn
        Try
            ' Read from Globals at call time, so the string last set on any DataClass instance is
            ' the one used.
            sqlconn.ConnectionString = Globals.sConnectionString
            sqlconn.Open()
            sqldtadap.SelectCommand = sqlcomm
            sqldtadap.Fill(ds)
            Get_Stammdaten = ds.Tables(0)

        Catch ex As Exception
            ' The error is swallowed after the message box; callers only see a Nothing result.
            MsgBox(ex.Message)
        Finally
            sqlconn.Close()
            sqldtadap.Dispose()
            ds.Dispose()
            sqlcomm.Dispose()
        End Try


    End Function

    ''' <summary>
    ''' Diese Funktion dient um alle gewünschten Daten aktiven FUNKTIONSSTELLEN zu entnehmen
    ''' </summary>
    ''' <returns>Datatable</returns>
    ''' <remarks></remarks>
    Public Function Get_Aktive_Funktionsstellen() As DataTable
        Dim objclsfkst As New _DataClass.db.Funktionstelle
        Get_Aktive_Funktionsstellen = objclsfkst.Get_aktive_Funktionsstellen
    End Function

    ''' <summary>
    ''' Diese Funktion dient um alle gewünschten Daten aktivem PERSONAL zu entnehmen
    ''' </summary>
    ''' <returns>Datatable</returns>
    ''' <remarks></remarks>
    Public Function Get_Aktives_Personal() As DataTable
        Dim objclspers As New _DataClass.db.Personal
        Get_Aktives_Personal = objclspers.Get_aktives_Personal
    End Function


#End Region

#Region "Temporärer Berechtiger"

    ''' <summary>
    ''' Diese Funktion schreibt die Daten des Temporären Berechtigers in die Datenbank
    ''' </summary>
    ''' <param name="beschreibung"></param>
    ''' <param name="unterlagen"></param>
    ''' <param name="bearbeiter"></param>
    ''' <param name="kontakt"></param>
    ''' <param name="termin"></param>
    ''' <returns></returns>
    ''' <remarks>Keine Rüchgabe</remarks>
    Public Function Update_Temporaer_Berechtigung(ByVal beschreibung As String, ByVal unterlagen As String, _
                                                  ByVal bearbeiter As String, ByVal kontakt As String, _
                                                  ByVal termin As String, ByVal keyvalue As Integer)
        ' Saves a temporary permission for object keyvalue and records Me.Mitarbeiternr. Fill
        ' serves only to run the procedure; no value is returned, and any result set is discarded
        ' with ds.
        Dim sqlcomm As New SqlCommand
        Dim sqlconn As New SqlConnection
        Dim sqldtadap As New SqlDataAdapter("", sqlconn)
        Dim ds As New DataSet
        sqlcomm.CommandText = "sp_set_Temporaerberechtigung"
        sqlcomm.Parameters.Add("@Beschreibung", SqlDbType.VarChar, 1024)
        sqlcomm.Parameters.Add("@Unterlagen", SqlDbType.VarChar, 1024)
        sqlcomm.Parameters.Add("@Bearbeiter", SqlDbType.VarChar, 1024)
        ' Stored-procedure parameters bind by name, so @Kontkat must match the name the procedure
        ' declares.
        sqlcomm.Parameters.Add("@Kontkat", SqlDbType.VarChar, 1024)
        sqlcomm.Parameters.Add("@Termin", SqlDbType.DateTime)
        sqlcomm.Parameters.Add("@KeyValue", SqlDbType.Int, 4)
        sqlcomm.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
        sqlcomm.Parameters(0).Value = beschreibung
        sqlcomm.Parameters(1).Value = unterlagen
        sqlcomm.Parameters(2).Value = bearbeiter
        sqlcomm.Parameters(3).Value = kontakt
        ' termin is a String bound to a DateTime parameter. It is converted when the command
        ' executes, so a date that cannot be converted surfaces as the message box and nothing is
        ' saved.
        sqlcomm.Parameters(4).Value = termin
        sqlcomm.Parameters(5).Value = keyvalue
        sqlcomm.Parameters(6).Value = Me.Mitarbeiternr
        sqlcomm.CommandType = CommandType.StoredProcedure
        sqlcomm.Connection = sqlconn
        Try
            sqlconn.ConnectionString = Globals.sConnectionString
            sqlconn.Open()
            sqldtadap.SelectCommand = sqlcomm
            sqldtadap.Fill(ds)

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            sqlconn.Close()
            sqldtadap.Dispose()
            ds.Dispose()
            sqlcomm.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Diese Funktion ruft die Daten des Temporären Berechtigers ab 
    ''' </summary>
    ''' <param name="Keyvalue"></param>
    ''' <returns>Dataset mit einzelnem Datensatz</returns>
    ''' <remarks></remarks>
    Public Function Get_Temporaer_Berechtigung(ByVal Keyvalue As Integer) As DataTable
        ' Returns the first result table of sp_get_Temporaerberechtigung for Keyvalue, or Nothing
        ' after showing the message box on error.
        Dim sqlcomm As New SqlCommand
        Dim sqlconn As New SqlConnection
        Dim sqldtadap As New SqlDataAdapter("", sqlconn)
        Dim ds As New DataSet
        sqlcomm.CommandText = "sp_get_Temporaerberechtigung"
        sqlcomm.Parameters.Add("@Keyvalue", SqlDbType.Int, 4)
        sqlcomm.Parameters(0).Value = Keyvalue
        sqlcomm.CommandType = CommandType.StoredProcedure
        sqlcomm.Connection = sqlconn
        Try
            sqlconn.ConnectionString = Globals.sConnectionString
            sqlconn.Open()
            sqldtadap.SelectCommand = sqlcomm
            sqldtadap.Fill(ds)
            Get_Temporaer_Berechtigung = ds.Tables(0)

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            sqlconn.Close()
            sqldtadap.Dispose()
            ds.Dispose()
            sqlcomm.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Funktion zur abfrage aller/alle BerDatenbanken
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_Temp_Berechtgungen() As DataTable
        ' No parameters are sent, so which rows come back and in what order is left to the
        ' procedure.
        Dim sqlcomm As New SqlCommand
        Dim sqlconn As New SqlConnection
        Dim sqldtadap As New SqlDataAdapter("", sqlconn)
        Dim ds As New DataSet
        sqlcomm.CommandText = "sp_get_Tempberechtigung"
        sqlcomm.CommandType = CommandType.StoredProcedure
        sqlcomm.Connection = sqlconn
        Try
            sqlconn.ConnectionString = Globals.sConnectionString
            sqlconn.Open()
            sqldtadap.SelectCommand = sqlcomm
            sqldtadap.Fill(ds)
            Get_Temp_Berechtgungen = ds.Tables(0)

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            sqlconn.Close()
            sqldtadap.Dispose()
            ds.Dispose()
            sqlcomm.Dispose()
        End Try
    End Function

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Löschen eines TempBer.
    ''' </summary>
    ''' <param name="keyvalue"></param>
    ''' <param name="mitarbeiternr"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Delete_temp_Berechtigung(ByVal keyvalue As Integer, ByVal mitarbeiternr As Integer)


        ' Uses the mitarbeiternr argument, not the Mitarbeiternr property, so the caller chooses
        ' the staff number sent to the procedure.
        Dim sqlcomm As New SqlCommand
        Dim sqlconn As New SqlConnection
        Dim sqldtadap As New SqlDataAdapter("", sqlconn)
        Dim ds As New DataSet
        sqlcomm.CommandText = "sp_delete_Tempberechtigung"
        sqlcomm.Parameters.Add("@KeyValue", SqlDbType.Int, 4)
        sqlcomm.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
        sqlcomm.Parameters(0).Value = keyvalue
        sqlcomm.Parameters(1).Value = mitarbeiternr
        sqlcomm.CommandType = CommandType.StoredProcedure
        sqlcomm.Connection = sqlconn
        Try
            sqlconn.ConnectionString = Globals.sConnectionString
            sqlconn.Open()
            sqldtadap.SelectCommand = sqlcomm
            ' Runs the delete. Errors are shown and swallowed, so the caller cannot tell whether a
            ' row was removed.
            sqldtadap.Fill(ds)

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            sqlconn.Close()
            sqldtadap.Dispose()
            ds.Dispose()
            sqlcomm.Dispose()
        End Try

    End Function
#End Region

End Class
End Namespace
