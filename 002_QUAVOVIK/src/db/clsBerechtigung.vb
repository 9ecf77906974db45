' Maps one row of the Berechtigung table onto typed SQL fields and moves it to and from the
' database through five stored procedures. Each method builds a SqlCommand whose parameters are
' filled from the private fields and runs it on the connection inherited from
' clsDBInteractionBase. It then reads the @iErrorCode output and turns any nonzero code into an
' exception, which is wrapped with the class and method name. If the base marks the connection as
' created locally, each method opens and closes it; otherwise it joins the provider's pending
' transaction and leaves the connection open. SelectOne and Delete need iBerechtigungNr set first,
' and SelectOne copies the returned row back into the fields.
Option Strict On

Imports QUAVOVIK.COMMON
Imports System.Data.SqlTypes
Imports System.Data
Imports System.Data.SqlClient
Imports QUAVOVIK.DB
Imports System.Security.Cryptography
Imports System.Xml.Serialization


Namespace DB
	''' <summary>
	''' Connection, connection provider, error code and row count fields are used here but not
	''' declared, so they come from clsDBInteractionBase and are shared by every call on one
	''' instance.
	''' </summary>
	Public Class clsBerechtigung
		Inherits clsDBInteractionBase

#Region "Private Members"
		''' <summary>
		''' SqlTypes are used so a database NULL can be held and passed straight to a parameter. A
		''' new object's fields start as the Null value of their structure, and SelectOne sets a
		''' field back to Null when its column is DBNull.
		''' </summary>
		Private m_bAktiv As SqlBoolean
		Private m_daErstellt_am As SqlDateTime
		Private m_daMutiert_am As SqlDateTime
		Private m_iCID As SqlInt32
		Private m_iMutierer As SqlInt32
		''' <summary>
		''' Key of the row. It is the only parameter built with isNullable False, and the property
		''' setter refuses Null.
		''' </summary>
		Private m_iBerechtigungNr As SqlInt32
		Private m_iParentID As SqlInt32
		Private m_iSequenz As SqlInt32
		Private m_sBezeichnung As SqlString
		Private m_sBeschreibung As SqlString
#End Region

