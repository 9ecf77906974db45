''' <summary>
''' Keeps one FunktionStelle_Berechtigung row, holding an iFunktionstelleNr and an iBerechtigungNr,
''' in the inherited field properties, and adds load, save, copy, soft-delete and hard-delete steps
''' on top of them. Each step assigns conn as connection provider, opens it, runs one inherited
''' Insert, Update, Delete or SelectOne, and closes it again. Create_Copy, Delete_Data and Delete
''' call Get_Data first when given a nonzero number, so the fields hold that row before they are
''' changed. Every write stamps daMutiert_am with Now and iMutierer with Mitarbeiternr.
''' </summary>
Public Class FunktionStelle_Berechtigung
    Inherits clsFunktionstelle_Berechtigung

    Public daten As System.Data.DataTable = New DataTable

    ''' <summary>
    ''' Set True by Add_New and Create_Copy, and back to False by Save_Data, Delete_Data and Delete.
    ''' </summary>
    Public Neuer_Datensatz As Boolean = False 'Wenn bei Freigabe true diese Mutiert werden

    Private mMutierer As String

    Public Property MutiererText() As String
        Get
            Return mMutierer
        End Get
        Set(ByVal value As String)
            mMutierer = value
        End Set
    End Property

    Public Mitarbeiterdaten As DataTable = New DataTable() 'Nur zur identifizierung wenn gebraucht

    Public Sub Dispose()
        MyBase.Dispose()
        Try
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Reads employee nr through a separate clsMitarbeiter on the same conn without opening it. An
    ''' empty result yields the number in braces, so nr 42 gives "{42}"; otherwise the text is Name
    ''' Vorname, Tgnummer.
    ''' </summary>
    Public Function Get_Mutierer(ByVal nr As Integer) As String
        Dim Mitarbeiter As clsMitarbeiter = New clsMitarbeiter
        Dim data As DataTable = New DataTable

        Mitarbeiter.cpMainConnectionProvider = conn

        With Mitarbeiter
            .iMitarbeiternr = nr
            data = .SelectOne()
        End With
        'data holen
        If data.Rows.Count = 0 Then
            Get_Mutierer = "{" & nr.ToString & "}"
        Else
            With Mitarbeiter
                Get_Mutierer = .sName.ToString & " " & .sVorname.ToString & ", " & .sTgnummer.ToString
            End With
        End If
        Mitarbeiter.Dispose()
        data.Dispose()
    End Function

    Function Get_Data(ByVal Nr As Integer)
        Dim ex As Exception
        'Set Connection
        cpMainConnectionProvider = conn

        'Db Data connection
        With Me
            .iFunktionstelle_BerechtigungNr = Nr
            conn.OpenConnection()
            daten = .SelectOne
            conn.CloseConnection(True)

        End With
        Try

        Catch ex
        End Try
        ' Turns the iMutierer value now held by the object into the readable MutiererText.
        Me.MutiererText = Get_Mutierer(iMutierer.Value)
    End Function

    Function Save_Data() As Integer
        '***************
        '1. Connectionstring 
        '2. Parameter setzen
        '3. Key bekommen
        '4. Insert/Update/Delete aufrufen
        '**************
        Dim new_key As Integer


        '1.
        cpMainConnectionProvider = conn

        '2.
        With Me
            ' Only the audit stamps change here, and all other fields are written as the object
            ' holds them, so load with Get_Data or set the properties first.
            .iMutierer = Mitarbeiternr
            .daMutiert_am = Now
        End With

        '3.
        conn.OpenConnection()

        '4.
        Me.Update()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
        Return new_key
    End Function

    ''' <summary>
    ''' Duplicates a row under a fresh key from the key table. With a nonzero Basenr that row is
    ''' loaded first; otherwise the current field values are used. Only the key, both dates and
    ''' iMutierer are replaced before Insert.
    ''' </summary>
    Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer
        Dim NeuerKey As Long
        'Wenn die Basenummer angegeben ist
        If Not Basenr = 0 Then
            'Basisdaten beziehen daus Datenbank
            Get_Data(Basenr)
        End If

        'neuen Key holen 
        Dim KeyTabelle As clsMyKey_Tabelle
        KeyTabelle = New clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = conn
        NeuerKey = KeyTabelle.get_dbkey("FunktionStelle_Berechtigung")
        KeyTabelle.Dispose()

        '------------------------------------------------------------------------------------------------------------------
        'Copy after Schema here
        '------------------------------------------------------------------------------------------------------------------
        cpMainConnectionProvider = conn
        'Load new data to Class
        With Me

            .iFunktionstelle_BerechtigungNr = NeuerKey
            .daErstellt_am = Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
        End With
        conn.OpenConnection()
        'insert the copy
        Me.Insert()
        conn.CloseConnection(True)
        Neuer_Datensatz = True
        Return NeuerKey
    End Function

    Public Function Delete_Data(Optional ByVal Basenr As Integer = 0) As Integer
        If Not Basenr = 0 Then
            Get_Data(Basenr)
        End If
        ' An already inactive row is left as it is, so repeated calls do not restamp it.
        If bAktiv.Value = False Then Exit Function
        cpMainConnectionProvider = conn
        'Addresse als gelöscht taggen
        With Me
            .bAktiv = False
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
        End With
        conn.OpenConnection()
        Me.Update()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    ''' <summary>
    ''' Removes the row through the inherited Delete, whereas Delete_Data only clears bAktiv; Basenr
    ''' loads the key to delete.
    ''' </summary>
    Public Function Delete(Optional ByVal Basenr As Integer = 0) As Integer


        'get data om Mutierereigenschaft zu setzen
        If Not Basenr = 0 Then
            Get_Data(Basenr)
        End If

        cpMainConnectionProvider = conn
        conn.OpenConnection()
        MyBase.Delete()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    Public Function Add_New() As Integer

        ' Both linked numbers start at 0, so values set before this call are lost; set them
        ' afterwards with Set_ObjektNr1 and Set_ObjektNr2 and then save.
        Me.iBerechtigungNr = 0
        Me.iFunktionstelleNr = 0

        'neuen Datensatz Erzeugen 
        With Me
            .sBeschreibung = ""
            .iSequenz = 1
            .bAktiv = True
            .daErstellt_am = Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
        End With

        cpMainConnectionProvider = conn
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
        ' No key table is used here, so the result is whatever iFunktionstelle_BerechtigungNr
        ' holds after Insert.
        Return Me.iFunktionstelle_BerechtigungNr.Value
    End Function

    Public Sub Set_ObjektNr1(ByVal Keyvalue As Integer)

        Me.iFunktionstelleNr = Keyvalue

    End Sub

    Public Sub Set_ObjektNr2(ByVal keyvalue As Integer)

        Me.iBerechtigungNr = keyvalue

    End Sub

    Public Sub Set_KeyField(ByVal keyvalue As Integer)

        Me.iFunktionstelle_BerechtigungNr = keyvalue

    End Sub

    Public Function Get_KeyValue() As Integer
        Return Me.iFunktionstelle_BerechtigungNr.Value
    End Function

End Class
