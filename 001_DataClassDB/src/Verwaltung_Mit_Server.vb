''' <summary>
''' Manages rows of the Verwaltung_Mit_Server table, which hold two object numbers,
''' iVerwaltung_MitNr and iServerNr, set through Set_ObjektNr1 and Set_ObjektNr2. Load, save, copy,
''' deactivate and delete follow the same open-call-close pattern on conn, and every write is
''' stamped with Mitarbeiternr and Now. Add_New differs from the copy path: it draws no key from the
''' key table and returns whatever iVerwaltung_Mit_ServerNr holds after Insert.
''' </summary>
Public Class Verwaltung_Mit_Server
    Inherits DB.clsVerwaltung_Mit_Server

    Public daten As New DataTable
    Public Neuer_Datensatz As Boolean = False

    Private mMutierer As String
    Public Property MutiererText() As String
        Get
            Return mMutierer
        End Get
        Set(ByVal value As String)
            mMutierer = value
        End Set
    End Property

    Public Mitarbeiterdaten As New DataTable

    Public Sub Dispose()
        MyBase.Dispose()
        Try

        Catch ex As Exception

        End Try
    End Sub

    Public Function Get_Mutierer(ByVal nr As Integer) As String
        '------------------------------------------------------
        Dim mit As DB.clsMitarbeiter = New DB.clsMitarbeiter
        Dim t As New DataTable
        mit.cpMainConnectionProvider = conn
        mit.iMitarbeiternr = nr
        t = mit.SelectOne


        If t.Rows.Count = 0 Then
            Get_Mutierer = "{" & nr.ToString & "}"
        Else
            Get_Mutierer = mit.sName.ToString & " " & mit.sVorname.ToString & ", " & mit.sTgnummer.ToString
        End If

        mit.Dispose()
        t.Dispose()
    End Function

    Public Function Get_Data(ByVal Nr As Integer)
        Me.cpMainConnectionProvider = conn
        Me.iVerwaltung_Mit_ServerNr = Nr
        conn.OpenConnection()
        daten = Me.SelectOne
        conn.CloseConnection(True)

        Try

        Catch ex As Exception

        End Try

        Me.MutiererText = Get_Mutierer(Me.iMutierer.Value)
    End Function

    Public Function Save_Data() As Integer
        Me.cpMainConnectionProvider = conn
        Me.iMutierer = Mitarbeiternr
        Me.daMutiert_am = Now
        conn.OpenConnection()
        Me.Update()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    Public Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If

        Dim KeyTabelle As DB.clsMyKey_Tabelle = New DB.clsMyKey_Tabelle
        Dim NeuerKey As Long

        KeyTabelle.cpMainConnectionProvider = conn
        ' Unlike Add_New, a copy draws a fresh key under Verwaltung_Mit_Server.
        NeuerKey = KeyTabelle.get_dbkey("Verwaltung_Mit_Server")
        KeyTabelle.Dispose()

        Me.cpMainConnectionProvider = conn

        Me.iVerwaltung_Mit_ServerNr = NeuerKey
        Me.daErstellt_am = Now
        Me.daMutiert_am = Now
        Me.iMutierer = Mitarbeiternr
        conn.OpenConnection()
        Me.Insert()
        conn.CloseConnection(True)
        Neuer_Datensatz = True
        Return CInt(NeuerKey)
    End Function

    Public Function Delete_Data(Optional ByVal Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If

        ' Only an active row is deactivated and updated, and an inactive row is left as it is.
        If Me.bAktiv.Value = False Then

        Else
            Me.cpMainConnectionProvider = conn
            Me.bAktiv = False
            Me.daMutiert_am = Now
            Me.iMutierer = Mitarbeiternr
            conn.OpenConnection()
            Me.Update()
            conn.CloseConnection(True)
            Neuer_Datensatz = False
        End If
    End Function


    ''' <summary>
    ''' Physical delete of the row with the current key, whereas Delete_Data only deactivates it.
    ''' </summary>
    Public Overloads Function Delete(Optional ByVal Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If
        Me.cpMainConnectionProvider = conn
        conn.OpenConnection()
        MyBase.Delete()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    Public Function Add_New() As Integer
        ' Both object numbers are reset to 0 here, so values given through Set_ObjektNr1 or
        ' Set_ObjektNr2 before this call are lost. Setting them afterwards and calling Save_Data
        ' writes them to the row.
        Me.iServerNr = 0
        Me.iVerwaltung_MitNr = 0
        Me.sBeschreibung = ""
        Me.iSequenz = 1
        Me.bAktiv = True
        Me.daErstellt_am = Now
        Me.daMutiert_am = Now
        Me.iMutierer = Mitarbeiternr
        Me.cpMainConnectionProvider = conn
        ' A failed insert shows its message in a box and then rethrows the same exception with its
        ' stack trace intact. Neuer_Datensatz is left unchanged on that path.
        Try
            conn.OpenConnection()
            Me.Insert()
            conn.CloseConnection(True)
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try

        Neuer_Datensatz = True
        ' The key is read from the field after Insert, so it is whatever the insert or an earlier
        ' Set_KeyField left there.
        Return Me.iVerwaltung_Mit_ServerNr.Value
    End Function

    ''' <summary>
    ''' Sets the Verwaltung_Mit number of this row, which reaches the database on the next Save_Data
    ''' or insert.
    ''' </summary>
    Public Sub Set_ObjektNr1(ByVal Keyvalue As Integer)
        Me.iVerwaltung_MitNr = Keyvalue
    End Sub

    Public Sub Set_ObjektNr2(ByVal keyvalue As Integer)
        Me.iServerNr = keyvalue
    End Sub

    ''' <summary>
    ''' Chooses which row Save_Data, Delete_Data or Delete acts on, without loading that row first.
    ''' </summary>
    Public Sub Set_KeyField(ByVal keyvalue As Integer)
        Me.iVerwaltung_Mit_ServerNr = keyvalue
    End Sub

    Public Function Get_KeyValue() As Integer
        Return Me.iVerwaltung_Mit_ServerNr.Value
    End Function

End Class
