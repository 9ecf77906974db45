''' <summary>
''' Reads and writes one row that ties a personnel number (iPersonalNr) to a function position
''' number (iFunktionStelleNr), using the fields of the base row class. Every database call points
''' cpMainConnectionProvider at conn, opens it, runs the base SelectOne, Insert, Update or Delete,
''' and then closes it. Get_Data loads a row and resolves who last changed it. The write methods
''' stamp iMutierer with Mitarbeiternr and the time before writing. Update_Data turns a checkbox
''' state into an insert, a deactivation or nothing.
''' </summary>
Public Class Personal_FunktionStelle
    Inherits DB.clsPersonal_FunktionStelle

    ' Funktionstellen Zuordnung zum Bearbeitungszeitpunkt
    Public daten As New DataTable
    ''' <summary>
    ''' Create_Copy and Add_New set this to True, and Save_Data and Delete set it to False, so
    ''' callers can tell whether the row was just inserted.
    ''' </summary>
    Public Neuer_Datensatz As Boolean
    Public Mitarbeiterdaten As New DataTable

    Private mMutierer As String
    Public Property MutiererText() As String
        Get
            Return mMutierer
        End Get
        Set(value As String)
            mMutierer = value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Because it is declared Shadows, a call through a base-class reference runs the base Dispose
    ''' and not this one.
    ''' </summary>
    Public Shadows Sub Dispose()

        ' Call the Dispose method of the base class.
        MyBase.Dispose()

        Try
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Builds "Name Vorname, Tgnummer" from a separate employee lookup. If no row matches, for
    ''' example nr = 42, the result is "{42}" so the raw number still shows.
    ''' </summary>
    Public Function Get_Mutierer(ByVal nr As Integer) As String
        Dim MAdaten As New _DataClass.DB.clsMitarbeiter
        Dim Data1 As New DataTable
        With MAdaten
            .cpMainConnectionProvider = conn
            .iMitarbeiternr = nr
            Data1 = .SelectOne
            If Data1.Rows.Count = 0 Then
                Get_Mutierer = "{" & nr.ToString & "}"
            Else
                Get_Mutierer = .sName.ToString & " " & .sVorname.ToString & ", " & .sTgnummer.ToString
            End If
            .Dispose()
            Data1.Dispose()
        End With
    End Function

    ''' <summary>
    ''' Fills daten and the base fields from the row with key Nr, then sets MutiererText from the
    ''' employee number in iMutierer.
    ''' </summary>
    Public Shadows Function Get_Data(ByVal Nr As Integer)
        cpMainConnectionProvider = conn
        With Me
            .iPersonal_FunktionStelleNr = Nr
            conn.OpenConnection()
            daten = .SelectOne
            conn.CloseConnection(True)
        End With

        Try
        Catch ex As Exception
        End Try

        With Me
            MutiererText = .Get_Mutierer(iMutierer.Value)
        End With
    End Function

    Public Shadows Function Save_Data() As Integer

        cpMainConnectionProvider = conn
        With Me
            .iMutierer = Mitarbeiternr
            .daMutiert_am = Now
            conn.OpenConnection()
            .Update()
            conn.CloseConnection(True)
        End With
        Neuer_Datensatz = False

    End Function

    ''' <summary>
    ''' Inserts a row under a fresh key from the key table and returns that key. With a nonzero
    ''' Basenr, that row is loaded first and its person, position and text are copied. With 0, the
    ''' values already in the object are copied.
    ''' </summary>
    Public Shadows Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer

        ' hat eine Nummer als Vorlage übergeben worden
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If

        ' neue Nummer holen
        Dim NeuerKey As Long
        Dim KeyTabelle As New _DataClass.DB.clsMyKey_Tabelle
        With KeyTabelle
            .cpMainConnectionProvider = conn
            NeuerKey = .get_dbkey("Personal_Funktionstelle")
            .Dispose()
        End With

        cpMainConnectionProvider = conn
        With Me
            .iPersonal_FunktionStelleNr = NeuerKey
            .daErstellt_am = Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
            conn.OpenConnection()
            .Insert()
            conn.CloseConnection(True)
        End With

        Neuer_Datensatz = True

        Return NeuerKey

    End Function

    ''' <summary>
    ''' Soft delete: sets bAktiv to False and updates the row. A row that is already inactive is
    ''' left alone, so its change stamp stays as it was.
    ''' </summary>
    Public Shadows Function Delete_Data(Optional ByVal Basenr As Integer = 0) As Integer

        'Kopfdaten aktualisieren
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If

        If bAktiv.Value = False Then
            Exit Function
        End If

        cpMainConnectionProvider = conn
        With Me
            .bAktiv = False
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
            conn.OpenConnection()
            .Update()
            conn.CloseConnection(True)
            Neuer_Datensatz = False

        End With

    End Function

    ''' <summary>
    ''' Removes the row physically, unlike Delete_Data, which only deactivates it.
    ''' </summary>
    Public Shadows Function Delete(Optional ByVal Basenr As Integer = 0) As Integer

        'Kopfdaten aktualisieren
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If

        cpMainConnectionProvider = conn
        With Me
            conn.OpenConnection()
            MyBase.Delete()
            conn.CloseConnection(True)
            Neuer_Datensatz = False
        End With

    End Function

    ''' <summary>
    ''' Inserts a blank active row with zero numbers, empty text and sequence 1, and returns the key
    ''' field as it stands after Insert. The caller then sets the real numbers and calls Save_Data.
    ''' </summary>
    Public Shadows Function Add_New() As Integer
        With Me
            .iFunktionStelleNr = 0
            .iPersonalNr = 0
            .sBeschreibung = ""
            .iSequenz = 1
            .bAktiv = True
            .daErstellt_am = Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
            cpMainConnectionProvider = conn
            Try
                conn.OpenConnection()
                .Insert()
                conn.CloseConnection(True)
            Catch ex As Exception
                ' An insert error is shown, then passed on to the caller.
                MsgBox(ex.Message)
                Throw
            End Try

            Neuer_Datensatz = True

            Add_New = .iPersonal_FunktionStelleNr.Value
        End With

    End Function

    Public Sub Set_ObjektNr1(ByVal Keyvalue As Integer)
        iPersonalNr = Keyvalue
    End Sub

    Public Sub Set_ObjektNr2(ByVal keyvalue As Integer)
        iFunktionStelleNr = keyvalue
    End Sub

    Public Overloads Sub Set_KeyField(ByVal keyvalue As Integer)
        iPersonal_FunktionStelleNr = keyvalue
    End Sub

    Public Function Get_KeyValue() As Integer
        Get_KeyValue = iPersonal_FunktionStelleNr.Value
    End Function

    Public Function Update_Data(ByVal Key As Integer, ByVal Personalnr As Integer, ByVal funktionstellenr As Integer, ByVal checked As Boolean) As Integer

        ' Key -1 means no row exists yet. For Key 57 with checked False, row 57 is deactivated.
        ' For Key -1 with checked True, a blank row is inserted, then filled in and updated.
        If Key <> -1 And checked = True Then
            ' alles ok
        ElseIf Key <> -1 And checked = False Then
            ' löschen wenn vorhanden
            Me.Delete_Data(Key)
        ElseIf Key = -1 And checked = True Then
            ' neuer Datensatz
            Me.Add_New()
            Me.iFunktionStelleNr = funktionstellenr
            Me.iPersonalNr = Personalnr
            Me.Save_Data()
        Else
            ' nix tun -1 und false
        End If

    End Function

End Class
