' Persists and loads rows of the Verwaltung_durch table by calling its stored procedures, one for
' each of Insert, Update, Delete, SelectOne and SelectAll. Callers set the properties, which are
' held in nullable SqlTypes fields, and then call a method; SelectOne does the reverse and copies
' the loaded row back into those fields. Each method builds a command, binds the fields as
' parameters, and either opens and closes its own connection or joins the provider's pending
' transaction. It then reads back the procedure's @iErrorCode output and turns any non-zero code
' into an exception. Connection state, the error code and the row count live in the inherited base
' class.
Imports System.Data.SqlClient

Namespace DB

''' <summary>
''' Inherits the connection, the connection provider, m_iErrorCode and m_iRowsAffected from
''' clsDBInteractionBase, and uses them in every method below.
''' </summary>
Public Class clsVerwaltung_durch
	Inherits clsDBInteractionBase


#Region "Interface Definition for table Verwaltung_durch"

#Region "Private class Members for table Columns"
	' -------------------------------------------------------------------------
	Private m_bAktiv As SqlTypes.SqlBoolean
	''' <summary>
	''' The SqlTypes wrappers let each column hold a database NULL as its own Null value, so no
	''' sentinel values are needed.
	''' </summary>
	Private m_daErstellt_am As SqlTypes.SqlDateTime
	Private m_daMutiert_am As SqlTypes.SqlDateTime
	Private m_iMutierer As SqlTypes.SqlInt32
	Private m_iSequenz As SqlTypes.SqlInt32
	Private m_iParentID As SqlTypes.SqlInt32
	''' <summary>
	''' This is the table key. Its property setter rejects Null, and every parameter built from it
	''' is declared non-nullable.
	''' </summary>
	Private m_iVerwaltung_durchNr As SqlTypes.SqlInt32
	Private m_sBeschreibung As SqlTypes.SqlString
	Private m_sBezeichnung As SqlTypes.SqlString
#End Region


#Region "Constructors"
	' -------------------------------------------------------------------------
	Public Sub New()
		MyBase.New()
	End Sub
#End Region


