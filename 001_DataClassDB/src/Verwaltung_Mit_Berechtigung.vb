''' <summary>
''' Wraps the record class for the link between a Verwaltung_mit entry and a Berechtigung, adding
''' load, save, copy, soft delete and hard delete on top of the inherited SelectOne, Update, Insert
''' and Delete. Each database method first points cpMainConnectionProvider at conn, then opens and
''' closes that connection around a single call. Get_Data fills the inherited fields and daten, then
''' turns the last editor's number into display text. Create_Copy, Delete_Data and Delete reuse
''' Get_Data when given a nonzero base number. Every insert and update stamps the editor number and
''' change time.
''' </summary>
Public Class Verwaltung_Mit_Berechtigung
    Inherits DB.clsVerwaltung_mit_Berechtigung


    ''' <summary>
    ''' Holds the table returned by the last Get_Data call and is replaced on each load.
    ''' </summary>
    Public daten As New DataTable
    ''' <summary>
    ''' Set True after the insert in Create_Copy or Add_New, and False after Save_Data, Delete_Data
    ''' or Delete write.
    ''' </summary>
    Public Neuer_Datensatz As Boolean = False

    Public Mitarbeiterdaten As New DataTable


    Private mMutierer As String
    ''' <summary>
    ''' Display text for the last editor, filled by Get_Data through Get_Mutierer.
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
    ''' Looks up employee nr with a separate clsMitarbeiter on conn and does not open the connection
    ''' itself. When no row comes back, the number is returned in braces, so 57 gives "{57}".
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

                ' SelectOne has filled the employee fields, so the text takes the form "sName
                ' sVorname, sTgnummer".
                Get_Mutierer = .sName.ToString & " " & .sVorname.ToString & ", " & .sTgnummer.ToString

            End If

        End With
        Mitarbeiter.Dispose()
        dt.Dispose()

    End Function

    ''' <summary>
    ''' The key is set before SelectOne so that the inherited fields and daten describe record Nr.
    ''' The connection is closed again before Get_Mutierer runs.
    ''' </summary>
    Function Get_Data(Nr As Integer)
        cpMainConnectionProvider = conn


        With Me
            .iVerwaltung_mit_BerechtigungNr = Nr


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
    ''' The editor number and time are stamped before Update, so the stored row records who changed
    ''' it last along with whatever field values are loaded.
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
    ''' With a nonzero Basenr the source record is loaded first, so every field except the key and
    ''' the stamps carries over; with 0, the fields already in memory are inserted.
    ''' </summary>
    Function Create_Copy(Optional Basenr As Integer = 0) As Integer
        If Basenr <> 0 Then
            Get_Data(Basenr)
        End If

        Dim KeyTabelle As New DB.clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = conn
        ' The new key comes from the key table under this table's name and replaces the loaded
        ' key, so Insert adds a row instead of colliding with the source.
        Dim NeuerKey As Long = KeyTabelle.get_dbkey("Verwaltung_Mit_Berechtigung")

        KeyTabelle.Dispose()
        cpMainConnectionProvider = conn

        With Me
            .iVerwaltung_mit_BerechtigungNr = NeuerKey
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
    ''' Soft delete: the row stays and only bAktiv is cleared. A record that is already inactive
    ''' returns at once with no update and the default result 0.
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
    ''' Removes the row for the loaded key through the inherited Delete instead of marking it
    ''' inactive.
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
    ''' Inserts a record with both link numbers 0, an empty description, sequence 1 and active set,
    ''' and returns the key field as it stands after Insert.
    ''' </summary>
    Function Add_New() As Integer

        With Me
            .iBerechtigungNr = 0
            .iVerwaltung_mitNr = 0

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

            ' Reached only when Insert succeeded, since the handler above rethrows.
            Neuer_Datensatz = True

        End With
        Return iVerwaltung_mit_BerechtigungNr.Value

    End Function

    ''' <summary>
    ''' Set_ObjektNr1 and Set_ObjektNr2 fill the two link fields that Add_New zeroes. They change
    ''' memory only, so Save_Data is needed to store them.
    ''' </summary>
    Sub Set_ObjektNr1(ByVal Keyvalue As Integer)

        With Me
            .iVerwaltung_mitNr = Keyvalue
        End With

    End Sub
    Sub Set_ObjektNr2(ByVal keyvalue As Integer)
        With Me
            .iBerechtigungNr = keyvalue
        End With
    End Sub
    ''' <summary>
    ''' Sets the key for the next SelectOne, Update or Delete without loading the record.
    ''' </summary>
    Sub Set_KeyField(ByVal keyvalue As Integer)
        With Me
            .iVerwaltung_mit_BerechtigungNr = keyvalue
        End With
    End Sub
    Function Get_KeyValue() As Integer
        Return iVerwaltung_mit_BerechtigungNr.Value
    End Function

End Class
