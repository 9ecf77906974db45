Option Strict Off
Imports System.Data.SqlClient

Public Class Berechtigung
    Inherits DB.clsBerechtigung
    ' Enthält die ausgelesenen oder zu speichernden Daten

    Public daten As DataTable = New DataTable
    ''' <summary>
    ''' Set True by Add_New and Create_Copy after their Insert, and back to False by Save_Data,
    ''' Delete_Data and Delete, so it tells whether the last write from this object created the
    ''' record. Delete_Data leaves it unchanged when it exits early for an inactive record.
    ''' </summary>
    Public Neuer_Datensatz As Boolean = False
   
#Region "Klassenvariabeln und Properties"
    
    ' Klassenvariablen
    Public Mitarbeiterdaten As New DataTable
    '----------------------------------------------------
    ' Füllt ein Variable aus
    '----------------------------------------------------


    '----------------------------------------------------
    Public Property MutiererText() As String
        Get
            Return mMutierer
        End Get

        Set(ByVal value As String)
            mMutierer = value
        End Set
    End Property
    ''' <summary>
    ''' Filled only by Get_Data through Get_Mutierer; Save_Data changes iMutierer but not this text,
    ''' so after a save it still names the earlier editor until the record is read again.
    ''' </summary>
    Private mMutierer As String
#End Region


    ''' <summary>
    ''' Declared without Overrides while the base also has a Dispose, so it shadows that one; a call
    ''' through a base-typed reference runs only the base Dispose.
    ''' </summary>
    Public Sub Dispose()
        MyBase.Dispose()   ' Aufruf der Basisfunktion zuerst --> Rückwärts zur Basisklasse

        Try
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Turns an employee number into display text. A found employee gives "Name Vorname, Tgnummer",
    ''' so sName "N", sVorname "V" and sTgnummer "7" yield "N V, 7". An unknown number comes back in
    ''' braces, so nr 42 with no row yields "{42}". It hands the shared conn to the employee record
    ''' but does not call OpenConnection itself.
    ''' </summary>
    Public Function Get_Mutierer(ByVal nr As Integer) As String

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Get_Mutierer
        ' -----------------------------------
        ' Liest den Datensatz aus
        '
        ' Eingabeparameter:

        ' Ausgabeparameter: 
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        Dim dbMitarbeiter As New DB.clsMitarbeiter
        Dim datenMitarbeiter As New DataTable

        dbMitarbeiter.cpMainConnectionProvider = conn
        With dbMitarbeiter
            .iMitarbeiternr = nr
            ' The Else branch reads the values from dbMitarbeiter's properties after SelectOne,
            ' not from the returned table; only the row count is taken from the table.
            datenMitarbeiter = .SelectOne
        End With

        '' Prüfen
        If datenMitarbeiter.Rows.Count = 0 Then
            Get_Mutierer = "{" & nr.ToString & "}"
        Else
            With dbMitarbeiter
                Get_Mutierer = .sName.ToString & " " & .sVorname.ToString & ", " & .sTgnummer.ToString
            End With
        End If

        dbMitarbeiter.Dispose()
        datenMitarbeiter.Dispose()
    End Function


    ''' <summary>
    ''' Loads permission Nr into the inherited properties and into daten, then resolves the editor
    ''' number to MutiererText. It declares no return type and assigns no result, so under Option
    ''' Strict Off it returns Nothing and callers read the properties instead. Create_Copy,
    ''' Delete_Data and Delete call it to load their source record first.
    ''' </summary>
    Public Function Get_Data(ByVal Nr As Integer)

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Get_Data
        ' -----------------------------------
        ' Liest den Datensatz aus
        '
        ' Eingabeparameter:

        ' Ausgabeparameter: 
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        Dim ex As Exception

        ' Datenbankverbindung übernehmen
        Me.cpMainConnectionProvider = conn

        '' Daten aufbereiten
        With Me
            ' The key must be set before SelectOne, which looks the record up by it.
            .iBerechtigungNr = Nr
        End With

        '' Datenbankverbindung öffnen
        conn.OpenConnection()
        ' daten.Rows.Count is 0 when no permission has this number; the rest of Get_Data still
        ' runs, including the editor lookup on whatever iMutierer then holds.
        daten = Me.SelectOne
        '' Datenbankverbindung
        conn.CloseConnection(True)

        Try
        Catch ex
            ' Nichts machen
        End Try

        ' Variablen übertragen

        Me.MutiererText = Get_Mutierer(Me.iMutierer.Value)
    End Function


    ''' <summary>
    ''' Writes every current property value back with Update, after stamping the editor
    ''' (Mitarbeiternr) and the time, so callers set the fields first, after Get_Data or Add_New.
    ''' The Integer result is never assigned, so it is always 0.
    ''' </summary>
    Public Function Save_Data() As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Save_Data
        ' -----------------------------------
        ' Speichert den Datensatz auf der Datenbank
        '
        ' Eingabeparameter:

        ' Ausgabeparameter: 
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        ' Datenbankverbindung übernehmen
        Me.cpMainConnectionProvider = conn

        '' Daten aufbereiten
        With Me
            ' Stamped here rather than by the caller, so each save records who and when,
            ' overwriting the values Get_Data loaded.
            .iMutierer = Mitarbeiternr
            .daMutiert_am = Now
        End With

        '' Datenbankverbindung öffnen
        conn.OpenConnection()
        ' Update sends the properties as they stand, so anything the caller did not load or set is
        ' written in its current state.
        Me.Update()
        '' Datenbankverbindung
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    ''' <summary>
    ''' Duplicates a permission under a fresh key. With Basenr other than 0 it first loads that
    ''' record through Get_Data; with 0 it copies whatever the properties hold now. All other
    ''' fields, including sBezeichnung, bAktiv and iParentID, are carried over; only the key, both
    ''' timestamps and the editor change, and afterwards this object stands for the copy. Example:
    ''' Create_Copy(7) when get_dbkey yields 120 inserts record 120 with the data of 7 and returns
    ''' 120.
    ''' </summary>
    Public Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Create_Copy
        ' -----------------------------------
        ' Kopiert den Datensatz und schreibt ihn in eine neues
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        If Not Basenr = 0 Then
            Get_Data(Basenr)
        End If


        ' Neue Nr. Holen
        Dim KeyTabelle As New clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = conn
        Dim NeuerKey As Long
        ' NeuerKey is a Long; Return narrows it to Integer implicitly under Option Strict Off, so
        ' a value above Integer.MaxValue would throw OverflowException.
        NeuerKey = KeyTabelle.get_dbkey("Berechtigung")
        KeyTabelle.Dispose()

        ' Datenbankverbindung übernehmen
        Me.cpMainConnectionProvider = conn

        '' Daten aufbereiten
        With Me
            ' Overwriting the key makes Insert create a new row instead of touching the source
            ' record.
            .iBerechtigungNr = NeuerKey
            ' Creation time is reset, so the copy does not keep the source's creation date.
            .daErstellt_am = Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
        End With

        '' Datenbankverbindung öffnen
        conn.OpenConnection()
        Me.Insert()
        '' Datenbankverbindung
        conn.CloseConnection(True)
        Neuer_Datensatz = True
        Return NeuerKey

    End Function

    ''' <summary>
    ''' Deactivates rather than removes: loads Basenr when it is not 0, then sets bAktiv False and
    ''' saves with Update, stamping editor and time. A record that is already inactive is left
    ''' untouched. The result is 0 on every path. Delete is the method that removes the row.
    ''' </summary>
    Public Function Delete_Data(Optional ByVal Basenr As Integer = 0) As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Delete_Data
        ' -----------------------------------
        ' Löscht den Datensatz aus der Datenbank
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        '' Datensatz auslesen
        If Not Basenr = 0 Then
            Get_Data(Basenr)
        End If

        '' Wenn der Datensatz inaktiv ist - Früher Abbrechen
        If Not Me.bAktiv.Value Then
            ' Skipping the write keeps the editor and time of the earlier deactivation.
            Exit Function
        End If

        ' Datenbankverbindung übernehmen
        Me.cpMainConnectionProvider = conn

        '' Löschen
        With Me
            ' Only the flag changes; the row stays in the table with bAktiv False.
            .bAktiv = False
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
        End With

        '' Datenbankverbindung öffnen
        conn.OpenConnection()
        Me.Update()
        '' Datenbankverbindung
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    ''' <summary>
    ''' Removes the row through the inherited Delete with no bAktiv check, so active and inactive
    ''' records alike are deleted. Basenr 0 deletes the record whose key the properties hold now.
    ''' </summary>
    Public Function Delete(Optional ByVal Basenr As Integer = 0) As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Delete
        ' -----------------------------------
        ' Löscht den Datensatz aus der Datenbank
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================


        '' Datensatz auslesen
        If Not Basenr = 0 Then
            Get_Data(Basenr)
        End If


        ' Datenbankverbindung übernehmen
        Me.cpMainConnectionProvider = conn

        '' Datenbankverbindung öffnen
        conn.OpenConnection()
        ' MyBase is required because this class's own Delete has the same name; Me.Delete() would
        ' call this method again and recurse without end.
        MyBase.Delete()
        '' Datenbankverbindung
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    ''' <summary>
    ''' Inserts a blank, active permission under a fresh key and leaves this object holding it, so
    ''' the caller can fill the fields and then call Save_Data. Returns the new key, narrowed from
    ''' Long like in Create_Copy.
    ''' </summary>
    Public Function Add_New() As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Add_New
        ' -----------------------------------
        ' Fügt einen neuen Datensatz hinzu
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        ' Neue Nr. Holen
        Dim KeyTabelle As New clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = conn
        Dim NeuerKey As Long
        NeuerKey = KeyTabelle.get_dbkey("Berechtigung")
        KeyTabelle.Dispose()

        '' Daten aufbereiten
        With Me
            .iBerechtigungNr = NeuerKey
            ' Text fields start as empty strings, not NULL, and the sequence and parent id start
            ' at 0.
            .sBeschreibung = ""
            .sBezeichnung = ""
            .iSequenz = 0
            .bAktiv = True
            .daErstellt_am = Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
        End With

        ' Datenbankverbindung übernehmen
        Me.cpMainConnectionProvider = conn
        Me.iParentID = 0

        '' Datenbankverbindung öffnen
        conn.OpenConnection()
        Me.Insert()
        '' Datenbankverbindung
        conn.CloseConnection(True)
        Neuer_Datensatz = True
        Return NeuerKey

    End Function

    ''' <summary>
    ''' Returns the key currently held; .Value throws if the key is NULL.
    ''' </summary>
    Public Function Get_Keyvalue() As Integer
        Return iBerechtigungNr.Value
    End Function

    ''' <summary>
    ''' Reads one number for this permission from sp_getset_verwaltung_mit. The result is the first
    ''' column of the first row, or -99 when the procedure returns no row. After any error the
    ''' message is shown in a message box and not rethrown; lastNr is never set on that path, so the
    ''' result is 0.
    ''' </summary>
    Public Function Get_Verwaltung_mit() As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Get_Verwaltung_mit
        ' -----------------------------------
        ' Liest den Wert aus
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================
        Dim Cmd As New SqlClient.SqlCommand
        ' This local conn hides the shared conn used elsewhere in the class: the call runs on its
        ' own SqlConnection built from sConnectionString, separate from the shared connection.
        Dim conn As New SqlClient.SqlConnection
        ' The adapter's empty command is replaced by Cmd before Fill.
        Dim da As New SqlClient.SqlDataAdapter("", conn)
        Dim ds As New DataSet
        Dim lastNr As Integer

        Cmd.CommandText = "sp_getset_verwaltung_mit"
        Cmd.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        Cmd.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        ' Fnkt is 1 in every Get_ method and 2 in every Set_ method. The Set_ methods pass their
        ' two values as Objektnr2 and Objektnr3, while the Get_ methods send 0 for both.
        Cmd.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
        Cmd.Parameters(0).Value = "Berechtigung"
        ' Uses the key currently in the properties, so a record must be loaded or inserted first.
        Cmd.Parameters(1).Value = Me.iBerechtigungNr.Value
        Cmd.Parameters(2).Value = 0
        Cmd.Parameters(3).Value = 0
        Cmd.Parameters(4).Value = 1
        Cmd.Parameters(5).Value = Mitarbeiternr
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Connection = conn

        Try
            conn.ConnectionString = sConnectionString
            conn.Open()
            da.SelectCommand = Cmd
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                ' Implicit conversion under Option Strict Off; a DBNull or non-numeric cell throws
                ' into the Catch, which leaves the result at 0.
                lastNr = ds.Tables(0).Rows(0).Item(0)
            Else
                ' -99 marks an empty result and stays distinct from the 0 of the error path.
                lastNr = -99
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs on success and on error alike, so the connection is closed even after the
            ' message box was shown.
            conn.Close()
            da.Dispose()
            ds.Dispose()
            Cmd.Dispose()
        End Try
        Return lastNr

    End Function

    ''' <summary>
    ''' Same read pattern as Get_Verwaltung_mit, but against sp_getset_verwaltung_Durch: the first
    ''' cell, -99 for no row, 0 after an error.
    ''' </summary>
    Public Function Get_Verwaltung_Durch() As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Get_Verwaltung_Durch
        ' -----------------------------------
        ' Liest den Wert aus
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        Dim Cmd As New SqlClient.SqlCommand
        ' Again a local connection that hides the shared conn.
        Dim conn As New SqlClient.SqlConnection
        Dim da As New SqlClient.SqlDataAdapter("", conn)
        Dim ds As New DataSet
        Dim lastNr As Integer

        Cmd.CommandText = "sp_getset_verwaltung_Durch"
        Cmd.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        Cmd.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
        Cmd.Parameters(0).Value = "Berechtigung"
        Cmd.Parameters(1).Value = Me.iBerechtigungNr.Value
        Cmd.Parameters(2).Value = 0
        Cmd.Parameters(3).Value = 0
        Cmd.Parameters(4).Value = 1
        Cmd.Parameters(5).Value = Mitarbeiternr
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Connection = conn

        Try
            conn.ConnectionString = sConnectionString
            conn.Open()
            da.SelectCommand = Cmd
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                lastNr = ds.Tables(0).Rows(0).Item(0)
            Else
                lastNr = -99
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            conn.Close()
            da.Dispose()
            ds.Dispose()
            Cmd.Dispose()
        End Try
        Return lastNr

    End Function

    ''' <summary>
    ''' Stores Keyvalue and keyvalue1 for this permission through sp_getset_verwaltung_mit with Fnkt
    ''' 2. Any rows the procedure returns are filled into ds and dropped. lastnr is never assigned,
    ''' so the result is 0 whether the call worked or failed, and errors show only as a message box.
    ''' </summary>
    Public Function Set_Verwaltung_mit(ByVal Keyvalue As Integer, ByVal keyvalue1 As Integer) As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Set_Verwaltung_mit
        ' -----------------------------------
        ' Setzt den Wert
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        Dim Cmd As New SqlClient.SqlCommand
        Dim conn As New SqlClient.SqlConnection
        Dim da As New SqlClient.SqlDataAdapter("", conn)
        Dim ds As New DataSet
        Dim lastnr As Integer

        Cmd.CommandText = "sp_getset_verwaltung_mit"
        Cmd.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        Cmd.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
        Cmd.Parameters(0).Value = "berechtigung"
        Cmd.Parameters(1).Value = Me.iBerechtigungNr.Value
        Cmd.Parameters(2).Value = Keyvalue
        Cmd.Parameters(3).Value = keyvalue1
        Cmd.Parameters(4).Value = 2
        Cmd.Parameters(5).Value = Mitarbeiternr
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Connection = conn

        Try
            conn.ConnectionString = sConnectionString
            conn.Open()
            da.SelectCommand = Cmd
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            conn.Close()
            da.Dispose()
            ds.Dispose()
            Cmd.Dispose()
        End Try
        Return lastnr
    End Function

    ''' <summary>
    ''' Write counterpart to Get_Verwaltung_Durch, built like Set_Verwaltung_mit, and it also always
    ''' returns 0.
    ''' </summary>
    Public Function Set_Verwaltung_Durch(ByVal Keyvalue As Integer, ByVal keyvalue1 As Integer) As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Set_Verwaltung_Durch
        ' -----------------------------------
        ' Setzt den Wert
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        Dim Cmd As New SqlClient.SqlCommand
        Dim conn As New SqlClient.SqlConnection
        Dim da As New SqlClient.SqlDataAdapter("", conn)
        Dim ds As New DataSet
        Dim lastnr As Integer

        Cmd.CommandText = "sp_getset_verwaltung_durch"
        Cmd.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        Cmd.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
        Cmd.Parameters(0).Value = "berechtigung"
        Cmd.Parameters(1).Value = Me.iBerechtigungNr.Value
        Cmd.Parameters(2).Value = Keyvalue
        Cmd.Parameters(3).Value = keyvalue1
        Cmd.Parameters(4).Value = 2
        Cmd.Parameters(5).Value = Mitarbeiternr
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Connection = conn

        Try
            conn.ConnectionString = sConnectionString
            conn.Open()
            da.SelectCommand = Cmd
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            conn.Close()
            da.Dispose()
            ds.Dispose()
            Cmd.Dispose()
        End Try
        Return lastnr
    End Function

    ''' <summary>
    ''' Same read pattern against sp_getset_Dateneigentuemer: the first cell, -99 for no row, 0
    ''' after an error.
    ''' </summary>
    Public Function Get_Dateneigentuemer() As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Get_Dateneigentuemer
        ' -----------------------------------
        ' Liest den Wert aus
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================
        Dim Cmd As New SqlClient.SqlCommand
        Dim conn As New SqlClient.SqlConnection
        Dim da As New SqlClient.SqlDataAdapter("", conn)
        Dim ds As New DataSet
        Dim lastNr As Integer

        Cmd.CommandText = "sp_getset_Dateneigentuemer"
        Cmd.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        Cmd.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
        Cmd.Parameters(0).Value = "Berechtigung"
        Cmd.Parameters(1).Value = Me.iBerechtigungNr.Value
        Cmd.Parameters(2).Value = 0
        Cmd.Parameters(3).Value = 0
        Cmd.Parameters(4).Value = 1
        Cmd.Parameters(5).Value = Mitarbeiternr
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Connection = conn

        Try
            conn.ConnectionString = sConnectionString
            conn.Open()
            da.SelectCommand = Cmd
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                lastNr = ds.Tables(0).Rows(0).Item(0)
            Else
                lastNr = -99
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            conn.Close()
            da.Dispose()
            ds.Dispose()
            Cmd.Dispose()
        End Try
        Return lastNr

    End Function

    ''' <summary>
    ''' Writes the two values through sp_getset_Dateneigentuemer with Fnkt 2; the result is always
    ''' 0.
    ''' </summary>
    Public Function Set_Dateneigentuemer(ByVal Keyvalue As Integer, ByVal keyvalue1 As Integer) As Integer

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Set_Dateneigentuemer
        ' -----------------------------------
        ' Setzt den Wert
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        Dim Cmd As New SqlClient.SqlCommand
        Dim conn As New SqlClient.SqlConnection
        Dim da As New SqlClient.SqlDataAdapter("", conn)
        Dim ds As New DataSet
        Dim lastnr As Integer

        Cmd.CommandText = "sp_getset_Dateneigentuemer"
        Cmd.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        Cmd.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        Cmd.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
        Cmd.Parameters(0).Value = "Berechtigung"
        Cmd.Parameters(1).Value = Me.iBerechtigungNr.Value
        Cmd.Parameters(2).Value = Keyvalue
        Cmd.Parameters(3).Value = keyvalue1
        Cmd.Parameters(4).Value = 2
        Cmd.Parameters(5).Value = Mitarbeiternr
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Connection = conn

        Try
            conn.ConnectionString = sConnectionString
            conn.Open()
            da.SelectCommand = Cmd
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            conn.Close()
            da.Dispose()
            ds.Dispose()
            Cmd.Dispose()
        End Try
        Return lastnr

    End Function
    ''' <summary>
    ''' Returns the first result table of sp_get_Parentvalues for the given parent id; unlike the
    ''' other procedure calls it does not send this record's key. On an error it shows the message
    ''' and returns Nothing, so callers have to check for Nothing.
    ''' </summary>
    Public Function Get_ParentValues(ByVal parentid As Integer) As DataTable

        ' ========================================================================================================
        '
        ' -----------------------------------
        ' Get_ParentValues
        ' -----------------------------------
        ' Liest die übergeordneten Werte aus
        '
        ' Eingabeparameter:

        ' Ausgabeparameter:
        ' 
        '
        ' Voraussetzungen:
        '
        ' ========================================================================================================

        Dim Cmd As New SqlClient.SqlCommand
        Dim conn As New SqlClient.SqlConnection
        Dim da As New SqlClient.SqlDataAdapter("", conn)
        Dim ds As New DataSet

        Cmd.CommandText = "sp_get_Parentvalues"

        Cmd.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        Cmd.Parameters.Add("@parentid", SqlDbType.Int, 4)
        Cmd.Parameters(0).Value = "Berechtigung"
        Cmd.Parameters(1).Value = parentid
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Connection = conn

        Try

            conn.ConnectionString = sConnectionString
            conn.Open()
            da.SelectCommand = Cmd
            da.Fill(ds)
            ' A Return inside Try still runs the Finally block before the table reaches the
            ' caller.
            Return ds.Tables(0)

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            conn.Close()
            da.Dispose()
            ds.Dispose()
            Cmd.Dispose()
        End Try

    End Function
End Class