#Region "Public CRUDL-Functions"
		''' <summary>
		''' Sends every field as an input parameter; SqlClient matches stored procedure parameters
		''' by name, not position. Returns True on success and never returns False, because every
		''' failure leaves as an exception.
		''' </summary>
		Public Overrides Function Insert() As Boolean

			Dim cmdInsert As SqlCommand = New SqlCommand

			cmdInsert.CommandText = "dbo.[pr_Berechtigung_Insert]"
			cmdInsert.CommandType = Data.CommandType.StoredProcedure
			cmdInsert.Connection = m_scoMainConnection

			Try
				' Arguments are size, direction, isNullable, precision 10, scale 0, no source
				' column, DataRowVersion.Proposed and the value. A Null SqlInt32 value is sent as
				' SQL NULL.
				cmdInsert.Parameters.Add(New SqlParameter("@iBerechtigungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iBerechtigungNr))
				cmdInsert.Parameters.Add(New SqlParameter("@iParentID", SqlDbType.Int, 4, ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iParentID))
				' Size 255 caps how many characters of the string are transmitted for this VarChar
				' parameter.
				cmdInsert.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sBezeichnung))
				cmdInsert.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sBeschreibung))
				cmdInsert.Parameters.Add(New SqlParameter("@iSequenz", SqlDbType.Int, 4, ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iSequenz))
				cmdInsert.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_bAktiv))
				cmdInsert.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_daErstellt_am))
				cmdInsert.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_daMutiert_am))
				cmdInsert.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iMutierer))
				cmdInsert.Parameters.Add(New SqlParameter("@iCID", SqlDbType.Int, 4, ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iCID))
				' Output only: the current m_iErrorCode is not sent, and the procedure's status
				' comes back in this parameter.
				cmdInsert.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iErrorCode))

				' A locally created connection is opened here and closed in Finally. A
				' provider-owned connection is used as it stands, and a pending transaction must
				' be attached, because SqlClient refuses to run a command without it while that
				' connection has an open local transaction.
				If m_bMainConnectionIsCreatedLocal Then
					m_scoMainConnection.Open()
				Else
					If m_cpMainConnectionProvider.bIsTransactionPending Then cmdInsert.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
				End If

				' The count is stored for callers but not checked, so an insert touching zero rows
				' does not fail here.
				m_iRowsAffected = cmdInsert.ExecuteNonQuery()

				' The output is cast to SqlInt32, then to Int32, and rewrapped. If the procedure
				' leaves it NULL, one of these casts throws and the Catch below handles it.
				m_iErrorCode = New SqlInt32(CType(CType(cmdInsert.Parameters("@iErrorCode").Value, SqlInt32), Int32))
				' Zero means success. A returned code of 5, for example, raises an exception with
				' the text "...reported the ErrorCode: 5".
				If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
					Throw New System.Exception("Stored Procedure 'pr_Berechtigung_Insert' reported the ErrorCode: " & m_iErrorCode.ToString())
				End If

				Return True

			Catch x As System.Exception
				' Every exception, including the error-code one thrown just above, is wrapped
				' again. The underlying cause stays available as InnerException.
				Throw New System.Exception("clsBerechtigung::Insert::Error occured.", x)
			Finally
				' Runs on success and failure alike: only a local connection is closed, so a
				' shared connection in a transaction stays open, and the command is always
				' disposed.
				If m_bMainConnectionIsCreatedLocal Then
					m_scoMainConnection.Close()
				End If
				cmdInsert.Dispose()
			End Try

		End Function

		''' <summary>
		''' Sends the same full parameter set as Insert, so any field not loaded or set beforehand
		''' is sent as NULL. Loading with SelectOne first keeps the unchanged columns.
		''' </summary>
		Public Overrides Function Update() As Boolean

			Dim cmdUpdate As SqlCommand = New SqlCommand

			cmdUpdate.CommandText = "dbo.[pr_Berechtigung_Update]"
			cmdUpdate.CommandType = Data.CommandType.StoredProcedure
			cmdUpdate.Connection = m_scoMainConnection

			Try
				cmdUpdate.Parameters.Add(New SqlParameter("@iBerechtigungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iBerechtigungNr))
				cmdUpdate.Parameters.Add(New SqlParameter("@iParentID", SqlDbType.Int, 4, ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iParentID))
				cmdUpdate.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sBezeichnung))
				cmdUpdate.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sBeschreibung))
				cmdUpdate.Parameters.Add(New SqlParameter("@iSequenz", SqlDbType.Int, 4, ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iSequenz))
				cmdUpdate.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_bAktiv))
				cmdUpdate.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_daErstellt_am))
				cmdUpdate.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_daMutiert_am))
				cmdUpdate.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iMutierer))
				cmdUpdate.Parameters.Add(New SqlParameter("@iCID", SqlDbType.Int, 4, ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iCID))
				cmdUpdate.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iErrorCode))

				If m_bMainConnectionIsCreatedLocal Then
					m_scoMainConnection.Open()
				Else
					' Enlists in the provider's pending transaction, for the same reason as in
					' Insert.
					If m_cpMainConnectionProvider.bIsTransactionPending Then cmdUpdate.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
				End If

				m_iRowsAffected = cmdUpdate.ExecuteNonQuery()

				m_iErrorCode = New SqlInt32(CType(CType(cmdUpdate.Parameters("@iErrorCode").Value, SqlInt32), Int32))
				If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
					Throw New System.Exception("Stored Procedure 'pr_Berechtigung_Update' reported the ErrorCode: " & m_iErrorCode.ToString())
				End If

				Return True

			Catch x As System.Exception
				Throw New System.Exception("clsBerechtigung::Update::Error occured.", x)
			Finally
				If m_bMainConnectionIsCreatedLocal Then
					m_scoMainConnection.Close()
				End If
				cmdUpdate.Dispose()
			End Try

		End Function

		''' <summary>
		''' Only the key and the error-code output are passed, so the other fields have no effect on
		''' what is deleted.
		''' </summary>
		Public Overrides Function Delete() As Boolean

			Dim cmdDelete As SqlCommand = New SqlCommand

			cmdDelete.CommandText = "dbo.[pr_Berechtigung_Delete]"
			cmdDelete.CommandType = Data.CommandType.StoredProcedure
			cmdDelete.Connection = m_scoMainConnection

			Try
				cmdDelete.Parameters.Add(New SqlParameter("@iBerechtigungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iBerechtigungNr))
				cmdDelete.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iErrorCode))

				If m_bMainConnectionIsCreatedLocal Then
					m_scoMainConnection.Open()
				Else
					If m_cpMainConnectionProvider.bIsTransactionPending Then cmdDelete.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
				End If

				m_iRowsAffected = cmdDelete.ExecuteNonQuery()

				m_iErrorCode = New SqlInt32(CType(CType(cmdDelete.Parameters("@iErrorCode").Value, SqlInt32), Int32))
				If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
					Throw New System.Exception("Stored Procedure 'pr_Berechtigung_Delete' reported the ErrorCode: " & m_iErrorCode.ToString())
				End If

				Return True

			Catch x As System.Exception
				Throw New System.Exception("clsBerechtigung::Delete::Error occured.", x)
			Finally
				If m_bMainConnectionIsCreatedLocal Then
					m_scoMainConnection.Close()
				End If
				cmdDelete.Dispose()
			End Try

		End Function

		''' <summary>
		''' Fills a DataTable named "Berechtigung" and, if a row comes back, copies its first row
		''' into the fields. The table is returned as well, so the caller gets the raw row and the
		''' typed properties from one call.
		''' </summary>
		Public Overrides Function SelectOne() As Data.DataTable

			Dim cmdSelectOne As SqlCommand = New SqlCommand
			cmdSelectOne.CommandText = "dbo.[pr_Berechtigung_SelectOne]"
			cmdSelectOne.CommandType = Data.CommandType.StoredProcedure

			Dim dtbReturnTable As DataTable = New DataTable("Berechtigung")
			' The adapter wraps the command. Fill opens and closes a closed connection on its own,
			' but here a local connection is already open and is left open for the Finally block.
			Dim sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelectOne)

			cmdSelectOne.Connection = m_scoMainConnection

			Try
				cmdSelectOne.Parameters.Add(New SqlParameter("@iBerechtigungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iBerechtigungNr))
				cmdSelectOne.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iErrorCode))

				If m_bMainConnectionIsCreatedLocal Then
					m_scoMainConnection.Open()
				Else
					If m_cpMainConnectionProvider.bIsTransactionPending Then cmdSelectOne.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
				End If

				' Output parameters are read only after Fill has finished consuming the result,
				' which is why the error code is checked afterwards.
				sdaSqlDataAdapter.Fill(dtbReturnTable)

				m_iErrorCode = New SqlInt32(CType(CType(cmdSelectOne.Parameters("@iErrorCode").Value, SqlInt32), Int32))
				If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
					Throw New System.Exception("Stored Procedure 'pr_Berechtigung_SelectOne' reported the ErrorCode: " & m_iErrorCode.ToString())
				End If

				' With zero rows the fields keep their previous values and an empty table is
				' returned without any error. Extra rows beyond the first are ignored in the
				' fields but remain in the table.
				If dtbReturnTable.Rows.Count > 0 Then
					' The key column is converted directly. Every other column below is first
					' tested for DBNull and mapped to the matching Null value.
					m_iBerechtigungNr = New SqlInt32(CType(dtbReturnTable.Rows(0).Item("BerechtigungNr"), Int32))

					' A DBNull ParentID becomes SqlInt32.Null, so iParentID.IsNull is True. A
					' stored 7 becomes SqlInt32(7).
					If dtbReturnTable.Rows(0).Item("ParentID") Is System.DBNull.Value Then
						m_iParentID = SqlInt32.Null
					Else
						m_iParentID = New SqlInt32(CType(dtbReturnTable.Rows(0).Item("ParentID"), Int32))
					End If
					If dtbReturnTable.Rows(0).Item("Bezeichnung") Is System.DBNull.Value Then
						m_sBezeichnung = SqlString.Null
					Else
						m_sBezeichnung = New SqlString(CType(dtbReturnTable.Rows(0).Item("Bezeichnung"), String))
					End If
					If dtbReturnTable.Rows(0).Item("Beschreibung") Is System.DBNull.Value Then
						m_sBeschreibung = SqlString.Null
					Else
						m_sBeschreibung = New SqlString(CType(dtbReturnTable.Rows(0).Item("Beschreibung"), String))
					End If
					If dtbReturnTable.Rows(0).Item("Sequenz") Is System.DBNull.Value Then
						m_iSequenz = SqlInt32.Null
					Else
						m_iSequenz = New SqlInt32(CType(dtbReturnTable.Rows(0).Item("Sequenz"), Int32))
					End If
					If dtbReturnTable.Rows(0).Item("Aktiv") Is System.DBNull.Value Then
						m_bAktiv = SqlBoolean.Null
					Else
						' The bit column arrives as Boolean and is wrapped in SqlBoolean; DBNull
						' becomes SqlBoolean.Null, distinct from False.
						m_bAktiv = New SqlBoolean(CType(dtbReturnTable.Rows(0).Item("Aktiv"), Boolean))
					End If
					If dtbReturnTable.Rows(0).Item("Erstellt_am") Is System.DBNull.Value Then
						m_daErstellt_am = SqlDateTime.Null
					Else
						' Datetime columns arrive as Date and are wrapped in SqlDateTime.
						m_daErstellt_am = New SqlDateTime(CType(dtbReturnTable.Rows(0).Item("Erstellt_am"), Date))
					End If
					If dtbReturnTable.Rows(0).Item("Mutiert_am") Is System.DBNull.Value Then
						m_daMutiert_am = SqlDateTime.Null
					Else
						m_daMutiert_am = New SqlDateTime(CType(dtbReturnTable.Rows(0).Item("Mutiert_am"), Date))
					End If
					If dtbReturnTable.Rows(0).Item("Mutierer") Is System.DBNull.Value Then
						m_iMutierer = SqlInt32.Null
					Else
						m_iMutierer = New SqlInt32(CType(dtbReturnTable.Rows(0).Item("Mutierer"), Int32))
					End If
					If dtbReturnTable.Rows(0).Item("CID") Is System.DBNull.Value Then
						m_iCID = SqlInt32.Null
					Else
						m_iCID = New SqlInt32(CType(dtbReturnTable.Rows(0).Item("CID"), Int32))
					End If

				End If

				' Returned only after the error-code check has passed, so a caller never receives
				' a table from a failed procedure call.
				Return dtbReturnTable

			Catch x As System.Exception
				' Wraps failures from parameter setup, Fill, the error-code check or the row
				' mapping alike.
				Throw New System.Exception("clsBerechtigung::SelectOne::Error occured.", x)
			Finally
				If m_bMainConnectionIsCreatedLocal Then
					m_scoMainConnection.Close()
				End If
				' Both the command and the adapter are disposed whether the call succeeded or
				' threw.
				cmdSelectOne.Dispose()
				sdaSqlDataAdapter.Dispose()
			End Try

		End Function

		''' <summary>
		''' Returns every row the procedure yields as a DataTable. Apart from the error code, none
		''' of the instance fields are read or changed.
		''' </summary>
		Public Overrides Function SelectAll() As DataTable

			Dim cmdSelect As SqlCommand = New SqlCommand
			cmdSelect.CommandText = "dbo.[pr_Berechtigung_SelectAll]"
			cmdSelect.CommandType = Data.CommandType.StoredProcedure

			Dim dtbReturnTable As DataTable = New DataTable("Berechtigung")
			Dim sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

			cmdSelect.Connection = m_scoMainConnection

			Try
				' The only parameter is the error-code output; the procedure takes no filter from
				' this object.
				cmdSelect.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iErrorCode))

				If m_bMainConnectionIsCreatedLocal Then
					m_scoMainConnection.Open()
				Else
					If m_cpMainConnectionProvider.bIsTransactionPending Then cmdSelect.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
				End If

				sdaSqlDataAdapter.Fill(dtbReturnTable)

				m_iErrorCode = New SqlInt32(CType(CType(cmdSelect.Parameters("@iErrorCode").Value, SqlInt32), Int32))
				If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
					Throw New System.Exception("Stored Procedure 'pr_Berechtigung_SelectAll' reported the ErrorCode: " & m_iErrorCode.ToString())
				End If

				' The table may be empty; zero rows is not treated as an error.
				Return dtbReturnTable

			Catch x As System.Exception
				Throw New System.Exception("clsBerechtigung::SelectAll::Error occured.", x)
			Finally
				If m_bMainConnectionIsCreatedLocal Then
					m_scoMainConnection.Close()
				End If
				cmdSelect.Dispose()
				sdaSqlDataAdapter.Dispose()
			End Try

		End Function
