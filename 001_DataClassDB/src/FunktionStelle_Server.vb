''' <summary>
''' Link record between a function position and a server. Every write stamps iMutierer with
''' Mitarbeiternr and daMutiert_am with Now, and Neuer_Datensatz reports whether the last write was
''' an insert.
''' </summary>
Public Class FunktionStelle_Server
    Inherits _DataClass.DB.clsFunktionstelle_Server

#Region "Überschriebene Felder"
    Public daten As New DataTable
    Public Neuer_Datensatz As Boolean = False
    Public Mitarbeiterdaten As New DataTable

    Public Overloads Sub Dispose()

        MyBase.Dispose()
        Try
        Catch
        End Try
    End Sub

    Private mMutierer As String
    Public Property MutiererText() As String
        Get
            Return mMutierer
        End Get
        Set(ByVal value As String)
            mMutierer = value
        End Set
    End Property

    ''' <summary>
    ''' Builds "Name Vorname, Tgnummer" for employee nr. If no employee row matches, the number is
    ''' returned in braces, e.g. 42 gives "{42}".
    ''' </summary>
    Public Function Get_Mutierer(ByVal nr As Integer) As String
        Dim cmit As New _DataClass.DB.clsMitarbeiter
        Dim dta As New DataTable

        cmit.cpMainConnectionProvider = conn

        With cmit
            .iMitarbeiternr = nr
        End With
        dta = cmit.SelectOne()
        If dta.Rows.Count = 0 Then
            Get_Mutierer = "{" & nr.ToString & "}"
        Else
            Get_Mutierer = cmit.sName.ToString & " " & cmit.sVorname.ToString & ", " & cmit.sTgnummer.ToString
        End If
        cmit.Dispose()
        dta.Dispose()
    End Function
    ''' <summary>
    ''' The key is set before SelectOne so it has the record number to look up. The employee text is
    ''' built afterwards from the loaded iMutierer.
    ''' </summary>
    Public Overloads Function Get_Data(ByVal Nr As Integer)
        'Daten holen
        Me.cpMainConnectionProvider = Globals.conn
        With Me
            .iFunktionstelle_ServerNr = Nr
        End With
        conn.OpenConnection()
        daten = Me.SelectOne()
        Globals.conn.CloseConnection(True)
        Try
        Catch ex As Exception
        End Try


        'Get_data aktuellen Benutzer übernehmen
        Me.MutiererText = Get_Mutierer(Me.iMutierer.Value)
    End Function
    ''' <summary>
    ''' Methode, mit der die Daten gespeichert werden
    ''' </summary>
    Overloads Function Save_Data() As Integer
        'Daten speichern 
        Me.cpMainConnectionProvider = conn
        ' Stamping happens before Update so the saved row carries the current employee and time.
        With Me
            .iMutierer = Mitarbeiternr
            .daMutiert_am = Now
        End With
        conn.OpenConnection()
        Me.Update()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function
    ''' <summary>
    '''Funktion zur Erzeugung einer Kopie eines Datensatzes
    ''' </summary>
    ''' <returns>Key</returns>
    Overloads Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer

        'Optional: Daten laden
        If Basenr <> 0 Then
            ' Basenr 0 skips loading, so whatever fields are already set are copied.
            Me.Get_Data(Basenr)
        End If

        'Get_dbkey eines Datensatzes holen, aktuell key holen!
        Dim KeyTabelle As New _DataClass.DB.clsMyKey_Tabelle
        ' The key is held as Long but returned as Integer. A key above 2147483647 throws
        ' OverflowException on return.
        Dim NeuerKey As Long
        With KeyTabelle
            .cpMainConnectionProvider = conn
            NeuerKey = .get_dbkey("FunktionStelle_Server")
            .Dispose()
        End With

        'Daten einer Kopie mappen
        Me.cpMainConnectionProvider = Globals.conn
        With Me
            .iFunktionstelle_ServerNr = NeuerKey
            ' The creation time is reset so the copy has its own creation time, not the source's.
            .daErstellt_am = Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
        End With

        'Daten speicern
        conn.OpenConnection()
        Me.Insert()
        conn.CloseConnection(True)
        Neuer_Datensatz = True

        Return NeuerKey

    End Function
    ''' <summary>
    '''Datensatz-Loeschung in der Form, dass bAktiv = false gesetzt wird, Kopie 2014
    ''' </summary>
    ''' <remarks>Load-Data integriert</remarks>
    Public Overloads Function Delete_Data(Optional ByVal Basenr As Integer = 0) As Integer

        ' For an Integer, Nothing is 0, so this loads only when Basenr is non-zero.
        If Basenr <> Nothing Then
            Me.Get_Data(Basenr)
        End If

        ' An already inactive record is left untouched, so repeated calls do not restamp the
        ' employee or time.
        If bAktiv.Value = False Then

        Else

            Me.cpMainConnectionProvider = conn
            With Me
                .bAktiv = False
                .daMutiert_am = Now
                .iMutierer = Mitarbeiternr
            End With
            conn.OpenConnection()
            Me.Update()
            conn.CloseConnection(True)
            Neuer_Datensatz = False
        End If

    End Function

    ''' <summary>
    '''Löschen des Datensatzes aus der DB gemäss Key-Feld
    ''' </summary>
    Overloads Function Delete(Optional ByVal Basenr As Integer = 0) As Integer
        ' Basenr 0 deletes the row for the key already set on this object.
        If (Basenr <> Nothing) Then
            Me.Get_Data(Basenr)
        End If

        'Löschung von Datensätzen
        Me.cpMainConnectionProvider = conn
        conn.OpenConnection()
        MyBase.Delete()
        conn.CloseConnection(True)
        Neuer_Datensatz = False
    End Function

    ''' <summary>
    '''Neuerfassung eines Datensatzes, zurückgabe Keyfeld key 
    ''' </summary>
    ''' <returns> 0, Fehler expected</returns>
    Function Add_New() As Integer

        ' Both link columns start at 0. Set_ObjektNr1 and Set_ObjektNr2 fill them.
        iServerNr = 0
        iFunktionStelleNr = 0
        With Me
            .sBeschreibung = String.Empty
            .iSequenz = 1
            .bAktiv = True
            .daErstellt_am = Now
            .daMutiert_am = Now
            .iMutierer = Mitarbeiternr
        End With
        Me.cpMainConnectionProvider = conn

        'Speichern
        Try

            conn.OpenConnection()
            Me.Insert()
            conn.CloseConnection(True)
        Catch ex As Exception
            ' An insert error is shown, then passed on to the caller.
            MsgBox(ex.Message)
            Throw
        End Try

        Neuer_Datensatz = True
        Return Me.iFunktionstelle_ServerNr.Value
    End Function

    ''' <summary>
    '''Belegung bzw Befüllung der Aggregations Spalten (konfilktfreie Spalten-Namen vergeben!)
    ''' </summary>
    Public Sub Set_ObjektNr1(ByVal Keyvalue As Integer)
        With Me
            .iFunktionStelleNr = Keyvalue
        End With
    End Sub

    ''' <summary>
    '''Belegung bzw Befüllung der zweiten Aggregations Spalte
    ''' </summary>
    Public Sub Set_ObjektNr2(ByVal keyvalue As Integer)
        With Me
            .iServerNr = keyvalue
        End With
    End Sub

    ''' <summary>
    '''Belegung bzw Befüllung des Key-Felds
    ''' </summary>
    ''' <remarks>Instanzierung Objekt</remarks>
    Public Sub Set_KeyField(ByVal keyvalue As Integer)
        With Me
            .iFunktionstelle_ServerNr = keyvalue
        End With
    End Sub


    ''' <summary>
    '''Rückgabe des Key-Felds des Objekts
    ''' </summary>
    ''' <returns>Key-Felld Objekt-Value</returns>
    ''' <remarks>ACHTUNG, bei nicht vorhandenem Datensatz gibt es einen Fehler</remarks>
    Public Function Get_KeyValue() As Integer
        Return iFunktionstelle_ServerNr.Value
    End Function

#End Region

End Class
