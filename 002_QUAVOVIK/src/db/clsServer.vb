' Maps one server record between SqlTypes fields and the pr_Server_* stored procedures, using the
' connection, connection-provider, error-code and row-count members inherited from
' clsDBInteractionBase. Insert, Update, Delete, SelectOne and SelectAll each build a
' stored-procedure command. If the connection was created locally they open it; otherwise they
' join the provider's pending transaction. Each then executes, reads the @iErrorCode output and
' throws on any non-zero or Null value. SelectOne also copies the first returned row back into the
' fields, so a caller sets iServerNr first and then reads the properties. The properties are the
' only way in or out of that shared state.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Namespace DB
Public Class clsServer
	Inherits clsDBInteractionBase

#Region "Member variables"
	''' <summary>
	''' Each field mirrors the column of the same name that SelectOne reads and that Insert and
	''' Update send. A field that is never assigned stays a default SqlTypes struct, which is Null
	''' and goes to the procedure as a database NULL.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iCID As SqlInt32
	Private m_iMutierer As SqlInt32
	''' <summary>
	''' Key of the record: SelectOne, Update and Delete find the row by it, and it is the only
	''' parameter declared non-nullable.
	''' </summary>
	Private m_iServerNr As SqlInt32
  Private m_iParentID As SqlInt32
  Private m_iSequenz As SqlInt32
  Private m_sBezeichnung As SqlString
  Private m_sBeschreibung As SqlString
#End Region

#Region "Constructor"
	''' <summary>
	''' Nothing is initialised here, so every field, including m_iServerNr, starts out Null until a
	''' property setter or SelectOne fills it.
	''' </summary>
	Public Sub New()

  End Sub
#End Region

