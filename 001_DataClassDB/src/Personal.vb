' Wraps the DB.clsPersonal row class with record-level operations on Personal records: loading one
' by number, saving, inserting a blank or copied record, soft and hard deletion, and lookups
' through stored procedures. Each database call sets the shared conn provider, opens it, runs the
' inherited SelectOne, Insert, Update or Delete, and then closes it. Get_Data fills the inherited
' fields, and the save, copy and delete methods write those fields back, so a record must be
' loaded first unless a number is passed in. Neuer_Datensatz records whether the last write was an
' insert.
Imports System.Data.SqlClient
Public Class Personal
  Inherits DB.clsPersonal

  Public daten As New DataTable
  Public Neuer_Datensatz As Boolean = False
  Public Mitarbeiterdaten As New DataTable
  Private mMutierer As String

  Public Property MutiererText() As String
    Get
      Return mMutierer
    End Get
    Set(ByVal value As String)
      mMutierer = value
    End Set
  End Property

  Public Sub Dispose()
    MyBase.Dispose()
    Try
    Catch
    End Try
  End Sub
  ''' <summary>
  ''' Turns an employee number into display text by loading that employee: an unknown number 42
  ''' gives "{42}", and a found one gives "Name Vorname, Tgnummer".
  ''' </summary>
  Function Get_Mutierer(ByVal nr As Integer) As String
    Dim objects As New DB.clsMitarbeiter, daten As New DataTable
    objects.cpMainConnectionProvider = conn
    objects.iMitarbeiternr = nr
    daten = objects.SelectOne
    If daten.Rows.Count = 0 Then
      Get_Mutierer = "{" & nr.ToString & "}"
    Else
      Get_Mutierer = objects.sName.ToString & " " & objects.sVorname.ToString & ", " & objects.sTgnummer.ToString
    End If
    objects.Dispose()
    daten.Dispose()
  End Function
  ''' <summary>
  ''' Sets the key before SelectOne so the base class loads that row into its fields and into daten;
  ''' the modifier text is then resolved from the loaded iMutierer.
  ''' </summary>
  Function Get_Data(ByVal Nr As Integer)
    cpMainConnectionProvider = conn
    Me.iPersonalnr = Nr
    conn.OpenConnection()
    daten = Me.SelectOne
    conn.CloseConnection(True)
    Try
    Catch ex As Exception
    End Try
    MutiererText = Get_Mutierer(Me.iMutierer.Value)
  End Function
  Function Save_Data() As Integer
    cpMainConnectionProvider = conn
    ' Each save stamps the current Mitarbeiternr and time before Update writes the fields.
    Me.iMutierer = Mitarbeiternr
    Me.daMutiert_am = Now

    conn.OpenConnection()
    Me.Update()
    conn.CloseConnection(True)
    Neuer_Datensatz = False
  End Function
  Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer

    ' With Basenr 0 the fields already in memory are copied; otherwise that record is loaded
    ' first.
    If Not Basenr = 0 Then
      Get_Data(Basenr)
    End If

    Dim KeyTabelle As New DB.clsMyKey_Tabelle
    KeyTabelle.cpMainConnectionProvider = conn
    Dim NeuerKey As Long = KeyTabelle.get_dbkey("Personal")
    KeyTabelle.Dispose()

    cpMainConnectionProvider = conn
    ' Only the key, the timestamps and the modifier change, so Insert writes a new row that
    ' carries every other field value of the source.
    Me.iPersonalnr = NeuerKey
    Me.daErstellt_am = Now
    Me.daMutiert_am = Now
    Me.iMutierer = Mitarbeiternr
    conn.OpenConnection()
    Me.Insert()
    conn.CloseConnection(True)
    Neuer_Datensatz = True
    Return NeuerKey
  End Function
  Function Delete_data(Optional ByVal Basenr As Integer = 0) As Integer

    If Basenr <> 0 Then Get_Data(Basenr)
    ' Soft delete: a record that is already inactive is left alone, so its modification stamp is
    ' not overwritten.
    If Me.bAktiv.Value = False Then Exit Function

    cpMainConnectionProvider = conn
    Me.bAktiv = False
    Me.daMutiert_am = Now
    Me.iMutierer = Mitarbeiternr
    conn.OpenConnection()
    Me.Update()
    conn.CloseConnection(True)
    Neuer_Datensatz = False
  End Function
  Function Delete(Optional ByVal Basenr As Integer = 0) As Integer
    If Not Basenr = 0 Then
      Get_Data(Basenr)
    End If
    cpMainConnectionProvider = conn
    conn.OpenConnection()
    ' Hard delete of the row whose key is in the fields, unlike Delete_data, which only clears
    ' bAktiv.
    MyBase.Delete()
    conn.CloseConnection(True)
    Neuer_Datensatz = False
  End Function
  Function Add_New() As Integer
    Dim KeyTabelle As New DB.clsMyKey_Tabelle
    ' The number for the new blank record comes from the key table entry "Personal" before the
    ' insert.
    KeyTabelle.cpMainConnectionProvider = conn
    Dim NeuerKey As Long = KeyTabelle.get_dbkey("Personal")
    KeyTabelle.Dispose()
    Me.iPersonalnr = NeuerKey
    Me.sBeschreibung = ""
    Me.sBezeichnung = ""
    Me.iSequenz = 1
    Me.bAktiv = True
    Me.daErstellt_am = Now
    Me.daMutiert_am = Now
    Me.iMutierer = Mitarbeiternr
    cpMainConnectionProvider = conn
    conn.OpenConnection()
    Me.Insert()
    conn.CloseConnection(True)
    Neuer_Datensatz = True
    Return NeuerKey
  End Function
  Function Get_Keyvalue() As Integer
    Return Me.iPersonalnr.Value
  End Function
  Function get_mitarbeiter_by_tgnummer(ByVal tgnummer As String) As Boolean
    Dim cmd As New SqlCommand, d As New SqlClient.SqlConnection
    d.ConnectionString = sConnectionString
    cmd.CommandText = "dbo.sp_get_personal_by_tgnummer"
    cmd.CommandType = CommandType.StoredProcedure
    cmd.Parameters.Clear()
    cmd.Parameters.Add("@tgnummer", SqlDbType.VarChar)
    cmd.Parameters.Add("@resultat", SqlDbType.VarChar)
    cmd.Parameters(0).Value = tgnummer
    cmd.Parameters(1).Value = ""
    ' The procedure's output value is later handed to Get_Data as the record number.
    cmd.Parameters(1).Direction = ParameterDirection.Output
    cmd.Parameters(1).Size = 1024

    cmd.Connection = d
    d.Open()
    Try
      cmd.ExecuteNonQuery()
      ' The output is converted to Integer here; a failed conversion or load is caught and returns
      ' False, while a failure in d.Open, which sits outside the Try, propagates to the caller.
      Me.Get_Data(cmd.Parameters(1).Value)
      Return True
    Catch ex As Exception
      Return False
    Finally
      d.Close()
    End Try
  End Function
  Function get_funktionsbeziehungen(ByVal Personalnr As Integer) As DataTable
    Dim cmd As New SqlCommand, d As New SqlClient.SqlConnection, daten As New DataTable
    ' The adapter runs cmd only when Fill is called, so the connection and parameter set
    ' afterwards still apply.
    Dim da As New SqlDataAdapter(cmd)
    d.ConnectionString = sConnectionString
    cmd.CommandText = "dbo.sp_get_personal_funktionstelle"
    cmd.CommandType = CommandType.StoredProcedure
    cmd.Parameters.Clear()
    cmd.Parameters.Add("@personalnr", SqlDbType.VarChar)
    cmd.Parameters(0).Value = Personalnr

    cmd.Connection = d
    d.Open()
    Try
      da.Fill(daten)
      Return daten
    Catch ex As Exception
      Throw
    Finally
      d.Close()
    End Try
  End Function

  Public Function Get_aktives_Personal() As DataTable
    Dim objects As New DB.clsPersonal, daten, data As DataTable, newrow As DataRow
    objects.cpMainConnectionProvider = conn
    daten = New DataTable
    daten = objects.SelectAll
    data = New DataTable
    data.Columns.Add("Nr")
    data.Columns.Add("Name")
    data.Columns.Add("Userid")
    For Each row As DataRow In daten.Rows
      ' Keeps only active rows with a non-empty name, copying PersonalNr, Name and TGNUmmer into
      ' the Nr, Name and Userid columns.
      If row.Item("aktiv") = True And row.Item("Name") <> "" Then
        newrow = data.NewRow
        newrow(0) = row.Item("PersonalNr")
        newrow(1) = row.Item("Name")
        newrow(2) = row.Item("TGNUmmer")
        data.Rows.Add(newrow)
      End If
    Next
    Return data
  End Function

End Class
