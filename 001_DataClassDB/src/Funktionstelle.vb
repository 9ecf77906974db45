''' <summary>
''' Keeps one Funktionstelle row in the inherited field properties and wraps load, save, copy,
''' soft-delete and hard-delete in the same open-run-close pattern on conn, stamping daMutiert_am
''' and iMutierer on every write. New rows take their iFunktionstelleNr from the key table under the
''' name "Funktionstelle", both in Add_New and in Create_Copy. Two lookups go beyond a single row.
''' get_FunktionStelle_by_Funktionstelle asks a stored procedure for the number matching a text and
''' loads that number through Get_Data. Get_aktive_Funktionsstellen lists the active, named entries
''' from all rows.
''' </summary>
Public Class Funktionstelle
    Inherits clsFunktionstelle

    Public daten As System.Data.DataTable = New DataTable
    ''' <summary>
    ''' True after Add_New or Create_Copy, and False after Save_Data, Delete_Data or Delete.
    ''' </summary>
    Public Neuer_Datensatz As Boolean = False 'Wenn bei Freigabe true diese Mutiert werden

    Public Mitarbeiterdaten As DataTable = New DataTable() 'Nur zur identifizierung wenn gebraucht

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
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Like FunktionStelle_Berechtigung.Get_Mutierer, an unknown nr comes back in braces, e.g.
    ''' "{7}"; otherwise it comes back as Name Vorname, Tgnummer.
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
            .iFunktionstelleNr = Nr
            conn.OpenConnection()
            ' daten keeps the loaded table, and the loaded fields then feed MutiererText below.
            daten = .SelectOne
            conn.CloseConnection(True)
        End With
        Try

        Catch ex
        End Try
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
            ' Stamps only the audit fields; the rest is written as the object currently holds it.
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
        NeuerKey = KeyTabelle.get_dbkey("Funktionstelle")
        KeyTabelle.Dispose()

        '------------------------------------------------------------------------------------------------------------------
        'Copy after Schema here
        '------------------------------------------------------------------------------------------------------------------
        cpMainConnectionProvider = conn
        'Load new data to Class
        With Me

            .iFunktionstelleNr = NeuerKey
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
        ' Already inactive rows return at once, so the soft delete stamps a row only once.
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

    Public Function Delete(Optional ByVal Basenr As Integer = 0) As Integer
        If Not Basenr = 0 Then
            Get_Data(Basenr)
        End If

        cpMainConnectionProvider = conn
        conn.OpenConnection()
        ' Physical delete; Delete_Data is the variant that keeps the row.
        MyBase.Delete()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    Public Function Add_New() As Integer

        'Neuer Key holen
        Dim NeuerKey As Long
        Dim KeyTabelle As clsMyKey_Tabelle
        KeyTabelle = New clsMyKey_Tabelle
        KeyTabelle.cpMainConnectionProvider = conn
        ' Unlike FunktionStelle_Berechtigung.Add_New, the key is fetched before Insert and
        ' returned directly, and sBezeichnung is cleared too.
        NeuerKey = KeyTabelle.get_dbkey("Funktionstelle")
        KeyTabelle.Dispose()
        'neuen Datensatz Erzeugen 
        With Me

            .iFunktionstelleNr = NeuerKey
            .sBeschreibung = ""
            .sBezeichnung = ""
            .iSequenz = 1
            .bAktiv = True
            .daErstellt_am = Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr

        End With

        cpMainConnectionProvider = conn
        conn.OpenConnection()
        Me.Insert()
        conn.CloseConnection(True)
        Neuer_Datensatz = True
        Return NeuerKey
    End Function

    Public Function Get_Keyvalue() As Integer

        Return Me.iFunktionstelleNr.Value

    End Function

    ''' <summary>
    ''' Returns True when the output parameter converts with CInt and Get_Data loads that number. An
    ''' empty or non-numeric output, a DBNull, or any error inside Get_Data makes CInt or the load
    ''' throw, and the method returns False.
    ''' </summary>
    Public Function get_FunktionStelle_by_Funktionstelle(ByVal Funktionstelle As String) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim sqlConn As New SqlClient.SqlConnection
        sqlConn.ConnectionString = sConnectionString

        With cmd
            .CommandText = "dbo.sp_get_funktionstelle_by_funktionstelle"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Clear()
            .Parameters.Add("@funktionstelle", SqlDbType.VarChar)
            .Parameters.Add("@resultat", SqlDbType.VarChar)
            .Parameters.Item(0).Value = Funktionstelle
            .Parameters.Item(1).Value = ""
            .Parameters.Item(1).Direction = ParameterDirection.Output
            ' A VarChar output parameter is sized by Size, here 1024 characters.
            .Parameters.Item(1).Size = 1024
            .Connection = sqlConn
        End With

        ' Open sits outside the Try, so a connection failure reaches the caller instead of
        ' returning False.
        sqlConn.Open()

        Try
            cmd.ExecuteNonQuery()
            ' Get_Data works through conn, not sqlConn, so this load does not depend on the
            ' procedure's connection.
            Me.Get_Data(CInt(cmd.Parameters.Item(1).Value))
            Return True
        Catch ex As Exception
            Return False
        Finally
            sqlConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reads all rows through a separate clsFunktionstelle and copies only active ones with a
    ''' non-blank Bezeichnung and Funktionsstelle into a new three-column table.
    ''' </summary>
    Public Function Get_aktive_Funktionsstellen() As DataTable
        Dim Funktionen As clsFunktionstelle
        Dim FTables As DataTable
        Dim Res As DataTable
        Dim nrow As DataRow


        Funktionen = New clsFunktionstelle
        Funktionen.cpMainConnectionProvider = conn
        FTables = New DataTable

        FTables = Funktionen.SelectAll
        Res = New DataTable
        ' Columns added by name alone default to String, so Nr holds text.
        Res.Columns.Add("Nr")
        Res.Columns.Add("Bezeichnung")
        Res.Columns.Add("Funktionstelle")

        For Each nrow In FTables.Rows
            ' And does not short-circuit, so all three tests run for each row. Trim makes
            ' whitespace count as blank, so a Bezeichnung of "  " drops the row.
            If nrow("aktiv") = True _
                    And (Not Trim(nrow("Bezeichnung").ToString()) = "") _
                    And (Not Trim(nrow("Funktionsstelle").ToString()) = "") Then
                Dim rrow As DataRow = Res.NewRow()
                rrow(0) = nrow("FunktionstelleNr")
                rrow(1) = nrow("Bezeichnung")
                rrow(2) = nrow("Funktionsstelle")
                Res.Rows.Add(rrow)
            End If
        Next

        Get_aktive_Funktionsstellen = Res
    End Function

End Class
