' Wraps DB.clsPersonal_Berechtigung with record-level operations on rows that pair a personnel
' number with a Berechtigung number. Loading, saving, copying, soft deletion and hard deletion
' follow the same open, call, close sequence on the shared conn provider, keyed by
' iPersonal_BerechtigungNr. Add_New inserts a row with both link numbers at 0. Set_ObjektNr1 and
' Set_ObjektNr2 can then fill those numbers before Save_Data writes them.
Imports System.Data.SqlClient
Public Class Personal_Berechtigung
  Inherits DB.clsPersonal_Berechtigung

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
  ''' Same lookup as in Personal: an unknown number comes back in braces, for example "{7}".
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
  Function Get_Data(ByVal Nr As Integer)
    cpMainConnectionProvider = conn
    Me.iPersonal_BerechtigungNr = Nr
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
    Me.iMutierer = Mitarbeiternr
    Me.daMutiert_am = Now

    conn.OpenConnection()
    Me.Update()
    conn.CloseConnection(True)
    Neuer_Datensatz = False
  End Function
  Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer

    If Not Basenr = 0 Then
      Get_Data(Basenr)
    End If

    Dim KeyTabelle As New DB.clsMyKey_Tabelle
    KeyTabelle.cpMainConnectionProvider = conn
    ' A copy takes its new key from the key table entry "Personal_Berechtigung".
    Dim NeuerKey As Long = KeyTabelle.get_dbkey("Personal_Berechtigung")
    KeyTabelle.Dispose()

    cpMainConnectionProvider = conn
    Me.iPersonal_BerechtigungNr = NeuerKey
    Me.daErstellt_am = Now
    Me.daMutiert_am = Now
    Me.iMutierer = Mitarbeiternr
    conn.OpenConnection()
    Me.Insert()
    conn.CloseConnection(True)
    Neuer_Datensatz = True
    Return NeuerKey
  End Function
  Function Delete_Data(Optional ByVal Basenr As Integer = 0) As Integer
    If Basenr <> 0 Then Get_Data(Basenr)
    ' Returns early for an inactive record, so repeated soft deletes leave its stamps unchanged.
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
    MyBase.Delete()
    conn.CloseConnection(True)
    Neuer_Datensatz = False
  End Function
  Function Add_New() As Integer
    ' Unlike Personal.Add_New, no key is fetched here; the returned value is whatever
    ' iPersonal_BerechtigungNr holds after Insert.
    Me.iBerechtigungNr = 0
    Me.iPersonalNr = 0
    Me.sBeschreibung = ""
    Me.iSequenz = 1
    Me.bAktiv = True
    Me.daErstellt_am = Now
    Me.daMutiert_am = Now
    Me.iMutierer = Mitarbeiternr
    cpMainConnectionProvider = conn
    Try
      conn.OpenConnection()
      Me.Insert()
      conn.CloseConnection(True)
    Catch ex As Exception
      ' An insert failure is shown in a message box and then rethrown, so Neuer_Datensatz is not
      ' set.
      MsgBox(ex.Message)
      Throw
    End Try

    Neuer_Datensatz = True
    Return Me.iPersonal_BerechtigungNr.Value
  End Function
  ''' <summary>
  ''' Set_ObjektNr1 and Set_ObjektNr2 fill the personnel side and the Berechtigung side of the pair;
  ''' Set_KeyField sets the row key that Save_Data and the delete methods use when no number is
  ''' passed.
  ''' </summary>
  Sub Set_ObjektNr1(ByVal Keyvalue As Integer)
    Me.iPersonalNr = Keyvalue
  End Sub
  Sub Set_ObjektNr2(ByVal keyvalue As Integer)
    Me.iBerechtigungNr = keyvalue
  End Sub
  Sub Set_KeyField(ByVal keyvalue As Integer)
    Me.iPersonal_BerechtigungNr = keyvalue
  End Sub
  Function Get_KeyValue() As Integer
    Return Me.iPersonal_BerechtigungNr.Value
  End Function


End Class
