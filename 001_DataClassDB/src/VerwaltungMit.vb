' Adds record-level operations to the Verwaltung_mit table class: loading a row by number, saving,
' copying under a new key, deactivating, physically deleting and inserting a default row. Every
' database step sets cpMainConnectionProvider to conn, opens it, makes one base call and closes it
' again. Keys for new rows are drawn from clsMyKey_Tabelle under Verwaltung_Mit. Every write
' records Mitarbeiternr as the last editor and the current time as the change date.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Public Class VerwaltungMit
    Inherits DB.clsVerwaltung_mit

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

    ''' <summary>
    ''' Returns "Name Vorname, Tgnummer" when the employee exists and otherwise the number in
    ''' braces, so 7 gives "{7}". The helper object and its table are both disposed before the
    ''' method returns.
    ''' </summary>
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
        Me.iVerwaltung_mitNr = Nr
        conn.OpenConnection()
        ' daten keeps the table that SelectOne returns, while later saves and copies work from the
        ' record fields.
        daten = Me.SelectOne
        conn.CloseConnection(True)

        Try

        Catch ex As Exception

        End Try

        Me.MutiererText = Get_Mutierer(Me.iMutierer.Value)
    End Function

    ''' <summary>
    ''' Writes the current field values back to the row that the key set by Get_Data or Add_New
    ''' identifies.
    ''' </summary>
    Public Function Save_Data() As Integer
        Me.cpMainConnectionProvider = conn
        Me.iMutierer = Mitarbeiternr
        Me.daMutiert_am = Now
        conn.OpenConnection()
        Me.Update()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    ''' <summary>
    ''' For Basenr 5, Get_Data(5) loads row 5. A newly drawn key, say 12, then replaces the number,
    ''' the dates and editor are refreshed, the row is inserted and 12 is returned.
    ''' </summary>
    Public Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If

        Dim KeyTabelle As DB.clsMyKey_Tabelle = New DB.clsMyKey_Tabelle
        Dim NeuerKey As Long

        KeyTabelle.cpMainConnectionProvider = conn
        NeuerKey = KeyTabelle.get_dbkey("Verwaltung_Mit")
        KeyTabelle.Dispose()

        Me.cpMainConnectionProvider = conn

        Me.iVerwaltung_mitNr = NeuerKey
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

        ' Rows that are already inactive are skipped, so a second call changes nothing.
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
    ''' Hard delete of the row identified by the current iVerwaltung_mitNr, after Basenr is loaded
    ''' when it is nonzero.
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
        '------------------------------------------------------
        Dim KeyTabelle As DB.clsMyKey_Tabelle = New DB.clsMyKey_Tabelle
        Dim NeuerKey As Long

        KeyTabelle.cpMainConnectionProvider = conn
        NeuerKey = KeyTabelle.get_dbkey("Verwaltung_Mit")
        KeyTabelle.Dispose()

        iVerwaltung_mitNr = NeuerKey
        sBeschreibung = ""
        sBezeichnung = ""
        iSequenz = 0
        bAktiv = True
        daErstellt_am = Now
        daMutiert_am = Now
        iMutierer = Mitarbeiternr


        Me.cpMainConnectionProvider = conn
        iParentID = 0
        conn.OpenConnection()
        Me.Insert()
        conn.CloseConnection(True)

        Neuer_Datensatz = True
        ' Returns the drawn key narrowed to Integer, and CInt throws for keys above
        ' Integer.MaxValue.
        Return CInt(NeuerKey)
    End Function


    Public Function Get_Keyvalue() As Integer
        Return Me.iVerwaltung_mitNr.Value
    End Function

End Class
