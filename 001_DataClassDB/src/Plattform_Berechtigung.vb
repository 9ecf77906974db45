''' <summary>
''' Wraps the inherited record class for one platform-to-permission row and adds operations to load,
''' save, copy, deactivate, delete and insert it with defaults. Each database step sets the shared
''' conn as connection provider, opens it, runs the base SelectOne, Insert, Update or Delete and
''' closes it again. Every write stamps the modifier from Mitarbeiternr and the modification time
''' from Now. Save_Data, and the delete methods called with Basenr 0, act on whatever key and values
''' the inherited fields already hold, so load them with Get_Data or set them first.
''' </summary>
Public Class Plattform_Berechtigung
    Inherits clsPlattform_Berechtigung
    Public daten As New DataTable
    ''' <summary>
    ''' True after Create_Copy or Add_New inserts a row; Save_Data, Delete and a deactivating
    ''' Delete_Data set it back to False.
    ''' </summary>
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
    ''' Looks up the employee through clsMitarbeiter and builds name, space, first name, comma and
    ''' sTgnummer. When no row comes back, the number is wrapped in braces, so 42 gives "{42}".
    ''' </summary>
    Public Function Get_Mutierer(ByVal nr As Integer) As String
        Dim daten1 As DataTable
        Dim mit As New clsMitarbeiter
        daten1 = New DataTable
        mit.cpMainConnectionProvider = conn
        mit.iMitarbeiternr = New SqlTypes.SqlInt32(nr)
        daten1 = mit.SelectOne
        If daten1.Rows.Count = 0 Then
            Get_Mutierer = "{" & nr.ToString & "}"
        Else
            Get_Mutierer = mit.sName.ToString & " " & mit.sVorname.ToString & ", " & mit.sTgnummer.ToString
        End If
        mit.Dispose()
        daten1.Dispose()
    End Function
    ''' <summary>
    ''' Loads the row with key Nr into daten and the inherited fields, then turns the stored
    ''' modifier number into MutiererText.
    ''' </summary>
    Public Function Get_Data(Nr As Integer)
        Me.cpMainConnectionProvider = conn

        Me.iPlattform_BerechtigungNr = New SqlTypes.SqlInt32(Nr)
        Call conn.OpenConnection()
        daten = Me.SelectOne()
        Call conn.CloseConnection(True)
        Try
        Catch ex As Exception

        End Try

        Me.MutiererText = Me.Get_Mutierer(Me.iMutierer.Value)
    End Function
    Public Function Save_Data() As Integer
        Me.cpMainConnectionProvider = conn
        Me.iMutierer = New SqlTypes.SqlInt32(Mitarbeiternr)
        Me.daMutiert_am = New SqlTypes.SqlDateTime(Now)
        Call conn.OpenConnection()
        Me.Update()
        Call conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function
    ''' <summary>
    ''' With a nonzero Basenr the source row is loaded first, so Insert repeats its values under the
    ''' new key. With 0, the values already held are copied. CInt throws an OverflowException if the
    ''' Long key exceeds the Int32 range.
    ''' </summary>
    Public Function Create_Copy(Optional Basenr As Integer = 0) As Integer
        Dim NeuerKey As Long
        If Basenr <> 0 Then
            Call Me.Get_Data(Basenr)
        End If
        Dim KeyTabelle As New clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = conn
        NeuerKey = KeyTabelle.get_dbkey("Plattform_Berechtigung")
        KeyTabelle.Dispose()
        Me.cpMainConnectionProvider = conn
        Me.iPlattform_BerechtigungNr = New SqlTypes.SqlInt32(CInt(NeuerKey))
        Me.daErstellt_am = New SqlTypes.SqlDateTime(Now)
        Me.daMutiert_am = New SqlTypes.SqlDateTime(Now)
        Me.iMutierer = New SqlTypes.SqlInt32(Mitarbeiternr)
        Call conn.OpenConnection()
        Me.Insert()
        Call conn.CloseConnection(True)
        Neuer_Datensatz = True
        Return CInt(NeuerKey)
    End Function
    Public Function Delete_Data(Optional Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Call Me.Get_Data(Basenr)
        End If
        ' A record that is already inactive is left alone and no Update runs.
        If Me.bAktiv.Value = False Then
        Else
            Me.cpMainConnectionProvider = conn
            Me.bAktiv = New SqlTypes.SqlBoolean(False)
            Me.daMutiert_am = New SqlTypes.SqlDateTime(Now)
            Me.iMutierer = New SqlTypes.SqlInt32(Mitarbeiternr)
            Call conn.OpenConnection()
            Me.Update()
            Call conn.CloseConnection(True)
            Neuer_Datensatz = False
        End If
    End Function
    Public Function Delete(Optional Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Call Me.Get_Data(Basenr)
        End If
        Me.cpMainConnectionProvider = conn
        Call conn.OpenConnection()
        MyBase.Delete()
        Call conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function
    ''' <summary>
    ''' If Insert fails, the message is shown and the exception rethrown, so Neuer_Datensatz keeps
    ''' its old value.
    ''' </summary>
    Public Function Add_New() As Integer
        Me.iBerechtigungNr = 0
        Me.iPlattformNr = 0
        Me.sBeschreibung = New SqlTypes.SqlString("")
        Me.iSequenz = New SqlTypes.SqlInt32(1)
        Me.bAktiv = New SqlTypes.SqlBoolean(True)
        Me.daErstellt_am = New SqlTypes.SqlDateTime(Now)
        Me.daMutiert_am = New SqlTypes.SqlDateTime(Now)
        Me.iMutierer = New SqlTypes.SqlInt32(Mitarbeiternr)
        Me.cpMainConnectionProvider = conn
        Try
            Call conn.OpenConnection()
            Me.Insert()
            Call conn.CloseConnection(True)
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
        Neuer_Datensatz = True
        Return Me.iPlattform_BerechtigungNr.Value
    End Function
    Public Sub Set_ObjektNr1(ByVal Keyvalue As Integer)
        Me.iPlattformNr = New SqlTypes.SqlInt32(Keyvalue)

    End Sub
    Public Sub Set_ObjektNr2(ByVal keyvalue As Integer)
        Me.iBerechtigungNr = New SqlTypes.SqlInt32(keyvalue)

    End Sub
    Public Sub Set_KeyField(ByVal keyvalue As Integer)
        Me.iPlattform_BerechtigungNr = New SqlTypes.SqlInt32(keyvalue)
    End Sub
    Public Function Get_KeyValue() As Integer
        Return Me.iPlattform_BerechtigungNr.Value
    End Function

End Class