#End Region

#Region "Public Properties"
		''' <summary>
		''' Key property: the getter can still return Null on a fresh object, but the setter refuses
		''' to store Null.
		''' </summary>
		Public Property iBerechtigungNr() As SqlInt32
			Get
				Return m_iBerechtigungNr
			End Get
			Set(ByVal Value As SqlInt32)
				If Value.IsNull Then
					' ArgumentOutOfRangeException names the property, so a caller can tell a Null
					' key from a database failure, which arrives as a wrapped System.Exception.
					Throw New ArgumentOutOfRangeException("iBerechtigungNr", "iBerechtigungNr can't be NULL")
				End If
				m_iBerechtigungNr = Value
			End Set
		End Property
		''' <summary>
		''' Unlike the key, this and all the following setters accept Null and store it unchecked;
		''' Insert and Update then send it as SQL NULL.
		''' </summary>
		Public Property iParentID() As SqlInt32
			Get
				Return m_iParentID
			End Get
			Set(ByVal Value As SqlInt32)
				m_iParentID = Value
			End Set
		End Property
		Public Property sBezeichnung() As SqlString
			Get
				Return m_sBezeichnung
			End Get
			Set(ByVal Value As SqlString)
				m_sBezeichnung = Value
			End Set
		End Property
		Public Property sBeschreibung() As SqlString
			Get
				Return m_sBeschreibung
			End Get
			Set(ByVal Value As SqlString)
				m_sBeschreibung = Value
			End Set
		End Property
		Public Property iSequenz() As SqlInt32
			Get
				Return m_iSequenz
			End Get
			Set(ByVal Value As SqlInt32)
				m_iSequenz = Value
			End Set
		End Property
		Public Property bAktiv() As SqlBoolean
			Get
				Return m_bAktiv
			End Get
			Set(ByVal Value As SqlBoolean)
				m_bAktiv = Value
			End Set
		End Property
		Public Property daErstellt_am() As SqlDateTime
			Get
				Return m_daErstellt_am
			End Get
			Set(ByVal Value As SqlDateTime)
				m_daErstellt_am = Value
			End Set
		End Property
		Public Property daMutiert_am() As SqlDateTime
			Get
				Return m_daMutiert_am
			End Get
			Set(ByVal Value As SqlDateTime)
				m_daMutiert_am = Value
			End Set
		End Property
		Public Property iMutierer() As SqlInt32
			Get
				Return m_iMutierer
			End Get
			Set(ByVal Value As SqlInt32)
				m_iMutierer = Value
			End Set
		End Property
		Public Property iCID() As SqlInt32
			Get
				Return m_iCID
			End Get
			Set(ByVal Value As SqlInt32)
				m_iCID = Value
			End Set
		End Property

#End Region


#Region "Constructors"
		''' <summary>
		''' Only calls the base constructor, which is where the connection fields used by the CRUD
		''' methods must be prepared; all field values start as Null.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
#End Region

	End Class
End Namespace
