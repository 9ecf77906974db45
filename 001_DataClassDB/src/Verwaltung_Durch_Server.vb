' Handles one row of the Verwaltung_Durch_Server table linking an iVerwaltung_DurchNr to an
' iServerNr, building on clsVerwaltung_Durch_Server for the fields and database calls. A row is
' loaded with Get_Data or started with Add_New or Create_Copy, its fields or two links are
' adjusted, and it is written with Save_Data; Delete_Data deactivates it and Delete removes it.
' Each of these methods sets the base to conn and opens it only for the duration of its one base
' call. MutiererText holds the readable form of iMutierer after a load.
Imports System.Data.SqlClient
Imports _DataClass.IClassIntegration


Public Class Verwaltung_Durch_Server
    Inherits clsVerwaltung_Durch_Server
    Public daten As New DataTable
    Public Neuer_Datensatz As Boolean = False
    Public Mitarbeiterdaten As New DataTable
    Private mMutierer As String
    ''' <summary> Mutierer als Text für Anzeige </summary>
    Public Property MutiererText As String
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

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Get Mutierdaten
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks>Mutierer bestehend aus NAME, VORNAME, TGNUMMER</remarks>
    Public Function Get_Mutierer(ByVal nr As Integer) As String
        Dim ds As DataTable
        Dim clMitarbeiter As New DB.clsMitarbeiter
        ds = New DataTable
        clMitarbeiter.cpMainConnectionProvider = conn
        With clMitarbeiter
            .iMitarbeiternr = nr
            ds = .SelectOne
            ' SelectOne on the DB.clsMitarbeiter record tells whether nr exists; the result table
            ' is only checked for rows, and the text itself comes from the record's fields.
            If ds.Rows.Count = 0 Then
                Get_Mutierer = "{" & nr.ToString & "}"
            Else
                Get_Mutierer = .sName.ToString & " " & .sVorname.ToString & ", " & .sTgnummer.ToString
            End If
        End With
        clMitarbeiter.Dispose()
        ds.Dispose()
    End Function
    Public Function Get_Data(ByVal Nr As Integer)
        Me.cpMainConnectionProvider = conn

        Me.iVerwaltung_Durch_ServerNr = Nr
        conn.OpenConnection()
        Me.daten = Me.SelectOne
        conn.CloseConnection(True)
        Try

        Catch ex As Exception

        End Try
        ' Runs after every load, so MutiererText follows the row in daten rather than
        ' Mitarbeiternr.
        MutiererText = Get_Mutierer(Me.iMutierer.Value)
    End Function
    Public Function Save_Data() As Integer
        Me.cpMainConnectionProvider = conn

        Me.iMutierer = Mitarbeiternr
        Me.daMutiert_am = Now()
        conn.OpenConnection()
        Me.Update()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function
    Public Function Create_Copy(Optional Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If
        Dim NeuerKey As Long
        ' The new key comes from get_dbkey with this table name, so a copy does not reuse the
        ' source row's number; the creation and change times are reset as well.
        Dim KeyTabelle As New DB.clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = conn
        NeuerKey = KeyTabelle.get_dbkey("Verwaltung_Durch_Server")
        KeyTabelle.Dispose()
        Me.cpMainConnectionProvider = conn

        Me.iVerwaltung_Durch_ServerNr = NeuerKey
        Me.daErstellt_am = Now()
        Me.daMutiert_am = Now()
        Me.iMutierer = Mitarbeiternr
        conn.OpenConnection()
        Me.Insert()
        conn.CloseConnection(True)
        Neuer_Datensatz = True

        Return NeuerKey
    End Function

    Public Function Delete_Data(Optional Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If
        ' An already inactive row returns at once without an update, so a second call changes
        ' neither daMutiert_am nor iMutierer.
        If Me.bAktiv.Value = False Then
            Exit Function
        End If
        Me.cpMainConnectionProvider = conn

        Me.bAktiv = 0
        Me.daMutiert_am = Now()
        Me.iMutierer = Mitarbeiternr
        conn.OpenConnection()
        Me.Update()
        conn.CloseConnection(True)
        Neuer_Datensatz = False

    End Function
    Public Function Delete(Optional Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            ' With a Basenr the row is loaded first, so its key is the one removed; with 0 the
            ' currently held key is used.
            Get_Data(Basenr)
        End If
        Me.cpMainConnectionProvider = conn

        conn.OpenConnection()
        MyBase.Delete()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function
    ''' <summary>
    ''' Einfügen aktuellen Benutzerdatensatz
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Function Add_New() As Integer
        iServerNr = 0
        iVerwaltung_DurchNr = 0
        sBeschreibung = ""
        iSequenz = 1
        bAktiv = True
        daErstellt_am = Now()
        daMutiert_am = Now()
        iMutierer = Mitarbeiternr
        Me.cpMainConnectionProvider = conn

        ' An insert error is shown, then passed on to the caller.
        Try
            conn.OpenConnection()
            Me.Insert()
            conn.CloseConnection(True)
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
        Neuer_Datensatz = True
        ' Read back once Insert has run; the defaults above do not set this key.
        Return iVerwaltung_Durch_ServerNr.Value
    End Function

    Public Sub Set_ObjektNr1(ByVal Keyvalue As Integer)
        Me.iVerwaltung_DurchNr = Keyvalue
    End Sub

    Public Sub Set_ObjektNr2(ByVal keyvalue As Integer)
        ' Like Set_ObjektNr1, this only changes the field in memory; a later Save_Data stores it.
        Me.iServerNr = keyvalue
    End Sub

    Public Sub Set_KeyField(ByVal keyvalue As Integer)
        Me.iVerwaltung_Durch_ServerNr = keyvalue
    End Sub

    Public Function Get_KeyValue() As Integer
        Return Me.iVerwaltung_Durch_ServerNr.Value
    End Function

End Class
