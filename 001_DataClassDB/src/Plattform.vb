' Wraps one row of the Plattform table on top of the inherited clsPlattform base class, reading,
' inserting, updating and removing it through the shared Globals.conn connection provider. Related
' assignments are read and written through stored procedures, each on its own short-lived
' SqlConnection built from Globals.sConnectionString. New keys come from get_dbkey("Plattform"),
' and each insert and update made here stamps iMutierer with Globals.Mitarbeiternr and
' daMutiert_am with the current time. Most methods act on whatever key and field values are
' currently held in the inherited fields, so a row is normally loaded with Get_Data (or created)
' first.
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

''' <summary>
''' The column fields such as iPlattformNr, bAktiv and iMutierer, and SelectOne, Insert, Update and
''' Delete, come from the base class; each method here assigns cpMainConnectionProvider before
''' calling them.
''' </summary>
Public Class Plattform
    Inherits _DataClass.DB.clsPlattform

    '---------------------public declaration---------------------
    Public daten As New DataTable
    ''' <summary>
    ''' Set True after an Insert in Create_Copy or Add_New, and reset to False after Save_Data,
    ''' Delete_Data or Delete.
    ''' </summary>
    Public Neuer_Datensatz As Boolean = False
    '------------------------------------------------------------
    Public Mitarbeiterdaten As New DataTable

#Region "Mutierer"
    Private mMutierer As String
    ''' <summary>
    ''' Display text for the last modifier, filled by Get_Data from Get_Mutierer; setting it does
    ''' not change iMutierer, and Save_Data does not read it.
    ''' </summary>
    Public Property MutiererText() As String
        Get
            Return mMutierer
        End Get
        Set(ByVal Value As String)
            mMutierer = Value
        End Set
    End Property
#End Region


    Sub Dispose()
        MyBase.Dispose()
        Try

        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the employee with number nr through clsMitarbeiter on the shared connection
    ''' provider and builds "sName sVorname, sTgnummer" from the fields on that object after the
    ''' lookup.
    ''' </summary>
    Function Get_Mutierer(ByVal nr As Integer) As String
        Dim clsMitarb As New _DataClass.DB.clsMitarbeiter
        Dim tab As New DataTable
        clsMitarb.cpMainConnectionProvider = Globals.conn
        With clsMitarb
            .iMitarbeiternr = nr
            tab = .SelectOne
            ' An unknown number is returned in braces rather than failing, e.g. nr 42 with no
            ' matching row gives "{42}".
            If tab.Rows.Count = 0 Then
                Get_Mutierer = "{" + nr.ToString() + "}"
            Else
                Get_Mutierer = .sName.ToString + " " + .sVorname.ToString + ", " + .sTgnummer.ToString
            End If
        End With
        ' Both helper objects are released before the function returns, on either branch.
        clsMitarb.Dispose()
        tab.Dispose()
    End Function

    ''' <summary>
    ''' Sets the key and loads the matching row into both daten and the inherited fields, then
    ''' resolves the modifier text; the function declares no return type or return value.
    ''' </summary>
    Function Get_Data(ByVal Nr As Integer)
        'liest mit der übergebenen Nummer einen Datensatz ein
        Dim my_error As Exception
        'das connectionobject an das basisobjekt übergeben
        Me.cpMainConnectionProvider = Globals.conn
        'den key für die abfrage sezten
        Me.iPlattformNr = Nr

        ' The shared connection is opened only around the single SelectOne call and closed
        ' straight after it.
        Globals.conn.OpenConnection()
        daten = Me.SelectOne
        Globals.conn.CloseConnection(True)

        Try

        Catch Keynotfound As System.Exception
            my_error = Keynotfound
        End Try
        ' Runs after the connection is closed; Get_Mutierer does its own lookup through the same
        ' Globals.conn provider, and iMutierer must hold a value here.
        Me.MutiererText = Me.Get_Mutierer(Me.iMutierer.Value)

    End Function

    ''' <summary>
    ''' Writes the current field values back with Update after stamping modifier and time; there is
    ''' no Return, so callers always get 0.
    ''' </summary>
    Function Save_Data() As Integer

        Me.cpMainConnectionProvider = Globals.conn
        Me.iMutierer = Globals.Mitarbeiternr
        Me.daMutiert_am = Now()

        Globals.conn.OpenConnection()
        Me.Update()
        Globals.conn.CloseConnection(True)
        Me.Neuer_Datensatz = False

    End Function

    ''' <summary>
    ''' Optionally loads row Basenr into the fields, then gives them a fresh key and inserts them,
    ''' so every other column of the source row carries over. For example, Basenr 5 with get_dbkey
    ''' returning 120 inserts row 120 with row 5's values and returns 120. With Basenr 0 the values
    ''' currently in the fields are copied.
    ''' </summary>
    Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer

        Dim NeuerKey As Long

        If Not Basenr = 0 Then
            Me.Get_Data(Basenr)
        End If

        Dim KeyTabelle As New _DataClass.DB.clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = Globals.conn
        NeuerKey = KeyTabelle.get_dbkey("Plattform")
        KeyTabelle.Dispose()

        Me.cpMainConnectionProvider = Globals.conn
        ' CInt narrows the Long key and throws OverflowException if the key is above the Integer
        ' range.
        Me.iPlattformNr = CInt(NeuerKey)
        ' Creation and modification times are reset so the copy does not inherit the source row's
        ' dates.
        Me.daErstellt_am = Now()
        Me.daMutiert_am = Now()
        Me.iMutierer = Globals.Mitarbeiternr

        Globals.conn.OpenConnection()
        Me.Insert()
        Globals.conn.CloseConnection(True)
        Me.Neuer_Datensatz = True

        Return CInt(NeuerKey)

    End Function

    ''' <summary>
    ''' Marks the row inactive instead of removing it, by setting bAktiv False and calling Update;
    ''' callers always get 0.
    ''' </summary>
    Function Delete_Data(Optional ByVal Basenr As Integer = 0) As Integer

        If Not Basenr = 0 Then
            Me.Get_Data(Basenr)
        End If

        ' An already inactive row is left untouched, so its modifier and timestamp are not
        ' overwritten; e.g. loading a row with bAktiv False exits here with no database write.
        If Me.bAktiv.Value = False Then
            Exit Function
        End If

        Me.cpMainConnectionProvider = Globals.conn
        Me.bAktiv = False
        Me.daMutiert_am = Now()
        Me.iMutierer = Globals.Mitarbeiternr

        Globals.conn.OpenConnection()
        Me.Update()
        Globals.conn.CloseConnection(True)
        Me.Neuer_Datensatz = False

    End Function

    'löscht den aktuellen Datensatz physikalisch aus der Tabelle
    Function Delete(Optional ByVal Basenr As Integer = 0) As Integer

        If Not Basenr = 0 Then
            Me.Get_Data(Basenr)
        End If

        Me.cpMainConnectionProvider = Globals.conn
        Globals.conn.OpenConnection()
        ' MyBase is needed because Delete alone would name this function and call it again with
        ' Basenr 0.
        MyBase.Delete()
        Globals.conn.CloseConnection(True)
        Me.Neuer_Datensatz = False

    End Function

    'legt einen neuen datensatz an, liefert den key zurück
    'setzt zusätzliche Felder
    Function Add_New() As Integer
        Dim NeuerKey As Long
        Dim KeyTabelle As New _DataClass.DB.clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = Globals.conn
        NeuerKey = KeyTabelle.get_dbkey("Plattform")
        KeyTabelle.Dispose()

        Me.iPlattformNr = CInt(NeuerKey)
        Me.sBeschreibung = ""
        Me.sBezeichnung = ""
        Me.iSequenz = 1
        Me.bAktiv = True
        Me.daErstellt_am = Now()
        Me.daMutiert_am = Now()
        Me.iMutierer = Globals.Mitarbeiternr


        ' The provider is assigned just before the Insert, after all field defaults are in place.
        Me.cpMainConnectionProvider = Globals.conn
        Globals.conn.OpenConnection()
        Me.Insert()
        Globals.conn.CloseConnection(True)
        Me.Neuer_Datensatz = True


        Return CInt(NeuerKey)
    End Function

    ''' <summary>
    ''' Reads the key of the row currently held in the fields, e.g. the value set by Add_New or
    ''' Get_Data.
    ''' </summary>
    Function Get_Keyvalue() As Integer
        Get_Keyvalue = Me.iPlattformNr.Value
    End Function

    ''' <summary>
    ''' Calls sp_getset_verwaltung_mit in read mode (Fnkt 1, zeros for Objektnr2 and Objektnr3) for
    ''' this row, and returns the first column of the first result row. It returns -99 when the
    ''' result set is empty. If an exception is shown in the message box, it returns 0.
    ''' </summary>
    Function Get_Verwaltung_mit() As Integer
        Dim myConn As SqlClient.SqlConnection
        Dim myDa As SqlClient.SqlDataAdapter
        Dim myDS As DataSet
        Dim myCMD As New SqlClient.SqlCommand
        Dim errormsg As Exception

        myConn = New SqlConnection
        myDa = New SqlDataAdapter("", myConn)
        myDS = New DataSet
        Dim tab As DataTable

        ' Parameters are later set by index 0 to 5, so the order they are added in must match
        ' those assignments.
        myCMD.CommandText = "sp_getset_verwaltung_mit"
        myCMD.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        myCMD.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)

        myCMD.Parameters(0).Value = "Plattform"
        myCMD.Parameters(1).Value = Me.iPlattformNr.Value
        myCMD.Parameters(2).Value = 0
        myCMD.Parameters(3).Value = 0
        myCMD.Parameters(4).Value = 1
        myCMD.Parameters(5).Value = Globals.Mitarbeiternr
        myCMD.CommandType = CommandType.StoredProcedure
        myCMD.Connection = myConn

        Dim str As String

        Try
            myConn.ConnectionString = Globals.sConnectionString
            myConn.Open()
            myDa.SelectCommand = myCMD
            myDa.Fill(myDS)

            If myDS.Tables(0).Rows.Count > 0 Then

                ' The cell passes through a String into the Integer result, so a non-numeric value
                ' raises an exception that ends in the Catch.
                str = myDS.Tables(0).Rows(0)(0)
                Get_Verwaltung_mit = str
            Else
                ' -99 marks "no row found", keeping it apart from the 0 returned after an error
                ' message.
                Get_Verwaltung_mit = -99
            End If

        Catch errormsg
            MsgBox(errormsg.Message)
        Finally
            ' Runs whether or not Fill succeeded, closing the private connection and releasing the
            ' adapter, dataset and command.
            myConn.Close()
            myDa.Dispose()
            myDS.Dispose()
            myCMD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same read pattern as Get_Verwaltung_mit, against sp_getset_verwaltung_Durch, with the same
    ''' -99 and 0 results.
    ''' </summary>
    Function Get_Verwaltung_Durch() As Integer
        Dim myConn As SqlClient.SqlConnection
        Dim myDa As SqlClient.SqlDataAdapter
        Dim myDS As DataSet
        Dim myCMD As New SqlClient.SqlCommand
        Dim errormsg As Exception

        myConn = New SqlConnection
        myDa = New SqlDataAdapter("", myConn)
        myDS = New DataSet
        Dim tab As DataTable

        myCMD.CommandText = "sp_getset_verwaltung_Durch"
        myCMD.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        myCMD.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)

        myCMD.Parameters(0).Value = "Plattform"
        myCMD.Parameters(1).Value = Me.iPlattformNr.Value
        myCMD.Parameters(2).Value = 0
        myCMD.Parameters(3).Value = 0
        myCMD.Parameters(4).Value = 1
        myCMD.Parameters(5).Value = Globals.Mitarbeiternr
        myCMD.CommandType = CommandType.StoredProcedure
        myCMD.Connection = myConn
        Dim str As String

        Try
            myConn.ConnectionString = Globals.sConnectionString
            myConn.Open()
            myDa.SelectCommand = myCMD
            myDa.Fill(myDS)

            If myDS.Tables(0).Rows.Count > 0 Then

                str = myDS.Tables(0).Rows(0)(0)
                Get_Verwaltung_Durch = str
            Else
                Get_Verwaltung_Durch = -99
            End If

        Catch errormsg
            MsgBox(errormsg.Message)
        Finally
            myConn.Close()
            myDa.Dispose()
            myDS.Dispose()
            myCMD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Calls sp_getset_verwaltung_mit in write mode (Fnkt 2), passing Keyvalue and keyvalue1 as
    ''' Objektnr2 and Objektnr3 for this row. Any result set is filled and then discarded, and the
    ''' function always returns 0.
    ''' </summary>
    Function Set_Verwaltung_mit(ByVal Keyvalue As Integer, ByVal keyvalue1 As Integer) As Integer

        Dim myConn As SqlClient.SqlConnection
        Dim myDa As SqlClient.SqlDataAdapter
        Dim myDS As DataSet
        Dim myCMD As New SqlClient.SqlCommand
        Dim errormsg As Exception

        myConn = New SqlConnection
        myDa = New SqlDataAdapter("", myConn)
        myDS = New DataSet
        Dim tab As DataTable

        myCMD.CommandText = "sp_getset_verwaltung_mit"
        myCMD.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        myCMD.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)

        myCMD.Parameters(0).Value = "Plattform"
        myCMD.Parameters(1).Value = Me.iPlattformNr.Value
        myCMD.Parameters(2).Value = Keyvalue
        myCMD.Parameters(3).Value = keyvalue1
        myCMD.Parameters(4).Value = 2
        myCMD.Parameters(5).Value = Globals.Mitarbeiternr

        myCMD.CommandType = CommandType.StoredProcedure
        myCMD.Connection = myConn
        Dim str As String

        Try
            myConn.ConnectionString = Globals.sConnectionString
            myConn.Open()
            myDa.SelectCommand = myCMD
            myDa.Fill(myDS)

        Catch errormsg
            MsgBox(errormsg.Message)
        Finally
            myConn.Close()
            myDa.Dispose()
            myDS.Dispose()
            myCMD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Write-mode counterpart (Fnkt 2) for sp_getset_verwaltung_durch; it passes the two key values
    ''' the same way and always returns 0.
    ''' </summary>
    Function Set_Verwaltung_Durch(ByVal Keyvalue As Integer, ByVal keyvalue1 As Integer) As Integer

        Dim myConn As SqlClient.SqlConnection
        Dim myDa As SqlClient.SqlDataAdapter
        Dim myDS As DataSet
        Dim myCMD As New SqlClient.SqlCommand
        Dim errormsg As Exception

        myConn = New SqlConnection
        myDa = New SqlDataAdapter("", myConn)
        myDS = New DataSet
        Dim tab As DataTable

        myCMD.CommandText = "sp_getset_verwaltung_durch"
        myCMD.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        myCMD.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)

        myCMD.Parameters(0).Value = "Plattform"
        myCMD.Parameters(1).Value = Me.iPlattformNr.Value
        myCMD.Parameters(2).Value = Keyvalue
        myCMD.Parameters(3).Value = keyvalue1
        myCMD.Parameters(4).Value = 2
        myCMD.Parameters(5).Value = Globals.Mitarbeiternr

        myCMD.CommandType = CommandType.StoredProcedure
        myCMD.Connection = myConn
        Dim str As String

        Try
            myConn.ConnectionString = Globals.sConnectionString
            myConn.Open()
            myDa.SelectCommand = myCMD
            myDa.Fill(myDS)

        Catch errormsg
            MsgBox(errormsg.Message)
        Finally
            myConn.Close()
            myDa.Dispose()
            myDS.Dispose()
            myCMD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Read-mode call (Fnkt 1) of sp_getset_Dateneigentuemer for this row; the first cell comes
    ''' back as the result, -99 for no rows and 0 after an error message.
    ''' </summary>
    Function Get_Dateneigentuemer() As Integer
        Dim myConn As SqlClient.SqlConnection
        Dim myDa As SqlClient.SqlDataAdapter
        Dim myDS As DataSet
        Dim myCMD As New SqlClient.SqlCommand
        Dim errormsg As Exception

        myConn = New SqlConnection
        myDa = New SqlDataAdapter("", myConn)
        myDS = New DataSet
        Dim tab As DataTable

        myCMD.CommandText = "sp_getset_Dateneigentuemer"
        myCMD.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        myCMD.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)

        myCMD.Parameters(0).Value = "Plattform"
        myCMD.Parameters(1).Value = Me.iPlattformNr.Value
        myCMD.Parameters(2).Value = 0
        myCMD.Parameters(3).Value = 0
        myCMD.Parameters(4).Value = 1
        myCMD.Parameters(5).Value = Globals.Mitarbeiternr
        myCMD.CommandType = CommandType.StoredProcedure
        myCMD.Connection = myConn
        Dim str As String

        Try
            myConn.ConnectionString = Globals.sConnectionString
            myConn.Open()
            myDa.SelectCommand = myCMD
            myDa.Fill(myDS)

            If myDS.Tables(0).Rows.Count > 0 Then

                str = myDS.Tables(0).Rows(0)(0)
                Get_Dateneigentuemer = str
            Else
                Get_Dateneigentuemer = -99
            End If

        Catch errormsg
            MsgBox(errormsg.Message)
        Finally
            myConn.Close()
            myDa.Dispose()
            myDS.Dispose()
            myCMD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Write-mode call (Fnkt 2) of sp_getset_Dateneigentuemer with the two key values as Objektnr2
    ''' and Objektnr3; it always returns 0.
    ''' </summary>
    Function Set_Dateneigentuemer(ByVal Keyvalue As Integer, ByVal keyvalue1 As Integer) As Integer

        Dim myConn As SqlClient.SqlConnection
        Dim myDa As SqlClient.SqlDataAdapter
        Dim myDS As DataSet
        Dim myCMD As New SqlClient.SqlCommand
        Dim errormsg As Exception

        myConn = New SqlConnection
        myDa = New SqlDataAdapter("", myConn)
        myDS = New DataSet
        Dim tab As DataTable

        myCMD.CommandText = "sp_getset_Dateneigentuemer"
        myCMD.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        myCMD.Parameters.Add("@Objektnr", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr2", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Objektnr3", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Fnkt", SqlDbType.Int, 4)
        myCMD.Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)

        myCMD.Parameters(0).Value = "Plattform"
        myCMD.Parameters(1).Value = Me.iPlattformNr.Value
        myCMD.Parameters(2).Value = Keyvalue
        myCMD.Parameters(3).Value = keyvalue1
        myCMD.Parameters(4).Value = 2
        myCMD.Parameters(5).Value = Globals.Mitarbeiternr

        myCMD.CommandType = CommandType.StoredProcedure
        myCMD.Connection = myConn
        Dim str As String

        Try
            myConn.ConnectionString = Globals.sConnectionString
            myConn.Open()
            myDa.SelectCommand = myCMD
            myDa.Fill(myDS)

        Catch errormsg
            MsgBox(errormsg.Message)
        Finally
            myConn.Close()
            myDa.Dispose()
            myDS.Dispose()
            myCMD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Unlike the getset calls it sends only the object name and parentid and hands back the whole
    ''' first result table. If an exception occurs, including a missing result table, a message is
    ''' shown and Nothing is returned.
    ''' </summary>
    Function Get_ParentValues(ByVal parentid As Integer) As DataTable
        Dim myConn As SqlClient.SqlConnection
        Dim myDa As SqlClient.SqlDataAdapter
        Dim myDS As DataSet
        Dim myCMD As New SqlClient.SqlCommand
        Dim errormsg As Exception

        myConn = New SqlConnection
        myDa = New SqlDataAdapter("", myConn)
        myDS = New DataSet
        Dim tab As DataTable

        myCMD.CommandText = "sp_get_Parentvalues"
        myCMD.Parameters.Add("@Objekt", SqlDbType.VarChar, 255)
        myCMD.Parameters.Add("@parentid", SqlDbType.Int, 4)

        myCMD.Parameters(0).Value = "Plattform"
        myCMD.Parameters(1).Value = parentid

        myCMD.CommandType = CommandType.StoredProcedure
        myCMD.Connection = myConn


        Try
            myConn.ConnectionString = Globals.sConnectionString
            myConn.Open()
            myDa.SelectCommand = myCMD
            myDa.Fill(myDS)

            ' The table is taken before the Finally disposes the DataSet that was filled.
            Get_ParentValues = myDS.Tables(0)

        Catch errormsg
            MsgBox(errormsg.Message)
        Finally
            myConn.Close()
            myDa.Dispose()
            myDS.Dispose()
            myCMD.Dispose()
        End Try
    End Function


End Class
