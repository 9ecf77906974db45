Option Strict On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Xml.XPath
Imports System.Xml.Serialization

Namespace DB
''' <summary>
''' Data access for one Verwaltung_mit record. The fields mirror one row, and each method maps them
''' to or from a dbo stored procedure. Connection and transaction handling come from
''' clsDBInteractionBase.
''' </summary>
Public Class clsVerwaltung_mit
        Inherits clsDBInteractionBase

#Region " Class Member Declarations "
	''' <summary>
	''' SqlTypes let a field hold Null; a field never set keeps the default Null and is sent to the
	''' database as NULL.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iMutierer As SqlInt32
    Private m_iSequenz As SqlInt32
    Private m_iParentID As SqlInt32
    Private m_iVerwaltung_mitNr As SqlInt32
	Private m_sBeschreibung, m_sBezeichnung As SqlString
#End Region

#Region " Public Class Methods "

    ''' <summary>
    ''' Writes all fields through pr_Verwaltung_mit_Insert. The key is passed in as an input, so it
    ''' has to be set before the call; no generated key is read back.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        'create a SqlCommand object for this query
        Dim InsertCommand As New SqlCommand()

        'we'll call a stored procedure named pr_Verwaltung_mit_Insert
        InsertCommand.CommandText = "dbo.[pr_Verwaltung_mit_Insert]"
        InsertCommand.CommandType = CommandType.StoredProcedure

        'set the SqlCommand to the SqlConnection
        InsertCommand.Connection = m_scoMainConnection

        Try
            ' BEGIN:    Set each parameters from local variables to Database Parameters
            InsertCommand.Parameters.Add(New SqlParameter("@iVerwaltung_mitNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iVerwaltung_mitNr))

            ' Every column except the key is declared nullable, so a Null field here stores NULL.
            InsertCommand.Parameters.Add(New SqlParameter("@iParentID", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iParentID))
            ' With Size 255, a longer string is cut to 255 characters before it is sent, so no
            ' length error comes back.
            InsertCommand.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBezeichnung))
            InsertCommand.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBeschreibung))
            InsertCommand.Parameters.Add(New SqlParameter("@iSequenz", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iSequenz))

            InsertCommand.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bAktiv))
            InsertCommand.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daErstellt_am))
            InsertCommand.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daMutiert_am))
            InsertCommand.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iMutierer))

            ' END:    Parameter Declarations for the SP
            'add the return value parameter. it is a good practice to assign values to all parameters
            InsertCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            ' If the base class is handling the connection then open it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                ' Opened only when this object owns the connection; a shared connection is
                ' expected to be open already.
                m_scoMainConnection.Open()
            Else
                ' check if we are part of a transaction
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    ' SqlClient refuses to run a command on a connection with a pending local
                    ' transaction unless the command is given that transaction, so this assignment
                    ' is required whenever the connection is shared.
                    InsertCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            'execute the command
            m_iRowsAffected = InsertCommand.ExecuteNonQuery()

            'fill the return value (previously added as a parameter) into
            'this object's attribute
            m_iErrorCode = New SqlInt32(CInt(CType(InsertCommand.Parameters("@iErrorCode").Value, SqlInt32)))


            'check if the ReturnValue from the database is different from 0 (zero means OK)
            'which generally means there was an error
            If (m_iErrorCode.Equals(New SqlInt32(0)) = False) Then
                ' This throw is raised inside the Try, so the Catch below wraps it; callers see
                ' the generic message, with this one as the InnerException.
                Throw New Exception("Stored Procedure 'pr_Verwaltung_mit_Insert' reported the ErrorCode: " + m_iErrorCode.ToString())
            Else
                ' Every failure throws, so the method never returns False.
                Return True
            End If

        Catch ex As Exception
            'Cleanup and throw another exception
            Throw New Exception("clsVerwaltung_mit::Insert::Error occured.", ex)

        Finally
            'this "finally" block will execute whether any error occurs or not

            ' If the base class is handling the connection then close it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                ' A connection supplied by a provider is left open; its owner closes it.
                m_scoMainConnection.Close()
            End If

            'of course, always clean up
            InsertCommand.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Overwrites every column of the row named by the key with the current field values, Null
    ''' fields included, through pr_Verwaltung_mit_Update.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        'create a SqlCommand object for this query
        Dim UpdateCommand As New SqlCommand()

        'set basic information about the command object
        'we'll call a stored procedure named pr_Verwaltung_mit_Update
        UpdateCommand.CommandText = "dbo.[pr_Verwaltung_mit_Update]"
        UpdateCommand.CommandType = CommandType.StoredProcedure

        ' Set the connection for the command
        UpdateCommand.Connection = m_scoMainConnection

        ' Same parameter list as Insert; here the key selects which row the procedure changes.
        Try
            ' BEGIN:    Set each parameters from local variables to Database Parameters
            ' Note that this part of the code will differ from the one that calls the Insert SP
            ' since this will include the Primary Key(s)
            UpdateCommand.Parameters.Add(New SqlParameter("@iVerwaltung_mitNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iVerwaltung_mitNr))

            UpdateCommand.Parameters.Add(New SqlParameter("@iParentID", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iParentID))
            UpdateCommand.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBezeichnung))
            UpdateCommand.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBeschreibung))
            UpdateCommand.Parameters.Add(New SqlParameter("@iSequenz", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iSequenz))

            UpdateCommand.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bAktiv))
            UpdateCommand.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daErstellt_am))
            UpdateCommand.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daMutiert_am))
            UpdateCommand.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iMutierer))

            ' END:    Parameter Declarations for the SP
            'add this parameter to catch any return value form the SP
            UpdateCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            ' If the base class is handling the connection then open it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                ' check if we are part of a transaction
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    UpdateCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            'execute the command
            m_iRowsAffected = UpdateCommand.ExecuteNonQuery()

            'fill the return value (previously added as a parameter) into
            'this object's attribute
            m_iErrorCode = New SqlInt32(CInt(CType(UpdateCommand.Parameters("@iErrorCode").Value, SqlInt32)))


            'check if the ReturnValue from the database is different from 0 (zero means OK)
            'which generally means there was an error
            If (m_iErrorCode.Equals(New SqlInt32(0)) = False) Then
                ' As in Insert, the Catch below wraps this exception.
                Throw New Exception("Stored Procedure 'pr_Verwaltung_mit_Update' reported the ErrorCode: " + m_iErrorCode.ToString())
            Else
                Return True
            End If

        Catch ex As Exception
            'Cleanup and throw another exception
            Throw New Exception("clsVerwaltung_mit::Update::Error occured.", ex)

        Finally
            'this "finally" block will execute whether any error occurs or not

            ' If the base class is handling the connection then close it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If

            'of course, always clean up
            UpdateCommand.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Removes the row named by the key; only the key and the error code are sent. Success depends
    ''' on the error code alone, as m_iRowsAffected is stored but not compared.
    ''' </summary>
    Public Overrides Function [Delete]() As Boolean
        'create a SqlCommand object for this query
        Dim DeleteCommand As New SqlCommand()

        'set basic information about the command object
        'we'll call a stored procedure named pr_Verwaltung_mit_Delete
        DeleteCommand.CommandText = "dbo.[pr_Verwaltung_mit_Delete]"
        DeleteCommand.CommandType = CommandType.StoredProcedure

        ' Set the connection fot the command
        DeleteCommand.Connection = m_scoMainConnection

        Try
            ' BEGIN:    Set each parameters from local variables to Database Parameters
            ' Note that this part of the code will differ from the one that calls the Insert SP
            ' since this will include the Primary Key(s)
            DeleteCommand.Parameters.Add(New SqlParameter("@iVerwaltung_mitNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iVerwaltung_mitNr))

            ' END:    Parameter Declarations for the SP
            'add this parameter to catch any return value form the SP
            DeleteCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            ' If the base class is handling the connection then open it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                ' check if we are part of a transaction
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    DeleteCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            'execute the command
            m_iRowsAffected = DeleteCommand.ExecuteNonQuery()

            'fill the return value (previously added as a parameter) into
            'this object's attribute
            m_iErrorCode = New SqlInt32(CInt(CType(DeleteCommand.Parameters("@iErrorCode").Value, SqlInt32)))


            'check if the ReturnValue from the database is different from 0 (zero means OK)
            'which generally means there was an error
            If (m_iErrorCode.Equals(New SqlInt32(0)) = False) Then
                Throw New Exception("Stored Procedure 'pr_Verwaltung_mit_Delete' reported the ErrorCode: " + m_iErrorCode.ToString())
            Else
                Return True
            End If

        Catch ex As Exception
            'Cleanup and throw another exception
            Throw New Exception("clsVerwaltung_mit::Delete::Error occured.", ex)

        Finally
            'this "finally" block will execute whether any error occurs or not

            ' If the base class is handling the connection then close it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If

            'of course, always clean up
            DeleteCommand.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Loads the row named by the key into the fields and also returns it as a table. When no row
    ''' matches, the table is empty and the fields keep their previous values.
    ''' </summary>
    Public Overrides Function SelectOne() As DataTable
        'create a SqlCommand object for this query
        Dim SelectCommand As New SqlCommand()

        'set basic information about the command object
        'we'll call a stored procedure named pr_Verwaltung_mit_SelectOne
        SelectCommand.CommandText = "dbo.[pr_Verwaltung_mit_SelectOne]"
        SelectCommand.CommandType = CommandType.StoredProcedure

        'create a DataTable that will contain the data
        Dim myDataTable As New DataTable("Verwaltung_mit")

        'create a SqlDataAdapter object for filling the DataTable
        Dim myDataAdapter As New SqlDataAdapter(SelectCommand)

        ' Set the connection for the command
        SelectCommand.Connection = m_scoMainConnection

        Try
            ' The row is looked up by this key alone, so it has to be set before the call.
            SelectCommand.Parameters.Add(New SqlParameter("@iVerwaltung_mitNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iVerwaltung_mitNr))

            'add this parameter to catch any return value form the SP
            SelectCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            ' If the base class is handling the connection then open it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                ' check if we are part of a transaction
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    SelectCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            'Fill the DataTable by the results of the SelectCommand
            myDataAdapter.Fill(myDataTable)

            'fill the return value (previously added as a parameter) into
            'this object's attribute
            m_iErrorCode = New SqlInt32(CInt(CType(SelectCommand.Parameters("@iErrorCode").Value, SqlInt32)))


            'check if the ReturnValue from the database is different from 0 (zero means OK)
            'which generally means there was an error
            If (m_iErrorCode.Equals(New SqlInt32(0)) = False) Then
                ' Thrown before any field is read, so a failed call leaves the fields unchanged.
                Throw New Exception("Stored Procedure 'pr_Verwaltung_mit_SelectOne' reported the ErrorCode: " + m_iErrorCode.ToString())
            End If

            'check to see if a record was actually loaded (the user key may
            'be incorrect)
            If (myDataTable.Rows.Count > 0) Then
                'load the attributes from the data row
                m_iVerwaltung_mitNr = CInt(myDataTable.Rows(0)("Verwaltung_mitNr"))
                ' Each nullable column is tested for DBNull first because CInt, CStr, CBool and
                ' CDate throw on DBNull.
                If (myDataTable.Rows(0)("ParentID") Is DBNull.Value) Then
                    m_iParentID = SqlInt32.Null
                Else
                    m_iParentID = CInt(myDataTable.Rows(0)("ParentID"))
                End If
                If (myDataTable.Rows(0)("Bezeichnung") Is DBNull.Value) Then
                    m_sBezeichnung = SqlString.Null
                Else
                    m_sBezeichnung = CStr(myDataTable.Rows(0)("Bezeichnung"))
                End If
                If (myDataTable.Rows(0)("Beschreibung") Is DBNull.Value) Then
                    m_sBeschreibung = SqlString.Null
                Else
                    m_sBeschreibung = CStr(myDataTable.Rows(0)("Beschreibung"))
                End If
                If (myDataTable.Rows(0)("Sequenz") Is DBNull.Value) Then
                    m_iSequenz = SqlInt32.Null
                Else
                    m_iSequenz = CInt(myDataTable.Rows(0)("Sequenz"))
                End If
                If (myDataTable.Rows(0)("Aktiv") Is DBNull.Value) Then
                    m_bAktiv = SqlBoolean.Null
                Else
                    m_bAktiv = CBool(myDataTable.Rows(0)("Aktiv"))
                End If
                If (myDataTable.Rows(0)("Erstellt_am") Is DBNull.Value) Then
                    m_daErstellt_am = SqlDateTime.Null
                Else
                    m_daErstellt_am = CDate(myDataTable.Rows(0)("Erstellt_am"))
                End If
                If (myDataTable.Rows(0)("Mutiert_am") Is DBNull.Value) Then
                    m_daMutiert_am = SqlDateTime.Null
                Else
                    m_daMutiert_am = CDate(myDataTable.Rows(0)("Mutiert_am"))
                End If
                If (myDataTable.Rows(0)("Mutierer") Is DBNull.Value) Then
                    m_iMutierer = SqlInt32.Null
                Else
                    m_iMutierer = CInt(myDataTable.Rows(0)("Mutierer"))
                End If

            End If

            ' Returned also when empty; callers have to check Rows.Count to tell a missing key
            ' apart from a found one.
            Return myDataTable

        Catch ex As Exception
            'Cleanup and throw another exception
            Throw New Exception("clsVerwaltung_mit::SelectOne::Error occured.", ex)

        Finally
            'this "finally" block will execute whether any error occurs or not

            ' If the base class is handling the connection then close it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If

            'of course, always clean up
            SelectCommand.Dispose()
            myDataAdapter.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Returns every row from pr_Verwaltung_mit_SelectAll; the fields of this object are not
    ''' changed.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        'create a SqlCommand object for this query
        Dim SelectCommand As New SqlCommand()

        'set basic information about the command object
        'we'll call a stored procedure named pr_Verwaltung_mit_SelectAll
        SelectCommand.CommandText = "dbo.[pr_Verwaltung_mit_SelectAll]"
        SelectCommand.CommandType = CommandType.StoredProcedure

        'create a DataTable that will contain the data
        Dim myDataTable As New DataTable("Verwaltung_mit")

        'create a SqlDataAdapter object for filling the DataTable
        Dim myDataAdapter As New SqlDataAdapter(SelectCommand)

        ' Set the connection for the command
        SelectCommand.Connection = m_scoMainConnection

        Try
            'add this parameter to catch any return value form the SP
            SelectCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            ' If the base class is handling the connection then open it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                ' check if we are part of a transaction
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    SelectCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            'Fill the DataTable by the results of the SelectCommand
            myDataAdapter.Fill(myDataTable)

            'fill the return value (previously added as a parameter) into
            'this object's attribute
            m_iErrorCode = New SqlInt32(CInt(CType(SelectCommand.Parameters("@iErrorCode").Value, SqlInt32)))


            'check if the ReturnValue from the database is different from 0 (zero means OK)
            'which generally means there was an error
            If (m_iErrorCode.Equals(New SqlInt32(0)) = False) Then
                Throw New Exception("Stored Procedure 'pr_Verwaltung_mit_SelectAll' reported the ErrorCode: " + m_iErrorCode.ToString())

            End If

            ' An empty table means no rows, not an error; errors arrive as exceptions.
            Return myDataTable

        Catch ex As Exception
            'Cleanup and throw another exception
            Throw New Exception("clsVerwaltung_mit::SelectAll::Error occured.", ex)

        Finally
            'this "finally" block will execute whether any error occurs or not
            ' If the base class is handling the connection then close it
            If Me.m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If

            'of course, always clean up
            SelectCommand.Dispose()
            myDataAdapter.Dispose()

        End Try

    End Function
#End Region

#Region " Class Property Declarations "
	''' <summary>
	''' The key is the only property whose setter rejects Null, throwing
	''' ArgumentOutOfRangeException.
	''' </summary>
	Public Property iVerwaltung_mitNr() As SqlInt32
		Get
			Return Me.m_iVerwaltung_mitNr
		End Get
		Set(ByVal Value As SqlInt32)
			If (Value.IsNull) Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_mitNr", "iVerwaltung_mitNr can't be NULL")
			End If
            m_iVerwaltung_mitNr = Value
		End Set
    End Property

    Public Property iParentID() As SqlInt32
        Get
            Return Me.m_iParentID
        End Get
        Set(ByVal Value As SqlInt32)
            m_iParentID = Value
        End Set
    End Property

    Public Property sBezeichnung() As SqlString
        Get
            Return Me.m_sBezeichnung
        End Get
        Set(ByVal Value As SqlString)
            m_sBezeichnung = Value
        End Set
    End Property

    Public Property sBeschreibung() As SqlString
        Get
            Return Me.m_sBeschreibung
        End Get
        Set(ByVal Value As SqlString)
            m_sBeschreibung = Value
        End Set
    End Property

    Public Property iSequenz() As SqlInt32
        Get
            Return Me.m_iSequenz
        End Get
        Set(ByVal Value As SqlInt32)
            m_iSequenz = Value
        End Set
    End Property

    ''' <summary>
    ''' Null is accepted and sent as NULL, so the column can hold true, false or NULL.
    ''' </summary>
    Public Property bAktiv() As SqlBoolean
		Get
			Return Me.m_bAktiv
		End Get
		Set(ByVal Value As SqlBoolean)
			m_bAktiv = Value
		End Set
	End Property
	''' <summary>
	''' SqlDateTime only holds values in the SQL Server datetime range; an out-of-range DateTime
	''' fails when it is converted, before any database call.
	''' </summary>
	Public Property daErstellt_am() As SqlDateTime
		Get
			Return Me.m_daErstellt_am
		End Get
		Set(ByVal Value As SqlDateTime)
			m_daErstellt_am = Value
		End Set
	End Property
	Public Property daMutiert_am() As SqlDateTime
		Get
			Return Me.m_daMutiert_am
		End Get
		Set(ByVal Value As SqlDateTime)
			m_daMutiert_am = Value
		End Set
	End Property
	Public Property iMutierer() As SqlInt32
		Get
			Return Me.m_iMutierer
		End Get
		Set(ByVal Value As SqlInt32)
			m_iMutierer = Value
		End Set
	End Property

#End Region

End Class
End Namespace
