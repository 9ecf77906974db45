''' <summary>
''' Manages rows that link a Verwaltung_Mit entry to a FunktionStelle, layering load, save, copy,
''' soft delete and hard delete over the inherited SelectOne, Update, Insert and Delete. Before each
''' database call, cpMainConnectionProvider is set to conn, and the connection is opened just for
''' that call and closed afterwards. Get_Data loads the fields and daten, then resolves the stored
''' editor number to readable text. Create_Copy, Delete_Data and Delete call Get_Data first when a
''' nonzero base number is passed. Inserts and updates record the current employee number and time.
''' </summary>
Public Class Verwaltung_Mit_FunktionStelle
    Inherits DB.clsVerwaltung_Mit_FunktionStelle


    ''' <summary>
    ''' Result table of the most recent Get_Data, overwritten on every load.
    ''' </summary>
    Public daten As New DataTable
    ''' <summary>
    ''' True after the insert in Create_Copy or Add_New, and False once Save_Data, Delete_Data or
    ''' Delete has written.
    ''' </summary>
    Public Neuer_Datensatz As Boolean = False

    Public Mitarbeiterdaten As New DataTable


    Private mMutierer As String
    ''' <summary>
    ''' Readable name of the last editor, set by Get_Data from Get_Mutierer.
    ''' </summary>
    Property MutiererText() As String
        Get
            Return mMutierer
        End Get
        Set(ByVal value As String)
            mMutierer = value
        End Set
    End Property

    Sub Dispose()

        MyBase.Dispose()

        Try


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Queries employee nr through its own clsMitarbeiter using conn, which it does not open
    ''' itself. If no row is found, the result is the number in braces, so 12 gives "{12}".
    ''' </summary>
    Function Get_Mutierer(ByVal nr As Integer) As String


        Dim dt As New DataTable
        Dim Mitarbeiter As New DB.clsMitarbeiter 'Neue Klasse aufrufen
        dt = New DataTable
        Mitarbeiter.cpMainConnectionProvider = conn

        With Mitarbeiter
            .iMitarbeiternr = nr
            dt = Mitarbeiter.SelectOne()


            If dt.Rows.Count = 0 Then
                Get_Mutierer = "{" & nr.ToString & "}"

            Else

                ' Reads the fields SelectOne filled and joins them as "sName sVorname, sTgnummer".
                Get_Mutierer = .sName.ToString & " " & .sVorname.ToString & ", " & .sTgnummer.ToString

            End If

        End With
        Mitarbeiter.Dispose()
        dt.Dispose()

    End Function

    ''' <summary>
    ''' Setting the key first makes SelectOne load record Nr into the inherited fields and daten.
    ''' The connection is closed before the editor text is looked up.
    ''' </summary>
    Function Get_Data(Nr As Integer)
        cpMainConnectionProvider = conn


        With Me
            .iVerwaltung_Mit_FunktionStelleNr = Nr


            conn.OpenConnection()
            daten = SelectOne()
            conn.CloseConnection(True)
        End With

        Try

        Catch ex As Exception

        End Try

        MutiererText = Get_Mutierer(iMutierer.Value)

    End Function


    ''' <summary>
    ''' The editor and change time are stamped before Update, so the row stores them with all
    ''' currently loaded values.
    ''' </summary>
    Function Save_Data() As Integer
        cpMainConnectionProvider = conn

        With Me
            .iMutierer = Mitarbeiternr
            .daMutiert_am = Now
            conn.OpenConnection()
            Update()
            conn.CloseConnection(True)

            Neuer_Datensatz = False

        End With

    End Function

    ''' <summary>
    ''' A nonzero Basenr loads the source first, so all fields but the key and stamps carry over;
    ''' with 0, the in-memory fields are inserted as they are.
    ''' </summary>
    Function Create_Copy(Optional Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If

        Dim KeyTabelle As New DB.clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = conn
        ' The key table hands out a fresh key under this table's name, which replaces the loaded
        ' key so that Insert creates a separate row.
        Dim NeuerKey As Long = KeyTabelle.get_dbkey("Verwaltung_Mit_FunktionStelle")

        KeyTabelle.Dispose()
        cpMainConnectionProvider = conn

        With Me
            .iVerwaltung_Mit_FunktionStelleNr = NeuerKey
            .daErstellt_am = DateAndTime.Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr

            conn.OpenConnection()
            Insert()
            conn.CloseConnection(True)

            Neuer_Datensatz = True
        End With

        Return NeuerKey
    End Function

    ''' <summary>
    ''' Soft delete that clears bAktiv and keeps the row. If the record is already inactive, it
    ''' returns immediately with 0 and writes nothing.
    ''' </summary>
    Function Delete_Data(Optional Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If

        With Me
            If Not .bAktiv.Value Then Exit Function
            cpMainConnectionProvider = conn

            .bAktiv = False 'läuschen
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr

            conn.OpenConnection()
            Update()
            conn.CloseConnection(True)

            Neuer_Datensatz = False
        End With

    End Function


    ''' <summary>
    ''' Permanently removes the row for the loaded key through the inherited Delete.
    ''' </summary>
    Function Delete(Optional Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If
        cpMainConnectionProvider = conn

        With Me
            conn.OpenConnection()
            MyBase.Delete()

            conn.CloseConnection(True)
        End With
        Neuer_Datensatz = False

    End Function


    ''' <summary>
    ''' Inserts defaults (link numbers 0, empty description, sequence 1, active) and returns the key
    ''' field as it stands after Insert.
    ''' </summary>
    Function Add_New() As Integer

        With Me
            .iFunktionStelleNr = 0
            .iVerwaltung_MitNr = 0

            .sBeschreibung = ""
            .iSequenz = 1
            .bAktiv = True

            .daErstellt_am = Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr

            cpMainConnectionProvider = conn


            ' An insert error is shown, then passed on to the caller.
            Try

                conn.OpenConnection()
                Insert()
                conn.CloseConnection(True)


            Catch ex As Exception
                MsgBox(ex.Message)
                Throw

            End Try

            ' Runs only after a successful Insert, because the handler rethrows.
            Neuer_Datensatz = True

        End With
        Return iVerwaltung_Mit_FunktionStelleNr.Value

    End Function

    ''' <summary>
    ''' Set_ObjektNr1 and Set_ObjektNr2 set the two link fields that Add_New leaves at 0. Only
    ''' memory changes until Save_Data is called.
    ''' </summary>
    Sub Set_ObjektNr1(ByVal Keyvalue As Integer)

        With Me
            .iVerwaltung_MitNr = Keyvalue
        End With

    End Sub
    Sub Set_ObjektNr2(ByVal keyvalue As Integer)
        With Me
            .iFunktionStelleNr = keyvalue
        End With
    End Sub
    ''' <summary>
    ''' Sets the key for the next SelectOne, Update or Delete without reading the record.
    ''' </summary>
    Sub Set_KeyField(ByVal keyvalue As Integer)
        With Me
            .iVerwaltung_Mit_FunktionStelleNr = keyvalue
        End With
    End Sub
    Function Get_KeyValue() As Integer
        Return iVerwaltung_Mit_FunktionStelleNr.Value
    End Function

End Class