#Region "Overrides for Base-Class methods"
	' -------------------------------------------------------------------------
	Public Overrides Function Insert() As Boolean

		' A new command is created on each call and disposed in Finally, so no command state
		' carries over between calls.
		Dim cmdToExecute As SqlCommand = New SqlCommand

		cmdToExecute.CommandText = "dbo.[pr_Verwaltung_durch_Insert]"
		cmdToExecute.CommandType = CommandType.StoredProcedure
		' The command is bound to the shared main connection, whose lifetime is decided by
		' m_bMainConnectionIsCreatedLocal below.
		cmdToExecute.Connection = m_scoMainConnection

		Try
			' For each field in the table, one parameter is created for the stored proc.
			cmdToExecute.Parameters.Add(New SqlParameter("@iVerwaltung_durchNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iVerwaltung_durchNr))
			' After the key, every remaining column parameter is declared nullable, so a field
			' left as Null is sent to the procedure as a database NULL.
			cmdToExecute.Parameters.Add(New SqlParameter("@iParentID", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iParentID))
			' The explicit VarChar size of 255 caps the string value that ADO.NET sends for this
			' input parameter.
			cmdToExecute.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBezeichnung))
			cmdToExecute.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBeschreibung))
			cmdToExecute.Parameters.Add(New SqlParameter("@iSequenz", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iSequenz))
			cmdToExecute.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bAktiv))
			cmdToExecute.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daErstellt_am))
			cmdToExecute.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daMutiert_am))
			cmdToExecute.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iMutierer))
			' The parameter is declared as Output only, so the current m_iErrorCode is not sent.
			' The procedure writes its status into it, and that status is read after execution.
			cmdToExecute.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

			' Open connection.
			If m_bMainConnectionIsCreatedLocal = True Then
				' A locally created connection is opened only for this call and is closed again in
				' Finally, even when an exception is thrown.
				m_scoMainConnection.Open()
			Else
				' With an external provider, the connection is not opened here and must already be
				' open. The command is enlisted only if the provider reports a pending
				' transaction; otherwise it runs outside any transaction.
				If m_cpMainConnectionProvider.bIsTransactionPending = True Then
					cmdToExecute.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
				End If
			End If

			' Execute query.
			m_iRowsAffected = cmdToExecute.ExecuteNonQuery()

			' Reads the output value, unwraps it to Integer and stores it as a fresh SqlInt32, so
			' callers can inspect the code after the call.
			m_iErrorCode = New SqlTypes.SqlInt32(CInt(CType(cmdToExecute.Parameters("@iErrorCode").Value, SqlTypes.SqlInt32)))

			' Any non-zero code counts as a failure. The thrown exception is caught by the Catch
			' below and wrapped, so it ends up as the InnerException. For a code of 5, for
			' example, the inner message ends in "reported the ErrorCode: 5".
			If (m_iErrorCode.Equals(New SqlTypes.SqlInt32(0)) = False) Then
				Throw New Exception("Stored Procedure 'pr_Verwaltung_durch_Insert' reported the ErrorCode: " + m_iErrorCode.ToString())
			Else
				Return (True)
			End If

		Catch ex As Exception
			' Every failure, whether raised by ADO.NET or by a non-zero error code, surfaces as
			' this wrapper exception, so the method either returns True or throws and never
			' returns False.
			Throw New Exception("clsVerwaltung_durch::Insert::Error occured.", ex)
		Finally
			' Only a connection owned by this object is closed. A provider's connection stays open
			' so its transaction can continue.
			If m_bMainConnectionIsCreatedLocal = True Then
				m_scoMainConnection.Close()
			End If
			cmdToExecute.Dispose()
		End Try

	End Function

	''' <summary>
	''' Sends the same nine column parameters as Insert, keyed by iVerwaltung_durchNr. The status
	''' handling and connection handling are identical to Insert.
	''' </summary>
	Public Overrides Function Update() As Boolean

		Dim cmdToExecute As SqlCommand = New SqlCommand

		cmdToExecute.CommandText = "dbo.[pr_Verwaltung_durch_Update]"
		cmdToExecute.CommandType = CommandType.StoredProcedure
		cmdToExecute.Connection = m_scoMainConnection

		Try
			' For each field in the table, one parameter is created for the stored proc.
			cmdToExecute.Parameters.Add(New SqlParameter("@iVerwaltung_durchNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iVerwaltung_durchNr))
			cmdToExecute.Parameters.Add(New SqlParameter("@iParentID", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iParentID))
			cmdToExecute.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBezeichnung))
			cmdToExecute.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBeschreibung))
			cmdToExecute.Parameters.Add(New SqlParameter("@iSequenz", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iSequenz))
			cmdToExecute.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bAktiv))
			cmdToExecute.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daErstellt_am))
			cmdToExecute.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daMutiert_am))
			cmdToExecute.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iMutierer))
			cmdToExecute.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

			' Open connection.
			If m_bMainConnectionIsCreatedLocal = True Then
				m_scoMainConnection.Open()
			Else
				If m_cpMainConnectionProvider.bIsTransactionPending = True Then
					cmdToExecute.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
				End If
			End If

			' Execute query.
			m_iRowsAffected = cmdToExecute.ExecuteNonQuery()

			m_iErrorCode = New SqlTypes.SqlInt32(CInt(CType(cmdToExecute.Parameters("@iErrorCode").Value, SqlTypes.SqlInt32)))

			If (m_iErrorCode.Equals(New SqlTypes.SqlInt32(0)) = False) Then
				Throw New Exception("Stored Procedure 'pr_Verwaltung_durch_Update' reported the ErrorCode: " + m_iErrorCode.ToString())
			Else
				Return (True)
			End If

		Catch ex As Exception
			Throw New Exception("clsVerwaltung_durch::Update::Error occured.", ex)
		Finally
			If m_bMainConnectionIsCreatedLocal = True Then
				m_scoMainConnection.Close()
			End If
			cmdToExecute.Dispose()
		End Try

	End Function

	''' <summary>
	''' Needs only the key field to be set. The other fields are neither sent nor changed.
	''' </summary>
	Public Overrides Function Delete() As Boolean

		Dim cmdToExecute As SqlCommand = New SqlCommand

		cmdToExecute.CommandText = "dbo.[pr_Verwaltung_durch_Delete]"
		cmdToExecute.CommandType = CommandType.StoredProcedure
		cmdToExecute.Connection = m_scoMainConnection

		Try
			' The key is the only input, so a caller must set iVerwaltung_durchNr before calling.
			cmdToExecute.Parameters.Add(New SqlParameter("@iVerwaltung_durchNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iVerwaltung_durchNr))
			cmdToExecute.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

			' Open connection.
			If m_bMainConnectionIsCreatedLocal = True Then
				m_scoMainConnection.Open()
			Else
				If m_cpMainConnectionProvider.bIsTransactionPending = True Then
					cmdToExecute.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
				End If
			End If

			' Execute query.
			m_iRowsAffected = cmdToExecute.ExecuteNonQuery()

			m_iErrorCode = New SqlTypes.SqlInt32(CInt(CType(cmdToExecute.Parameters("@iErrorCode").Value, SqlTypes.SqlInt32)))

			If (m_iErrorCode.Equals(New SqlTypes.SqlInt32(0)) = False) Then
				Throw New Exception("Stored Procedure 'pr_Verwaltung_durch_Delete' reported the ErrorCode: " + m_iErrorCode.ToString())
			Else
				Return (True)
			End If

		Catch ex As Exception
			Throw New Exception("clsVerwaltung_durch::Delete::Error occured.", ex)
		Finally
			If m_bMainConnectionIsCreatedLocal = True Then
				m_scoMainConnection.Close()
			End If
			cmdToExecute.Dispose()
		End Try

	End Function

	''' <summary>
	''' Loads the row for the current key into a DataTable and also copies its values into this
	''' object's fields, so the properties reflect the database afterwards.
	''' </summary>
	Public Overrides Function SelectOne() As DataTable

		Dim cmdToExecute As SqlCommand = New SqlCommand
		Dim toReturn As New DataTable("Verwaltung_durch")
		' The adapter keeps a reference to the command, so the command text, parameters and
		' connection set below still apply when Fill runs.
		Dim adpToExecute As New SqlDataAdapter(cmdToExecute)

		cmdToExecute.CommandText = "dbo.[pr_Verwaltung_durch_SelectOne]"
		cmdToExecute.CommandType = CommandType.StoredProcedure
		cmdToExecute.Connection = m_scoMainConnection

		Try
			' The output parameter is read only after Fill has consumed the result set, which is
			' when the procedure's output value is available.
			cmdToExecute.Parameters.Add(New SqlParameter("@iVerwaltung_durchNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iVerwaltung_durchNr))
			cmdToExecute.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

			' Open connection.
			If m_bMainConnectionIsCreatedLocal = True Then
				m_scoMainConnection.Open()
			Else
				If m_cpMainConnectionProvider.bIsTransactionPending = True Then
					cmdToExecute.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
				End If
			End If

			' Execute query.
			adpToExecute.Fill(toReturn)

			m_iErrorCode = New SqlTypes.SqlInt32(CInt(CType(cmdToExecute.Parameters("@iErrorCode").Value, SqlTypes.SqlInt32)))

			If (m_iErrorCode.Equals(New SqlTypes.SqlInt32(0)) = False) Then
				Throw New Exception("Stored Procedure 'pr_Verwaltung_durch_SelectOne' reported the ErrorCode: " + m_iErrorCode.ToString())

			Else
				' When no row matches, the fields keep their previous values and an empty table is
				' returned. When several rows come back, only the first is copied.
				If (toReturn.Rows.Count > 0) Then
					' The key column is converted without a DBNull check, unlike every other
					' column below.
					m_iVerwaltung_durchNr = CInt(toReturn.Rows(0)("Verwaltung_durchNr"))
					' Each nullable column maps DBNull to the matching SqlTypes Null, so a later
					' Update sends NULL back unchanged instead of a default value.
					If (toReturn.Rows(0)("ParentID") Is System.DBNull.Value) Then
						m_iParentID = SqlTypes.SqlInt32.Null
					Else
						m_iParentID = CInt(toReturn.Rows(0)("ParentID"))
					End If
					If (toReturn.Rows(0)("Bezeichnung") Is System.DBNull.Value) Then
						m_sBezeichnung = SqlTypes.SqlString.Null
					Else
						m_sBezeichnung = CStr(toReturn.Rows(0)("Bezeichnung"))
					End If
					If (toReturn.Rows(0)("Beschreibung") Is System.DBNull.Value) Then
						m_sBeschreibung = SqlTypes.SqlString.Null
					Else
						m_sBeschreibung = CStr(toReturn.Rows(0)("Beschreibung"))
					End If
					If (toReturn.Rows(0)("Sequenz") Is System.DBNull.Value) Then
						m_iSequenz = SqlTypes.SqlInt32.Null
					Else
						m_iSequenz = CInt(toReturn.Rows(0)("Sequenz"))
					End If
					If (toReturn.Rows(0)("Aktiv") Is System.DBNull.Value) Then
						m_bAktiv = SqlTypes.SqlBoolean.Null
					Else
						' CBool converts the bit column's value, so a stored 1 becomes True in
						' m_bAktiv.
						m_bAktiv = CBool(toReturn.Rows(0)("Aktiv"))
					End If
					If (toReturn.Rows(0)("Erstellt_am") Is System.DBNull.Value) Then
						m_daErstellt_am = SqlTypes.SqlDateTime.Null
					Else
						m_daErstellt_am = CDate(toReturn.Rows(0)("Erstellt_am"))
					End If
					If (toReturn.Rows(0)("Mutiert_am") Is System.DBNull.Value) Then
						m_daMutiert_am = SqlTypes.SqlDateTime.Null
					Else
						m_daMutiert_am = CDate(toReturn.Rows(0)("Mutiert_am"))
					End If
					If (toReturn.Rows(0)("Mutierer") Is System.DBNull.Value) Then
						m_iMutierer = SqlTypes.SqlInt32.Null
					Else
						m_iMutierer = CInt(toReturn.Rows(0)("Mutierer"))
					End If
				End If
			End If

			' The returned table is the same one whose first row was copied into the fields.
			Return toReturn
		Catch ex As Exception
			Throw New Exception("clsVerwaltung_durch::SelectOne::Error occured.", ex)
		Finally
			If m_bMainConnectionIsCreatedLocal = True Then
				m_scoMainConnection.Close()
			End If
			cmdToExecute.Dispose()
			adpToExecute.Dispose()
		End Try

	End Function

	''' <summary>
	''' Loads every row the procedure returns and leaves this object's fields untouched.
	''' </summary>
	Public Overrides Function SelectAll() As DataTable

		Dim cmdToExecute As SqlCommand = New SqlCommand
		Dim toReturn As New DataTable("Verwaltung_durch")
		Dim adpToExecute As New SqlDataAdapter(cmdToExecute)

		cmdToExecute.CommandText = "dbo.[pr_Verwaltung_durch_SelectAll]"
		cmdToExecute.CommandType = CommandType.StoredProcedure
		cmdToExecute.Connection = m_scoMainConnection

		Try

			' Only the status parameter is bound, because the procedure takes no filter.
			cmdToExecute.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

			' Open connection.
			If m_bMainConnectionIsCreatedLocal = True Then
				m_scoMainConnection.Open()
			Else
				If m_cpMainConnectionProvider.bIsTransactionPending = True Then
					cmdToExecute.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
				End If
			End If

			' Execute query.
			adpToExecute.Fill(toReturn)

			m_iErrorCode = New SqlTypes.SqlInt32(CInt(CType(cmdToExecute.Parameters("@iErrorCode").Value, SqlTypes.SqlInt32)))

			If (m_iErrorCode.Equals(New SqlTypes.SqlInt32(0)) = False) Then
				Throw New Exception("Stored Procedure 'pr_Verwaltung_durch_SelectAll' reported the ErrorCode: " + m_iErrorCode.ToString())

			Else
				' On success the whole table is returned. A non-zero code throws instead, wrapped
				' in the same way as the other methods.
				Return toReturn
			End If

		Catch ex As Exception
			Throw New Exception("clsVerwaltung_durch::SelectAll::Error occured.", ex)
		Finally
			If m_bMainConnectionIsCreatedLocal = True Then
				m_scoMainConnection.Close()
			End If
			cmdToExecute.Dispose()
			adpToExecute.Dispose()
		End Try

	End Function