#Region "Public methods"
  ''' <summary>
  ''' Returns True on success and never returns False: any failure, including a non-zero procedure
  ''' error code, leaves as an exception.
  ''' </summary>
  Public Overrides Function Insert() As Boolean

    Dim sp_cmdInsertSQLCmd As SqlCommand = New SqlCommand()

    sp_cmdInsertSQLCmd.CommandText = "dbo.[pr_Server_Insert]"
    sp_cmdInsertSQLCmd.CommandType = System.Data.CommandType.StoredProcedure
    sp_cmdInsertSQLCmd.Connection = m_scoMainConnection

    Try
      ' The arguments are size, direction, isNullable, precision 10, scale 0, an empty source
      ' column, DataRowVersion.Proposed and the current field value. The field is read now, so
      ' changes made to it after this line are not sent.
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iServerNr", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iServerNr))
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iParentID", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iParentID))
      ' ADO.NET cuts VarChar input longer than the declared size of 255 down to that size instead
      ' of raising an error.
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@sBezeichnung", System.Data.SqlDbType.VarChar, 255, System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_sBezeichnung))
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@sBeschreibung", System.Data.SqlDbType.VarChar, 255, System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_sBeschreibung))
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iSequenz", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iSequenz))
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@bAktiv", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_bAktiv))
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@daErstellt_am", System.Data.SqlDbType.DateTime, 8, System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_daErstellt_am))
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@daMutiert_am", System.Data.SqlDbType.DateTime, 8, System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_daMutiert_am))
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iMutierer", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iMutierer))
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iCID", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iCID))
      ' The value passed for an Output parameter is not sent. The procedure's value replaces it
      ' after execution and is read back below.
      sp_cmdInsertSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iErrorCode", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iErrorCode))

      ' A locally created connection is opened and closed around this single call. A
      ' provider-owned connection is never opened here, so it must already be open when the method
      ' runs.
      If m_bMainConnectionIsCreatedLocal = True Then
        m_scoMainConnection.Open()
      Else
        ' When the provider's connection has a pending transaction, SqlCommand refuses to execute
        ' unless its Transaction is set. This line enlists the insert in that transaction, so a
        ' later rollback also undoes it.
        If Me.m_cpMainConnectionProvider.bIsTransactionPending Then
          sp_cmdInsertSQLCmd.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
        End If
      End If

      ' Stored for callers in the inherited row count. Nothing here checks it, so a procedure that
      ' touches no rows but returns error code 0 still counts as success.
      m_iRowsAffected = sp_cmdInsertSQLCmd.ExecuteNonQuery()

      Me.m_iErrorCode = New SqlInt32(CType(sp_cmdInsertSQLCmd.Parameters("@iErrorCode").Value, SqlInt32))

      ' SqlInt32.Equals is False when one side is Null. A missing error code therefore throws just
      ' like a non-zero one, for example 0 passes while 5 or Null throws.
      If (Not (m_iErrorCode.Equals(New SqlInt32(0)))) Then
        Throw New System.Exception("Stored Procedure 'pr_Server_Insert' reported the ErrorCode: " + Me.m_iErrorCode.ToString())
      End If

      Return True

    Catch ex As Exception
      ' This also catches the error-code exception thrown just above, so callers always see this
      ' generic message with the real cause in InnerException.
      Throw New System.Exception("clsServer::Insert::Error occured.", ex)

    Finally
      ' Only a locally created connection is closed, so a shared provider connection and its
      ' transaction stay usable for the calls that follow.
      If m_bMainConnectionIsCreatedLocal = True Then
        m_scoMainConnection.Close()
      End If
      sp_cmdInsertSQLCmd.Dispose()
    End Try

  End Function

	''' <summary>
	''' Sends the same eleven parameters as Insert, so any field left Null is written as NULL rather
	''' than keeping its stored value. Load with SelectOne first if only some columns should change.
	''' </summary>
	Public Overrides Function Update() As Boolean

    Dim sp_cmdUpdateSQLCmd As SqlCommand = New SqlCommand()

    sp_cmdUpdateSQLCmd.CommandText = "dbo.[pr_Server_Update]"
    sp_cmdUpdateSQLCmd.CommandType = System.Data.CommandType.StoredProcedure
    sp_cmdUpdateSQLCmd.Connection = m_scoMainConnection

    Try
      ' The row to change is picked by this key. Setting it through iServerNr guarantees it is not
      ' Null.
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iServerNr", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iServerNr))
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iParentID", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iParentID))
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@sBezeichnung", System.Data.SqlDbType.VarChar, 255, System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_sBezeichnung))
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@sBeschreibung", System.Data.SqlDbType.VarChar, 255, System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_sBeschreibung))
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iSequenz", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iSequenz))
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@bAktiv", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_bAktiv))
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@daErstellt_am", System.Data.SqlDbType.DateTime, 8, System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_daErstellt_am))
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@daMutiert_am", System.Data.SqlDbType.DateTime, 8, System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_daMutiert_am))
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iMutierer", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iMutierer))
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iCID", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iCID))
      sp_cmdUpdateSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iErrorCode", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iErrorCode))

      If m_bMainConnectionIsCreatedLocal = True Then
        m_scoMainConnection.Open()
      Else
        If Me.m_cpMainConnectionProvider.bIsTransactionPending Then
          sp_cmdUpdateSQLCmd.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
        End If
      End If

      ' As with Insert, a key that matches no row is not detected here unless the procedure
      ' reports it through @iErrorCode.
      m_iRowsAffected = sp_cmdUpdateSQLCmd.ExecuteNonQuery()

      Me.m_iErrorCode = New SqlInt32(CType(sp_cmdUpdateSQLCmd.Parameters("@iErrorCode").Value, SqlInt32))

      If (Not (m_iErrorCode.Equals(New SqlInt32(0)))) Then
        Throw New System.Exception("Stored Procedure 'pr_Server_Update' reported the ErrorCode: " + Me.m_iErrorCode.ToString())
      End If

      Return True

    Catch ex As Exception
      Throw New System.Exception("clsServer::Update::Error occured.", ex)

    Finally
      If m_bMainConnectionIsCreatedLocal = True Then
        m_scoMainConnection.Close()
      End If
      sp_cmdUpdateSQLCmd.Dispose()
    End Try

  End Function

	''' <summary>
	''' Needs only the key. The other fields are neither sent nor cleared, so the object still holds
	''' the deleted record's values afterwards.
	''' </summary>
	Public Overrides Function Delete() As Boolean

    Dim sp_cmdDeleteSQLCmd As SqlCommand = New SqlCommand()

    sp_cmdDeleteSQLCmd.CommandText = "dbo.[pr_Server_Delete]"
    sp_cmdDeleteSQLCmd.CommandType = System.Data.CommandType.StoredProcedure
    sp_cmdDeleteSQLCmd.Connection = m_scoMainConnection

    Try
      sp_cmdDeleteSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iServerNr", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iServerNr))
      sp_cmdDeleteSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iErrorCode", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iErrorCode))

      If m_bMainConnectionIsCreatedLocal = True Then
        m_scoMainConnection.Open()
      Else
        If Me.m_cpMainConnectionProvider.bIsTransactionPending Then
          ' Runs the delete inside the provider's pending transaction so it commits or rolls back
          ' together with the other calls on that connection.
          sp_cmdDeleteSQLCmd.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
        End If
      End If

      m_iRowsAffected = sp_cmdDeleteSQLCmd.ExecuteNonQuery()

      Me.m_iErrorCode = New SqlInt32(CType(sp_cmdDeleteSQLCmd.Parameters("@iErrorCode").Value, SqlInt32))

      If (Not (m_iErrorCode.Equals(New SqlInt32(0)))) Then
        Throw New System.Exception("Stored Procedure 'pr_Server_Delete' reported the ErrorCode: " + Me.m_iErrorCode.ToString())
      End If

      Return True

    Catch ex As Exception
      Throw New System.Exception("clsServer::Delete::Error occured.", ex)

    Finally
      If m_bMainConnectionIsCreatedLocal = True Then
        m_scoMainConnection.Close()
      End If
      sp_cmdDeleteSQLCmd.Dispose()
    End Try

  End Function

	''' <summary>
	''' Returns the raw result table and, when it has at least one row, also overwrites every field
	''' from row 0. Zero rows returns an empty table and leaves the fields exactly as they were.
	''' </summary>
	Public Overrides Function SelectOne() As DataTable

    Dim sp_cmdSelectOneSQLCmd As SqlCommand = New SqlCommand()

    sp_cmdSelectOneSQLCmd.CommandText = "dbo.[pr_Server_SelectOne]"
    sp_cmdSelectOneSQLCmd.CommandType = System.Data.CommandType.StoredProcedure

    Dim dt As DataTable = New DataTable("Server")
    ' The adapter keeps a reference to this same command object, so the connection, parameters and
    ' transaction set on it afterwards still apply when Fill runs.
    Dim da As SqlDataAdapter = New SqlDataAdapter(sp_cmdSelectOneSQLCmd)

    sp_cmdSelectOneSQLCmd.Connection = m_scoMainConnection

    Try
      sp_cmdSelectOneSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iServerNr", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iServerNr))
      sp_cmdSelectOneSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iErrorCode", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iErrorCode))

      If m_bMainConnectionIsCreatedLocal = True Then
        m_scoMainConnection.Open()
      Else
        If Me.m_cpMainConnectionProvider.bIsTransactionPending Then
          sp_cmdSelectOneSQLCmd.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
        End If
      End If

      ' Fill leaves the connection in the state it found it, so the open and close around it stay
      ' under this method's control. The output parameter is readable once Fill has finished
      ' reading the results.
      da.Fill(dt)

      Me.m_iErrorCode = New SqlInt32(CType(sp_cmdSelectOneSQLCmd.Parameters("@iErrorCode").Value, SqlInt32))

      If (Not (m_iErrorCode.Equals(New SqlInt32(0)))) Then
        Throw New System.Exception("Stored Procedure 'pr_Server_SelectOne' reported the ErrorCode: " + Me.m_iErrorCode.ToString())
      Else
        ' Only the first row is used. Any further rows returned by the procedure stay in the table
        ' but never reach the fields.
        If dt.Rows.Count > 0 Then
					' ServerNr is read without a DBNull test, so the procedure must never return
					' NULL in that column, because CInt on DBNull throws and the call fails with
					' the wrapped error.
					m_iServerNr = New SqlInt32(CInt(dt.Rows(0).Item("ServerNr")))
          ' Each nullable column maps DBNull to the matching SqlTypes Null. For example, a NULL
          ' ParentID gives m_iParentID = SqlInt32.Null and iParentID.IsNull = True, while 7 gives
          ' SqlInt32 7.
          If dt.Rows(0).Item("ParentID") Is System.DBNull.Value Then
            m_iParentID = SqlInt32.Null
          Else
            m_iParentID = New SqlInt32(CInt(dt.Rows(0).Item("ParentID")))
          End If
          If dt.Rows(0).Item("Bezeichnung") Is System.DBNull.Value Then
            m_sBezeichnung = SqlString.Null
          Else
            m_sBezeichnung = New SqlString(CType(dt.Rows(0).Item("Bezeichnung"), String))
          End If
          If dt.Rows(0).Item("Beschreibung") Is System.DBNull.Value Then
            m_sBeschreibung = SqlString.Null
          Else
            m_sBeschreibung = New SqlString(CType(dt.Rows(0).Item("Beschreibung"), String))
          End If
          If dt.Rows(0).Item("Sequenz") Is System.DBNull.Value Then
            m_iSequenz = SqlInt32.Null
          Else
            m_iSequenz = New SqlInt32(CInt(dt.Rows(0).Item("Sequenz")))
          End If
          If dt.Rows(0).Item("Aktiv") Is System.DBNull.Value Then
            m_bAktiv = SqlBoolean.Null
          Else
            ' CBool accepts the bit column's Boolean value and also numeric values, where 0 is
            ' False and anything else is True.
            m_bAktiv = New SqlBoolean(CBool(dt.Rows(0).Item("Aktiv")))
          End If
          If dt.Rows(0).Item("Erstellt_am") Is System.DBNull.Value Then
            m_daErstellt_am = SqlDateTime.Null
          Else
            ' SqlDateTime only covers 1753 through 9999, which matches SQL Server datetime, so
            ' values read from such a column always fit.
            m_daErstellt_am = New SqlDateTime(CDate(dt.Rows(0).Item("Erstellt_am")))
          End If
          If dt.Rows(0).Item("Mutiert_am") Is System.DBNull.Value Then
            m_daMutiert_am = SqlDateTime.Null
          Else
            m_daMutiert_am = New SqlDateTime(CDate(dt.Rows(0).Item("Mutiert_am")))
          End If
          If dt.Rows(0).Item("Mutierer") Is System.DBNull.Value Then
            m_iMutierer = SqlInt32.Null
          Else
            m_iMutierer = New SqlInt32(CInt(dt.Rows(0).Item("Mutierer")))
          End If
          If dt.Rows(0).Item("CID") Is System.DBNull.Value Then
            m_iCID = SqlInt32.Null
          Else
            m_iCID = New SqlInt32(CInt(dt.Rows(0).Item("CID")))
          End If
        End If
      End If

      ' The table is returned even though the fields have already been updated, so callers can use
      ' either form.
      Return dt
    Catch ex As Exception
      Throw New System.Exception("clsServer::SelectOne::Error occured.", ex)

    Finally
      If m_bMainConnectionIsCreatedLocal = True Then
        m_scoMainConnection.Close()
      End If
      sp_cmdSelectOneSQLCmd.Dispose()
      ' The adapter is disposed along with the command. The returned DataTable is independent of
      ' both and stays usable.
      da.Dispose()
    End Try

  End Function

	''' <summary>
	''' Reads every row into the returned table and changes none of the record fields. Only the
	''' error code and connection handling are shared with the other methods.
	''' </summary>
	Public Overrides Function SelectAll() As DataTable

    Dim sp_cmdSelectAllSQLCmd As SqlCommand = New SqlCommand()

    sp_cmdSelectAllSQLCmd.CommandText = "dbo.[pr_Server_SelectAll]"
    sp_cmdSelectAllSQLCmd.CommandType = System.Data.CommandType.StoredProcedure

    Dim dt As DataTable = New DataTable("Server")
    Dim da As SqlDataAdapter = New SqlDataAdapter(sp_cmdSelectAllSQLCmd)

    sp_cmdSelectAllSQLCmd.Connection = m_scoMainConnection

    Try
      sp_cmdSelectAllSQLCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@iErrorCode", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, m_iErrorCode))

      If m_bMainConnectionIsCreatedLocal = True Then
        m_scoMainConnection.Open()
      Else
        If Me.m_cpMainConnectionProvider.bIsTransactionPending Then
          sp_cmdSelectAllSQLCmd.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
        End If
      End If

      ' No parameters besides the error code are sent, so the procedure's own filtering and
      ' ordering decide which rows come back.
      da.Fill(dt)

      Me.m_iErrorCode = New SqlInt32(CType(sp_cmdSelectAllSQLCmd.Parameters("@iErrorCode").Value, SqlInt32))

      If (Not (m_iErrorCode.Equals(New SqlInt32(0)))) Then
        ' Thrown inside the Try, so it reaches the caller wrapped as the SelectAll error with this
        ' message as InnerException.
        Throw New System.Exception("Stored Procedure 'pr_Server_SelectAll' reported the ErrorCode: " + Me.m_iErrorCode.ToString())
      End If

      Return dt
    Catch ex As Exception
      Throw New System.Exception("clsServer::SelectAll::Error occured.", ex)

    Finally
      If m_bMainConnectionIsCreatedLocal = True Then
        m_scoMainConnection.Close()
      End If
      sp_cmdSelectAllSQLCmd.Dispose()
      da.Dispose()
    End Try

  End Function
