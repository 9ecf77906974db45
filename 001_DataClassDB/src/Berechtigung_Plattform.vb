''' <summary>
''' Represents one Berechtigung_Plattform row, which links a Berechtigung number to a Plattform
''' number. It loads, saves, copies, soft-deletes, hard-deletes and inserts that row through the
''' inherited DB.clsBerechtigung_Plattform calls. Each database method sets Globals.conn as provider
''' and opens and closes that shared connection around its single call. Writes stamp the current
''' time and Globals.Mitarbeiternr.
''' </summary>
Public Class Berechtigung_Plattform
	Inherits DB.clsBerechtigung_Plattform
	''' <summary>
	''' Holds the table returned by the last Get_Data call.
	''' </summary>
	Public daten As New DataTable
	''' <summary>
	''' Create_Copy and Add_New set this to True; Save_Data, Delete_Data and Delete set it back to
	''' False.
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
	''' Builds a label for an employee number. With no matching row, 42 gives "{42}". Otherwise the
	''' label is "Name Vorname, Tgnummer", read from the fields that SelectOne left on MA.
	''' </summary>
	Function Get_Mutierer(ByVal nr As Integer) As String
		' Diese Funktion liest den Mutierer aus der Datenbank
		Dim MA As New DB.clsMitarbeiter
		Dim Daten As New DataTable
		MA.cpMainConnectionProvider = Globals.conn
		MA.iMitarbeiternr = nr
		Daten = MA.SelectOne

		If Daten.Rows.Count = 0 Then
			Get_Mutierer = "{" & nr.ToString & "}"
		Else
			Get_Mutierer = MA.sName.ToString & " " & MA.sVorname.ToString & ", " & MA.sTgnummer.ToString
			End If
		MA.Dispose()
		Daten.Dispose()
	End Function
	Public Function Get_Data(ByVal Nr As Integer) As Object
		' Get Data from
		cpMainConnectionProvider = Globals.conn
		Me.iBerechtigung_PlattformNr = Nr
		Globals.conn.OpenConnection()
		daten = Me.SelectOne
		Globals.conn.CloseConnection(True)

		Try

		Catch ex As Exception

		End Try
		Me.MutiererText = Get_Mutierer(Me.iMutierer.Value)
	End Function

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
	''' A nonzero Basenr is loaded first, so the insert repeats that row's fields under a fresh key
	''' from get_dbkey. The method returns that key.
	''' </summary>
	Public Function Create_Copy(Optional ByVal Basenr As Integer = 0) As Integer
		If Basenr <> 0 Then
			Get_Data(Basenr)
		End If
		Dim KeyTabelle As New clsMyKey_Tabelle
		KeyTabelle.cpMainConnectionProvider = Globals.conn
		Dim NeuerKey = KeyTabelle.get_dbkey("Berechtigung_Plattform")
		KeyTabelle.Dispose()
		cpMainConnectionProvider = Globals.conn
		Me.iBerechtigung_PlattformNr = CInt(NeuerKey)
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
		' An already inactive row is left untouched, so no write or Mutierer stamp happens.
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
	''' Resets both links to 0, the sequence to 1 and bAktiv to True, then inserts. It returns the
	''' key as it stands after Insert.
	''' </summary>
	Public Function Add_New() As Integer
		' Insert New Data
		Me.iBerechtigungNr = 0
		Me.iPlattformNr = 0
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
		Return Me.iBerechtigung_PlattformNr.Value
	End Function

	Public Sub Set_ObjektNr1(ByVal Keyvalue As Integer)
		Me.iBerechtigungNr = Keyvalue

	End Sub

	Public Sub Set_ObjektNr2(ByVal keyvalue As Integer)
		Me.iPlattformNr = keyvalue
	End Sub


	Public Sub Set_KeyField(ByVal keyvalue As Integer)
		Me.iBerechtigung_PlattformNr = keyvalue

	End Sub

	Public Function Get_KeyValue() As Integer

		Return Me.iBerechtigung_PlattformNr.Value
	End Function

End Class
