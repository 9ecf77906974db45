''' <summary>
''' Wraps the base data class for one Server row with load, save, copy, soft delete, hard delete and
''' new-record operations, plus stored-procedure calls that read or set management and ownership
''' links for that row. Each CRUD method points the base class at the shared connection conn, sets
''' key and audit fields on the inherited properties, opens conn, runs the base SelectOne, Insert,
''' Update or Delete, and closes conn again. The stored-procedure helpers send Me.iServerNr.Value as
''' the object number, so a row must be loaded or created before they are called. Neuer_Datensatz is
''' set True by Create_Copy and Add_New, and False by Save_Data, Delete_Data and Delete.
''' </summary>
Public Class Server
    Inherits _DataClass.DB.clsServer

    ''' <summary>
    ''' Holds the table that SelectOne returned in Get_Data; each load replaces it, and it is empty
    ''' until the first load.
    ''' </summary>
    Public daten As New System.Data.DataTable

    ''' <summary>
    ''' Callers can read this to tell a row just inserted by Create_Copy or Add_New from one that
    ''' was loaded, saved or deleted.
    ''' </summary>
    Public Neuer_Datensatz As Boolean = False  ' gibt an, ob ein Datensatz neu gesetzt ist

    Public Mitarbeiterdaten As New System.Data.DataTable


    ''' <summary>
    ''' Backing field for MutiererText, filled by Get_Data with the display text that Get_Mutierer
    ''' builds.
    ''' </summary>
    Private mMutierer As String
    Public Property MutiererText() As String
        Get
            Return mMutierer
        End Get
        Set(ByVal Value As String)
            mMutierer = Value
        End Set
    End Property

    ''' <summary>
    ''' Releases resources through the base class Dispose; nothing else is done here.
    ''' </summary>
    Overloads Sub Dispose()
        MyBase.Dispose()
        Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up employee nr through a separate clsMitarbeiter object on conn and builds "Name
    ''' Vorname, Tgnummer". If no row is found, it returns the number in braces, so nr 42 gives
    ''' "{42}" and the caller still has text to show.
    ''' </summary>
    Public Function Get_Mutierer(ByVal nr As Integer) As String
        ' Ermittelt den Namen des letzten Mutierers
        Dim table As New DataTable
        Dim loGet_Mut As New _DataClass.DB.clsMitarbeiter


        ' conn ist oeffentliche Variable aus Module1
        loGet_Mut.cpMainConnectionProvider = conn
        With loGet_Mut
            .iMitarbeiternr = New System.Data.SqlTypes.SqlInt32(nr)
        End With
        ' The name parts are later read from the lookup object's own properties after SelectOne,
        ' not from the rows of the returned table.
        table = loGet_Mut.SelectOne


        If table.Rows.Count = 0 Then
            Get_Mutierer = "{" & nr.ToString & "}"
        Else
            Get_Mutierer = loGet_Mut.sName.ToString & " " & loGet_Mut.sVorname.ToString & ", " & loGet_Mut.sTgnummer.ToString
        End If

        ' Both objects are disposed only after the result string is built from them.
        loGet_Mut.Dispose()
        table.Dispose()
    End Function

    ''' <summary>
    ''' Loads the row with key Nr into the inherited properties and into daten, then resolves the
    ''' last editor's display name. No result is ever assigned, so callers use this only for its
    ''' side effects. Create_Copy, Delete_Data and Delete call it first when given a nonzero number.
    ''' </summary>
    Public Function Get_Data(ByVal Nr As Integer)
        cpMainConnectionProvider = conn

        With Me
            .iServerNr = New System.Data.SqlTypes.SqlInt32(Nr)
        End With
        ' conn is open only around SelectOne. The editor lookup below runs after
        ' CloseConnection(True).
        conn.OpenConnection()
        daten = SelectOne()
        conn.CloseConnection(True)
        Try

        Catch ex As Exception

        End Try

        ' iMutierer must hold a number after the load, because reading .Value of a null SqlInt32
        ' throws.
        MutiererText = Get_Mutierer(Me.iMutierer.Value)


    End Function

    ''' <summary>
    ''' Stamps the current user and time, then Update writes all current property values back under
    ''' the loaded key. No value is assigned, so the Integer result is always 0.
    ''' </summary>
    Public Function Save_Data() As Integer
        cpMainConnectionProvider = conn

        With Me
            ' Mitarbeiternr is the current user's employee number, taken from outside this class.
            ' It becomes the last editor of the row.
            .iMutierer = New System.Data.SqlTypes.SqlInt32(Mitarbeiternr)
            .daMutiert_am = New System.Data.SqlTypes.SqlDateTime(Now)
        End With
        conn.OpenConnection()
        Update()
        conn.CloseConnection(True)
        Neuer_Datensatz = False

    End Function

    ''' <summary>
    ''' Inserts a copy as a new row. With a nonzero Basenr it first loads that row so its values
    ''' carry over; with 0 it copies whatever the properties hold now. Example: Create_Copy(5) with
    ''' a next key of 17 inserts row 5's values as row 17, and this object then represents row 17.
    ''' </summary>
    Public Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer
        Dim NeuerKey As Long

        If Not Basenr = 0 Then
            Get_Data(Basenr)
        End If

        Dim KeyTabelle As New _DataClass.DB.clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = conn
        ' Draws the next key for the Server table from the key table, before anything is inserted,
        ' so the copy never reuses the source key.
        NeuerKey = KeyTabelle.get_dbkey("Server")

        ' The key object is disposed right away; only the number it returned is needed.
        KeyTabelle.Dispose()

        cpMainConnectionProvider = conn

        With Me
            .iServerNr = New System.Data.SqlTypes.SqlInt32(NeuerKey)
            ' Both timestamps and the editor are reset so the copy records its own creation, not
            ' the source's history.
            .daErstellt_am = New System.Data.SqlTypes.SqlDateTime(Now)
            .daMutiert_am = New System.Data.SqlTypes.SqlDateTime(Now)
            .iMutierer = New System.Data.SqlTypes.SqlInt32(Mitarbeiternr)
        End With
        conn.OpenConnection()
        Insert()
        conn.CloseConnection(True)

        Neuer_Datensatz = True
        ' NeuerKey is a Long, and CInt throws an OverflowException if a key exceeds the Integer
        ' range.
        Return CInt(NeuerKey)
    End Function

    ''' <summary>
    ''' Soft delete: marks the row inactive and stamps editor and time, and the row stays in the
    ''' table. A nonzero Basenr loads that row first. The Integer result is always 0.
    ''' </summary>
    Public Function Delete_Data(Optional ByVal Basenr As Integer = 0) As Integer

        If Not Basenr = 0 Then
            Get_Data(Basenr)
        End If
        ' An already inactive row is left untouched, so its modification stamp is not rewritten.
        ' If bAktiv is null, reading .Value throws here.
        If bAktiv.Value = False Then
            Exit Function
        End If

        cpMainConnectionProvider = conn

        With Me
            .bAktiv = New System.Data.SqlTypes.SqlBoolean(False)
            .daMutiert_am = New System.Data.SqlTypes.SqlDateTime(Now)
            .iMutierer = New System.Data.SqlTypes.SqlInt32(Mitarbeiternr)
        End With
        conn.OpenConnection()
        Update()
        conn.CloseConnection(True)

        Neuer_Datensatz = False
    End Function

    ''' <summary>
    ''' Hard delete of the row under the current iServerNr, after loading Basenr when it is nonzero.
    ''' Unlike Delete_Data, this does not check bAktiv and removes the row itself.
    ''' </summary>
    Public Overloads Function Delete(Optional ByVal Basenr As Integer = 0) As Integer

        If Not Basenr = 0 Then
            Get_Data(Basenr)
        End If
        cpMainConnectionProvider = conn
        conn.OpenConnection()
        ' MyBase is used so that the base class delete runs with the key that is now set.
        MyBase.Delete()
        conn.CloseConnection(True)

        Neuer_Datensatz = False
    End Function

    ''' <summary>
    ''' Creates and inserts a new row at once with default values: empty description and
    ''' designation, sequence 1, active, and both timestamps set to now. A later Save_Data then
    ''' updates this existing row instead of inserting one. Returns the new key.
    ''' </summary>
    Public Function Add_New() As Integer
        Dim NeuerKey As Long

        Dim KeyTabelle As New _DataClass.DB.clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = conn
        ' Same key source as Create_Copy, so both paths draw from one sequence for "Server".
        NeuerKey = KeyTabelle.get_dbkey("Server")

        KeyTabelle.Dispose()


        With Me
            .iServerNr = New System.Data.SqlTypes.SqlInt32(NeuerKey)
            .sBeschreibung = New System.Data.SqlTypes.SqlString("")
            .sBezeichnung = New System.Data.SqlTypes.SqlString("")
            .iSequenz = New System.Data.SqlTypes.SqlInt32(1)
            .bAktiv = New System.Data.SqlTypes.SqlBoolean(True)
            .daErstellt_am = New System.Data.SqlTypes.SqlDateTime(Now)
            .daMutiert_am = New System.Data.SqlTypes.SqlDateTime(Now)
            .iMutierer = New System.Data.SqlTypes.SqlInt32(Mitarbeiternr)
        End With

        ' The provider is set after the fields here, but before Insert, which is the step that
        ' needs it.
        cpMainConnectionProvider = conn
        conn.OpenConnection()
        Insert()
        conn.CloseConnection(True)


        Neuer_Datensatz = True

        Return CInt(NeuerKey)

    End Function

    ''' <summary>
    ''' Returns the key of the loaded or created row. This throws if iServerNr is still null, for
    ''' example before any load.
    ''' </summary>
    Public Function Get_Keyvalue() As Integer
        Return Me.iServerNr.Value
    End Function

    ''' <summary>
    ''' Calls sp_getset_verwaltung_mit for this row with Fnkt 1 and zeros for the two extra object
    ''' numbers, and returns the first column of the first row. It returns -99 when the procedure
    ''' yields no rows, and 0 when an exception is shown, because the result is then never assigned.
    ''' </summary>
    Public Function Get_Verwaltung_mit() As Integer
        Dim lcCommand As New SqlClient.SqlCommand
        Dim lcConnection As New SqlClient.SqlConnection
        ' The adapter starts with an empty select text. The prepared stored-procedure command is
        ' attached as SelectCommand before Fill.
        Dim lcDataadapter As New System.Data.SqlClient.SqlDataAdapter("", lcConnection)
        Dim lcDataSet As New DataSet


        lcCommand.CommandText = "sp_getset_verwaltung_mit"
        ' Parameter hinzufuegen
        lcCommand.Parameters.Add("@Objekt", Data.SqlDbType.VarChar, 255)
        lcCommand.Parameters.Add("@Objektnr", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr2", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr3", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Fnkt", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Mitarbeiternr", Data.SqlDbType.Int, 4)

        ' Parameters are filled by position, so these indexes must keep the same order as the Add
        ' calls above.
        lcCommand.Parameters.Item(0).Value = "Server"
        lcCommand.Parameters.Item(1).Value = Me.iServerNr.Value
        lcCommand.Parameters.Item(2).Value = 0
        lcCommand.Parameters.Item(3).Value = 0
        lcCommand.Parameters.Item(4).Value = 1
        lcCommand.Parameters.Item(5).Value = Mitarbeiternr

        'Command zuordnen
        lcCommand.CommandType = CommandType.StoredProcedure
        lcCommand.Connection = lcConnection

        ' Daten holen
        Try

            ' Uses its own SqlConnection built from sConnectionString, not the shared conn, so
            ' conn's open or closed state does not matter here.
            lcConnection.ConnectionString = sConnectionString

            ' Connection oeffnen
            lcConnection.Open()

            'lcDataadapter anmelden
            lcDataadapter.SelectCommand = lcCommand

            ' fuellen des Datasets
            lcDataadapter.Fill(lcDataSet)

            If lcDataSet.Tables(0).Rows.Count > 0 Then
                ' CInt throws on a DBNull in that cell. The catch then shows the message, and the
                ' function returns 0.
                Get_Verwaltung_mit = CInt(lcDataSet.Tables(0).Rows(0).Item(0))
            Else
                Get_Verwaltung_mit = -99
            End If

        Catch ex As Exception
            '  Fehler , da irgendetwas schief gelaufen ist 
            ' mitteilen
            MsgBox(ex.Message)

        Finally
            ' Runs on success and on error, so the connection is closed and the helpers are
            ' disposed either way.
            lcConnection.Close()

            lcDataadapter.Dispose()
            lcDataSet.Dispose()
            lcCommand.Dispose()

        End Try


    End Function

    ''' <summary>
    ''' Same flow as Get_Verwaltung_mit, with sp_getset_verwaltung_Durch. It returns the first
    ''' value, -99 for no rows, or 0 after a shown error.
    ''' </summary>
    Public Function Get_Verwaltung_Durch() As Integer
        Dim lcCommand As New SqlClient.SqlCommand
        Dim lcConnection As New SqlClient.SqlConnection
        Dim lcDataadapter As New System.Data.SqlClient.SqlDataAdapter("", lcConnection)
        Dim lcDataSet As New DataSet


        lcCommand.CommandText = "sp_getset_verwaltung_Durch"
        ' Parameter hinzufuegen
        lcCommand.Parameters.Add("@Objekt", Data.SqlDbType.VarChar, 255)
        lcCommand.Parameters.Add("@Objektnr", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr2", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr3", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Fnkt", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Mitarbeiternr", Data.SqlDbType.Int, 4)

        lcCommand.Parameters.Item(0).Value = "Server"
        lcCommand.Parameters.Item(1).Value = Me.iServerNr.Value
        lcCommand.Parameters.Item(2).Value = 0
        lcCommand.Parameters.Item(3).Value = 0
        lcCommand.Parameters.Item(4).Value = 1
        lcCommand.Parameters.Item(5).Value = Mitarbeiternr

        'Command zuordnen
        lcCommand.CommandType = CommandType.StoredProcedure
        lcCommand.Connection = lcConnection

        ' Daten holen
        Try

            lcConnection.ConnectionString = sConnectionString

            ' Connection oeffnen
            lcConnection.Open()

            'lcDataadapter anmelden
            lcDataadapter.SelectCommand = lcCommand

            ' fuellen des Datasets
            lcDataadapter.Fill(lcDataSet)

            If lcDataSet.Tables(0).Rows.Count > 0 Then
                Get_Verwaltung_Durch = CInt(lcDataSet.Tables(0).Rows(0).Item(0))
            Else
                Get_Verwaltung_Durch = -99
            End If

        Catch ex As Exception
            '  Fehler , da irgendetwas schief gelaufen ist 
            ' mitteilen
            MsgBox(ex.Message)

        Finally
            lcConnection.Close()

            lcDataadapter.Dispose()
            lcDataSet.Dispose()
            lcCommand.Dispose()

        End Try


    End Function

    ''' <summary>
    ''' Sends Fnkt 2 with Keyvalue as Objektnr2 and keyvalue1 as Objektnr3 for this row. Any result
    ''' set is filled but never read, and no value is assigned, so it always returns 0. Errors
    ''' appear only as a message box.
    ''' </summary>
    Public Function Set_Verwaltung_mit(ByVal Keyvalue As Integer,
                                       ByVal keyvalue1 As Integer) As Integer
        Dim lcCommand As New SqlClient.SqlCommand
        Dim lcConnection As New SqlClient.SqlConnection
        Dim lcDataadapter As New System.Data.SqlClient.SqlDataAdapter("", lcConnection)
        Dim lcDataSet As New DataSet


        lcCommand.CommandText = "sp_getset_verwaltung_mit"
        ' Parameter hinzufuegen
        lcCommand.Parameters.Add("@Objekt", Data.SqlDbType.VarChar, 255)
        lcCommand.Parameters.Add("@Objektnr", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr2", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr3", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Fnkt", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Mitarbeiternr", Data.SqlDbType.Int, 4)

        lcCommand.Parameters.Item(0).Value = "Server"
        lcCommand.Parameters.Item(1).Value = Me.iServerNr.Value
        lcCommand.Parameters.Item(2).Value = Keyvalue
        lcCommand.Parameters.Item(3).Value = keyvalue1
        lcCommand.Parameters.Item(4).Value = 2
        lcCommand.Parameters.Item(5).Value = Mitarbeiternr

        'Command zuordnen
        lcCommand.CommandType = CommandType.StoredProcedure
        lcCommand.Connection = lcConnection

        ' Daten holen
        Try
            lcConnection.ConnectionString = sConnectionString
            ' Connection oeffnen
            lcConnection.Open()
            'lcDataadapter anmelden
            lcDataadapter.SelectCommand = lcCommand
            ' fuellen des Datasets
            lcDataadapter.Fill(lcDataSet)
        Catch ex As Exception
            '  Fehler , da irgendetwas schief gelaufen ist 
            ' mitteilen
            MsgBox(ex.Message)
        Finally
            lcConnection.Close()

            lcDataadapter.Dispose()
            lcDataSet.Dispose()
            lcCommand.Dispose()

        End Try


    End Function

    ''' <summary>
    ''' Same as Set_Verwaltung_mit, but calls sp_getset_verwaltung_durch. It returns 0 whether the
    ''' call succeeds or fails.
    ''' </summary>
    Public Function Set_Verwaltung_Durch(ByVal Keyvalue As Integer,
                                         ByVal keyvalue1 As Integer) As Integer
        Dim lcCommand As New SqlClient.SqlCommand
        Dim lcConnection As New SqlClient.SqlConnection
        Dim lcDataadapter As New System.Data.SqlClient.SqlDataAdapter("", lcConnection)
        Dim lcDataSet As New DataSet


        lcCommand.CommandText = "sp_getset_verwaltung_durch"
        ' Parameter hinzufuegen
        lcCommand.Parameters.Add("@Objekt", Data.SqlDbType.VarChar, 255)
        lcCommand.Parameters.Add("@Objektnr", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr2", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr3", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Fnkt", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Mitarbeiternr", Data.SqlDbType.Int, 4)

        lcCommand.Parameters.Item(0).Value = "Server"
        lcCommand.Parameters.Item(1).Value = Me.iServerNr.Value
        lcCommand.Parameters.Item(2).Value = Keyvalue
        lcCommand.Parameters.Item(3).Value = keyvalue1
        lcCommand.Parameters.Item(4).Value = 2
        lcCommand.Parameters.Item(5).Value = Mitarbeiternr

        'Command zuordnen
        lcCommand.CommandType = CommandType.StoredProcedure
        lcCommand.Connection = lcConnection

        ' Daten holen
        Try
            lcConnection.ConnectionString = sConnectionString
            ' Connection oeffnen
            lcConnection.Open()
            'lcDataadapter anmelden
            lcDataadapter.SelectCommand = lcCommand
            ' fuellen des Datasets
            lcDataadapter.Fill(lcDataSet)
        Catch ex As Exception
            '  Fehler , da irgendetwas schief gelaufen ist 
            ' mitteilen
            MsgBox(ex.Message)
        Finally
            lcConnection.Close()

            lcDataadapter.Dispose()
            lcDataSet.Dispose()
            lcCommand.Dispose()

        End Try


    End Function

    ''' <summary>
    ''' Reads the owner value for this row through sp_getset_Dateneigentuemer with Fnkt 1. As in the
    ''' other getters, it returns -99 for no rows and 0 after a shown error.
    ''' </summary>
    Public Function Get_Dateneigentuemer() As Integer
        Dim lcCommand As New SqlClient.SqlCommand
        Dim lcConnection As New SqlClient.SqlConnection
        Dim lcDataadapter As New System.Data.SqlClient.SqlDataAdapter("", lcConnection)
        Dim lcDataSet As New DataSet


        lcCommand.CommandText = "sp_getset_Dateneigentuemer"
        ' Parameter hinzufuegen
        lcCommand.Parameters.Add("@Objekt", Data.SqlDbType.VarChar, 255)
        lcCommand.Parameters.Add("@Objektnr", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr2", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr3", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Fnkt", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Mitarbeiternr", Data.SqlDbType.Int, 4)

        lcCommand.Parameters.Item(0).Value = "Server"
        lcCommand.Parameters.Item(1).Value = Me.iServerNr.Value
        lcCommand.Parameters.Item(2).Value = 0
        lcCommand.Parameters.Item(3).Value = 0
        lcCommand.Parameters.Item(4).Value = 1
        lcCommand.Parameters.Item(5).Value = Mitarbeiternr

        'Command zuordnen
        lcCommand.CommandType = CommandType.StoredProcedure
        lcCommand.Connection = lcConnection

        ' Daten holen
        Try

            lcConnection.ConnectionString = sConnectionString

            ' Connection oeffnen
            lcConnection.Open()

            'lcDataadapter anmelden
            lcDataadapter.SelectCommand = lcCommand

            ' fuellen des Datasets
            lcDataadapter.Fill(lcDataSet)

            If lcDataSet.Tables(0).Rows.Count > 0 Then
                Get_Dateneigentuemer = CInt(lcDataSet.Tables(0).Rows(0).Item(0))
            Else
                Get_Dateneigentuemer = -99
            End If

        Catch ex As Exception
            '  Fehler , da irgendetwas schief gelaufen ist 
            ' mitteilen
            MsgBox(ex.Message)

        Finally
            lcConnection.Close()

            lcDataadapter.Dispose()
            lcDataSet.Dispose()
            lcCommand.Dispose()

        End Try


    End Function

    ''' <summary>
    ''' Writes through sp_getset_Dateneigentuemer with Fnkt 2, with the two key values as Objektnr2
    ''' and Objektnr3. The result is always 0, and errors only show a message.
    ''' </summary>
    Public Function Set_Dateneigentuemer(ByVal Keyvalue As Integer,
                                         ByVal keyvalue1 As Integer) As Integer
        Dim lcCommand As New SqlClient.SqlCommand
        Dim lcConnection As New SqlClient.SqlConnection
        Dim lcDataadapter As New System.Data.SqlClient.SqlDataAdapter("", lcConnection)
        Dim lcDataSet As New DataSet


        lcCommand.CommandText = "sp_getset_Dateneigentuemer"
        ' Parameter hinzufuegen
        lcCommand.Parameters.Add("@Objekt", Data.SqlDbType.VarChar, 255)
        lcCommand.Parameters.Add("@Objektnr", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr2", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Objektnr3", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Fnkt", Data.SqlDbType.Int, 4)
        lcCommand.Parameters.Add("@Mitarbeiternr", Data.SqlDbType.Int, 4)

        lcCommand.Parameters.Item(0).Value = "Server"
        lcCommand.Parameters.Item(1).Value = Me.iServerNr.Value
        lcCommand.Parameters.Item(2).Value = Keyvalue
        lcCommand.Parameters.Item(3).Value = keyvalue1
        lcCommand.Parameters.Item(4).Value = 2
        lcCommand.Parameters.Item(5).Value = Mitarbeiternr

        'Command zuordnen
        lcCommand.CommandType = CommandType.StoredProcedure
        lcCommand.Connection = lcConnection

        ' Daten holen
        Try
            lcConnection.ConnectionString = sConnectionString
            ' Connection oeffnen
            lcConnection.Open()
            'lcDataadapter anmelden
            lcDataadapter.SelectCommand = lcCommand
            ' fuellen des Datasets
            lcDataadapter.Fill(lcDataSet)
        Catch ex As Exception
            '  Fehler , da irgendetwas schief gelaufen ist 
            ' mitteilen
            MsgBox(ex.Message)
        Finally
            lcConnection.Close()

            lcDataadapter.Dispose()
            lcDataSet.Dispose()
            lcCommand.Dispose()

        End Try


    End Function

    ''' <summary>
    ''' Returns the first table that sp_get_Parentvalues yields for object "Server" and the given
    ''' parentid. It does not use iServerNr, so no row needs to be loaded first. After a shown error
    ''' it returns Nothing.
    ''' </summary>
    Public Function Get_ParentValues(ByVal parentid As Integer) As DataTable
        Dim lcCommand As New SqlClient.SqlCommand
        Dim lcConnection As New SqlClient.SqlConnection
        Dim lcDataadapter As New System.Data.SqlClient.SqlDataAdapter("", lcConnection)
        Dim lcDataSet As New DataSet


        lcCommand.CommandText = "sp_get_Parentvalues"
        ' Parameter hinzufuegen
        lcCommand.Parameters.Add("@Objekt", Data.SqlDbType.VarChar, 255)
        lcCommand.Parameters.Add("@parentid", Data.SqlDbType.Int, 4)

        lcCommand.Parameters.Item(0).Value = "Server"
        lcCommand.Parameters.Item(1).Value = parentid

        'Command zuordnen
        lcCommand.CommandType = CommandType.StoredProcedure
        lcCommand.Connection = lcConnection

        ' Daten holen
        Try
            ' The Finally block still runs after the Return below, closing the connection and
            ' disposing the helpers once the table has been taken as the result.
            lcConnection.ConnectionString = sConnectionString

            ' Connection oeffnen
            lcConnection.Open()

            'lcDataadapter anmelden
            lcDataadapter.SelectCommand = lcCommand

            ' fuellen des Datasets
            lcDataadapter.Fill(lcDataSet)

            ' Rueckgabewert ist ein Datatable
            Return lcDataSet.Tables(0)


        Catch ex As Exception
            '  Fehler , da irgendetwas schief gelaufen ist 
            ' mitteilen
            MsgBox(ex.Message)

        Finally
            lcConnection.Close()

            lcDataadapter.Dispose()
            lcDataSet.Dispose()
            lcCommand.Dispose()

        End Try


    End Function

    ''' <summary>
    ''' Only runs the base constructor. The DataTable fields and Neuer_Datensatz get their values
    ''' from their initializers.
    ''' </summary>
    Public Sub New()
        MyBase.New()


    End Sub
End Class
