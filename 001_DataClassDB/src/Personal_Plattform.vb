''' <summary>
''' Handles one row linking a personnel number (iPersonalNr) to a platform number (iPlattformNr),
''' with the same connection handling and audit stamping as Personal_FunktionStelle. Each call sets
''' cpMainConnectionProvider to conn, opens conn around a single base SelectOne, Insert, Update or
''' Delete, and closes it afterwards. Reading goes through Get_Data, which also turns iMutierer into
''' display text. Writes record Mitarbeiternr and the current time as the last change. There is no
''' checkbox helper here, so callers combine Add_New, the setters and Save_Data themselves.
''' </summary>
Public Class Personal_Plattform
    Inherits DB.clsPersonal_Plattform

    Public daten As New DataTable
    ''' <summary>
    ''' Becomes True after an insert and False after Save_Data or Delete.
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
    ''' Being Shadows, this runs only when called through a Personal_Plattform reference.
    ''' </summary>
    Public Shadows Sub Dispose()

        ' Call the Dispose method of the base class.
        MyBase.Dispose()

        Try
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Returns "Name Vorname, Tgnummer" for the employee number nr. If the lookup finds no row, it
    ''' returns the number in braces, so nr = 7 yields "{7}".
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
    ''' Loads the row keyed by Nr into daten and the fields, then sets MutiererText for its last
    ''' editor.
    ''' </summary>
    Public Shadows Function Get_Data(ByVal Nr As Integer)
        cpMainConnectionProvider = conn
        With Me
            .iPersonal_PlattformNr = Nr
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

    ''' <summary>
    ''' Updates the row under the current key after stamping the editor and the change time.
    ''' </summary>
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
    ''' Copies the current values, or those of row Basenr when it is nonzero, into a new row. The
    ''' new key comes from the key table counter named "Personal_Plattform", and that key is
    ''' returned.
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
            NeuerKey = .get_dbkey("Personal_Plattform")
            .Dispose()
        End With

        cpMainConnectionProvider = conn
        With Me
            .iPersonal_PlattformNr = NeuerKey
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
    ''' Marks the row inactive instead of removing it. If bAktiv is already False, the method leaves
    ''' at once without writing.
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
    ''' Hard delete through the base class, optionally loading row Basenr first so its key is used.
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
    ''' Creates an empty active link row with sequence 1 and returns its key. The person and
    ''' platform numbers stay 0 until they are set and saved.
    ''' </summary>
    Public Shadows Function Add_New() As Integer
        With Me
            .iPlattformNr = 0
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

            Add_New = .iPersonal_PlattformNr.Value
        End With

    End Function

    ''' <summary>
    ''' Set_ObjektNr1 sets the person side and Set_ObjektNr2 sets the platform side, in memory only.
    ''' </summary>
    Public Sub Set_ObjektNr1(ByVal Keyvalue As Integer)
        iPersonalNr = Keyvalue
    End Sub

    Public Sub Set_ObjektNr2(ByVal keyvalue As Integer)
        iPlattformNr = keyvalue
    End Sub

    Public Overloads Sub Set_KeyField(ByVal keyvalue As Integer)
        iPersonal_PlattformNr = keyvalue
    End Sub

    Public Function Get_KeyValue() As Integer
        Get_KeyValue = iPersonal_PlattformNr.Value
    End Function

End Class