#End Region

#Region "Public Properties"

  Public Property iServerNr() As SqlInt32
    Get
      Return m_iServerNr
    End Get
    Set(ByVal Value As SqlInt32)
      ' Rejects SqlInt32.Null with ArgumentOutOfRangeException and leaves the previous key in
      ' place. A plain Integer such as 12 converts implicitly to a non-null SqlInt32 and is
      ' accepted.
      If (Value.IsNull = True) Then
        Throw New ArgumentOutOfRangeException("iServerNr", "iServerNr can't be NULL")
      Else
        m_iServerNr = Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Like the setters after it, this accepts Null freely. The CType is a same-type conversion, so
  ''' the value is stored unchanged and a Null becomes a database NULL on the next Insert or Update.
  ''' </summary>
  Public Property iParentID() As SqlInt32
    Get
      Return m_iParentID
    End Get
    Set(ByVal Value As SqlInt32)
      m_iParentID = CType(Value, SqlInt32)
    End Set
  End Property

  Public Property sBezeichnung() As SqlString
    Get
      Return m_sBezeichnung
    End Get
    Set(ByVal Value As SqlString)
      m_sBezeichnung = CType(Value, SqlString)
    End Set
  End Property

  Public Property sBeschreibung() As SqlString
    Get
      Return m_sBeschreibung
    End Get
    Set(ByVal Value As SqlString)
      m_sBeschreibung = CType(Value, SqlString)
    End Set
  End Property

  Public Property iSequenz() As SqlInt32
    Get
      Return m_iSequenz
    End Get
    Set(ByVal Value As SqlInt32)
      m_iSequenz = CType(Value, SqlInt32)
    End Set
  End Property

  Public Property bAktiv() As SqlBoolean
    Get
      Return m_bAktiv
    End Get
    Set(ByVal Value As SqlBoolean)
      m_bAktiv = CType(Value, SqlBoolean)
    End Set
  End Property

  ''' <summary>
  ''' Not filled in automatically: Insert and Update send whatever value is held here, and Null when
  ''' the caller never set it.
  ''' </summary>
  Public Property daErstellt_am() As SqlDateTime
    Get
      Return m_daErstellt_am
    End Get
    Set(ByVal Value As SqlDateTime)
      m_daErstellt_am = CType(Value, SqlDateTime)
    End Set
  End Property

  Public Property daMutiert_am() As SqlDateTime
    Get
      Return m_daMutiert_am
    End Get
    Set(ByVal Value As SqlDateTime)
      m_daMutiert_am = CType(Value, SqlDateTime)
    End Set
  End Property

  Public Property iMutierer() As SqlInt32
    Get
      Return m_iMutierer
    End Get
    Set(ByVal Value As SqlInt32)
      m_iMutierer = CType(Value, SqlInt32)
    End Set
  End Property

  ''' <summary>
  ''' Last of the nullable fields that Insert and Update send and SelectOne refreshes, stored as
  ''' given with no range check.
  ''' </summary>
  Public Property iCID() As SqlInt32
    Get
      Return m_iCID
    End Get
    Set(ByVal Value As SqlInt32)
      m_iCID = CType(Value, SqlInt32)
    End Set
  End Property
#End Region

End Class

End Namespace