#End Region

#Region "Public Properties"
	' -------------------------------------------------------------------------
	Public Property iVerwaltung_durchNr() As SqlTypes.SqlInt32
		Get
			Return m_iVerwaltung_durchNr
		End Get
		Set(ByVal Value As SqlTypes.SqlInt32)
			' Null is refused with ArgumentOutOfRangeException because the key is required by
			' Update, Delete and SelectOne.
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_durchNr", "iVerwaltung_durchNr can't be NULL")
			Else
				m_iVerwaltung_durchNr = Value
			End If
		End Set
	End Property
	' -------------------------------------------------------------------------
	Public Property iParentID() As SqlTypes.SqlInt32
		Get
			Return m_iParentID
		End Get
		Set(ByVal Value As SqlTypes.SqlInt32)
			' Unlike the key, this setter and all the setters below accept Null, which is then
			' sent to the database as NULL.
			m_iParentID = Value
		End Set
	End Property
	' -------------------------------------------------------------------------
	Public Property sBezeichnung() As SqlTypes.SqlString
		Get
			Return m_sBezeichnung
		End Get
		Set(ByVal Value As SqlTypes.SqlString)
			m_sBezeichnung = Value
		End Set
	End Property
	' -------------------------------------------------------------------------
	Public Property sBeschreibung() As SqlTypes.SqlString
		Get
			Return m_sBeschreibung
		End Get
		Set(ByVal Value As SqlTypes.SqlString)
			m_sBeschreibung = Value
		End Set
	End Property
	' -------------------------------------------------------------------------
	Public Property iSequenz() As SqlTypes.SqlInt32
		Get
			Return m_iSequenz
		End Get
		Set(ByVal Value As SqlTypes.SqlInt32)
			m_iSequenz = Value
		End Set
	End Property
	' -------------------------------------------------------------------------
	Public Property bAktiv() As SqlTypes.SqlBoolean
		Get
			Return m_bAktiv
		End Get
		Set(ByVal Value As SqlTypes.SqlBoolean)
			m_bAktiv = Value
		End Set
	End Property
	' -------------------------------------------------------------------------
	Public Property daErstellt_am() As SqlTypes.SqlDateTime
		Get
			Return m_daErstellt_am
		End Get
		Set(ByVal Value As SqlTypes.SqlDateTime)
			m_daErstellt_am = Value
		End Set
	End Property
	' -------------------------------------------------------------------------
	Public Property daMutiert_am() As SqlTypes.SqlDateTime
		Get
			Return m_daMutiert_am
		End Get
		Set(ByVal Value As SqlTypes.SqlDateTime)
			m_daMutiert_am = Value
		End Set
	End Property
	' -------------------------------------------------------------------------
	Public Property iMutierer() As SqlTypes.SqlInt32
		Get
			Return m_iMutierer
		End Get
		Set(ByVal Value As SqlTypes.SqlInt32)
			m_iMutierer = Value
		End Set
	End Property
#End Region

#End Region

End Class
End Namespace
