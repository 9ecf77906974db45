''' <summary>
''' Represents a single Berechtigung_Server row tying a Berechtigung number to a Server number, with
''' load, save, copy, soft delete, hard delete and insert built on the inherited
''' DB.clsBerechtigung_Server calls. Each of these assigns Globals.conn as the connection provider
''' and opens and closes that shared connection around its one database call. Writing methods set
''' daMutiert_am to Now and iMutierer to Globals.Mitarbeiternr, and loading fills MutiererText from
''' that number.
''' </summary>
Public Class Berechtigung_Server
    Inherits DB.clsBerechtigung_Server
    Public daten As New DataTable
    ''' <summary>
    ''' True after Create_Copy or Add_New has inserted a row; Save_Data, Delete_Data and Delete set
    ''' it back to False.
    ''' </summary>
    Public Neuer_Datensatz As Boolean = False
    Public Mitarbeiterdaten As New DataTable
    Public Property MutiererText() As String
        Get
            Return m_MutiererText
        End Get
        Set(value As String)
            m_MutiererText = value
        End Set
    End Property
    Private m_MutiererText As String

    Sub Dispose()
        MyBase.Dispose()
        Try
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Diese Funktion liest den Mutierer aus der Datenbank
    ''' </summary>
    Function Get_Mutierer(ByVal nr As Integer) As String
        Dim MA As New DB.clsMitarbeiter
        Dim Daten As New DataTable
        MA.cpMainConnectionProvider = Globals.conn
        MA.iMitarbeiternr = nr
        Daten = MA.SelectOne

        ' With no employee row for the number, the label falls back to the number in braces, so 7
        ' becomes "{7}". Otherwise it reads "Name Vorname, Tgnummer" from the fields SelectOne
        ' left on MA.
        If Daten.Rows.Count = 0 Then
            Get_Mutierer = "{" & nr.ToString & "}"
        Else
            Get_Mutierer = MA.sName.ToString & " " & MA.sVorname.ToString & ", " & MA.sTgnummer.ToString
        End If
        MA.Dispose()
        Daten.Dispose()
    End Function
    ''' <summary>
    ''' Selects the row whose key is Nr into daten, then resolves the stored Mutierer number into
    ''' MutiererText with a second lookup through Get_Mutierer.
    ''' </summary>
    Public Function Get_Data(ByVal Nr As Integer) As Object
        ' Get Data from
        cpMainConnectionProvider = Globals.conn
        Me.iBerechtigung_ServerNr = Nr
        Globals.conn.OpenConnection()
        daten = Me.SelectOne
        Globals.conn.CloseConnection(True)

        Try

        Catch ex As Exception

        End Try
        Me.MutiererText = Get_Mutierer(Me.iMutierer.Value)
    End Function

    ''' <summary>
    ''' Updates the row under the current key after stamping the current employee and time, so the
    ''' key must already be set by a load or Set_KeyField.
    ''' </summary>
    Public Function Save_Data() As Integer

        cpMainConnectionProvider = Globals.conn
        Me.iMutierer = Globals.Mitarbeiternr
        Me.daMutiert_am = Now
        Globals.conn.OpenConnection()
        Me.Update()
        Globals.conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    ''' <summary>
    ''' With a nonzero Basenr the row is loaded first, so the insert repeats its Berechtigung,
    ''' Server and other fields under the new key drawn for "Berechtigung_Server". With 0, whatever
    ''' fields are already on the object are inserted.
    ''' </summary>
    Public Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If
        Dim KeyTabelle As New clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = Globals.conn
        Dim NeuerKey = KeyTabelle.get_dbkey("Berechtigung_Server")
        KeyTabelle.Dispose()
        cpMainConnectionProvider = Globals.conn
        Me.iBerechtigung_ServerNr = CInt(NeuerKey)
        Me.daErstellt_am = Now
        Me.daMutiert_am = Now
        Me.iMutierer = Globals.Mitarbeiternr
        Globals.conn.OpenConnection()
        Me.Insert()
        Globals.conn.CloseConnection(True)
        Neuer_Datensatz = True
        Return CInt(NeuerKey)
    End Function

    Public Function Delete_Data(Optional ByVal Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If
        ' Soft delete: an already inactive row returns at once without a write. An active one gets
        ' bAktiv False and is updated, so the row stays in the table.
        If Me.bAktiv.Value = False Then
            Exit Function
        Else
            cpMainConnectionProvider = Globals.conn
            Me.bAktiv = False
            Me.daMutiert_am = Now
            Me.iMutierer = Globals.Mitarbeiternr
            Globals.conn.OpenConnection()
            Me.Update()
            Globals.conn.CloseConnection(True)
            Neuer_Datensatz = False
        End If
    End Function
    ''' <summary>
    ''' Unlike Delete_Data, this removes the row for the current key through the base class Delete.
    ''' </summary>
    Public Function Delete(Optional ByVal Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If
        cpMainConnectionProvider = Globals.conn
        Globals.conn.OpenConnection()
        MyBase.Delete()
        Globals.conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    ''' <summary>
    ''' Starts from links 0 and 0, an empty description, sequence 1 and active, then inserts. It
    ''' returns the key value present after Insert.
    ''' </summary>
    Public Function Add_New() As Integer
        ' Insert New Data
        Me.iBerechtigungNr = 0
        Me.iServerNr = 0
        Me.sBeschreibung = ""
        Me.iSequenz = 1
        Me.bAktiv = True
        Me.daErstellt_am = Now
        Me.daMutiert_am = Now
        Me.iMutierer = Globals.Mitarbeiternr
        cpMainConnectionProvider = Globals.conn

        ' An insert error is shown, then passed on to the caller.
        Try
            Globals.conn.OpenConnection()
            Me.Insert()
            Globals.conn.CloseConnection(True)
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try

        Neuer_Datensatz = True
        Return Me.iBerechtigung_ServerNr.Value
    End Function

    ''' <summary>
    ''' Set_ObjektNr1 and Set_ObjektNr2 fill the Berechtigung and Server numbers, under the same
    ''' method names that Berechtigung_Plattform uses for its two link numbers.
    ''' </summary>
    Public Sub Set_ObjektNr1(ByVal Keyvalue As Integer)
        Me.iBerechtigungNr = Keyvalue

    End Sub

    Public Sub Set_ObjektNr2(ByVal keyvalue As Integer)
        Me.iServerNr = keyvalue
    End Sub


    Public Sub Set_KeyField(ByVal keyvalue As Integer)
        Me.iBerechtigung_ServerNr = keyvalue

    End Sub

    Public Function Get_KeyValue() As Integer

        Return Me.iBerechtigung_ServerNr.Value
    End Function

End Class
