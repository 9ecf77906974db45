' Maps one row of an object-relationship table onto private Sql-typed fields and moves it to and
' from SQL Server through five stored procedures. Insert, Update and Delete send the fields as
' parameters. SelectOne fills a DataTable and copies its first row back into the fields. SelectAll
' returns every row without touching the fields. Each method follows the same order: build the
' command, bind parameters, either open the locally created connection or join the provider's
' pending transaction, execute, check the @iErrorCode output, and close only a local connection in
' Finally. Callers must set iObjekt_BeziehungNr before Update, Delete or SelectOne.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
#End Region

Namespace DB
    Public Class clsObjektBeziehung
        Inherits clsDBInteractionBase

#Region "Private Data Members"
        ''' <summary>
        ''' Fields are Sql types, so a NULL column is held as the type's Null value instead of a CLR
        ''' default like 0 or False. SelectOne overwrites every field when it finds a row.
        ''' </summary>
        Private m_bAktiv As SqlBoolean
        Private m_daMutiert_am As SqlDateTime
        Private m_daErstellt_am As SqlDateTime
        Private m_iMutierer As SqlInt32
        ''' <summary>
        ''' Key sent by every method except SelectAll. It is the only field whose setter rejects
        ''' Null and the only input parameter declared with isNullable False.
        ''' </summary>
        Private m_iObjekt_BeziehungNr As SqlInt32
        Private m_iObjekt1 As SqlInt32
        Private m_iObjekt2 As SqlInt32
        Private m_sKeyField2 As SqlString
        Private m_sKeyField1 As SqlString
        Private m_sObjektname As SqlString
#End Region

        ''' <summary>
        ''' Constructor for the row clsObjektBeziehung.
        ''' </summary>
        Public Sub New()
        End Sub


        ''' <summary>
        ''' Sends all ten fields as inputs, so the caller supplies the key too; nothing is read back
        ''' except the error code. It returns True or throws, never False.
        ''' </summary>
        Public Overrides Function Insert() As Boolean
            Dim l_scmCommand As New SqlCommand
            l_scmCommand.CommandText = "dbo.[pr_ObjektBeziehung_Insert]"
            l_scmCommand.CommandType = CommandType.StoredProcedure
            l_scmCommand.Connection = m_scoMainConnection

            Try
                ' Constructor arguments are size, direction, isNullable, precision, scale, source
                ' column, row version and value. Source column and row version only matter to a
                ' DataAdapter update; here the value comes straight from the field.
                l_scmCommand.Parameters.Add(New SqlParameter("@iObjekt_BeziehungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iObjekt_BeziehungNr))
                l_scmCommand.Parameters.Add(New SqlParameter("@iObjekt1", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iObjekt1))
                l_scmCommand.Parameters.Add(New SqlParameter("@iObjekt2", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iObjekt2))
                l_scmCommand.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bAktiv))
                l_scmCommand.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daErstellt_am))
                l_scmCommand.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daMutiert_am))
                l_scmCommand.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iMutierer))
                ' Size 255 caps what is sent for variable-length text, so a longer string reaches
                ' the procedure cut to 255 characters.
                l_scmCommand.Parameters.Add(New SqlParameter("@sObjektname", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sObjektname))
                l_scmCommand.Parameters.Add(New SqlParameter("@sKeyField1", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sKeyField1))
                l_scmCommand.Parameters.Add(New SqlParameter("@sKeyField2", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sKeyField2))
                ' The procedure reports its status through this output parameter; the value passed
                ' in is replaced once the command has run.
                l_scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))


                ' A locally created connection is opened here and closed in Finally. Otherwise the
                ' provider's connection is used as it is, and the command must carry the pending
                ' transaction, because SqlClient refuses to run a command without it on a
                ' connection with an open local transaction.
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                ElseIf m_cpMainConnectionProvider.bIsTransactionPending Then
                    l_scmCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If

                ' The row count is stored for callers but not checked, so an insert that touches
                ' zero rows still returns True when the error code is 0.
                m_iRowsAffected = l_scmCommand.ExecuteNonQuery()

                ' The cast expects the output Value to come back as SqlInt32. If the procedure
                ' leaves it NULL, CInt throws and the Catch below wraps that.
                m_iErrorCode = New SqlInt32(CInt(CType(l_scmCommand.Parameters("@iErrorCode").Value, SqlInt32)))
                ' Any non-zero code, for example 5, raises "reported the ErrorCode: 5". The Catch
                ' then wraps it, so callers find that message in InnerException.
                If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New System.Exception("Stored Procedure 'pr_ObjektBeziehung_Insert' reported the ErrorCode: " + m_iErrorCode.ToString())
                End If

                Return True
            Catch ex As System.Exception
                ' Wraps every failure, including the error-code exception above, so the cause is
                ' always the InnerException.
                Throw New System.Exception("clsObjektBeziehung::Insert::Error occured.", ex)
            Finally
                ' Runs on success and failure alike. A provider-owned connection stays open so
                ' later commands can share its transaction.
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If

                l_scmCommand.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Sends the same ten parameters as Insert, so a field never set goes to the procedure as
        ''' NULL. Loading current values with SelectOne first keeps untouched columns from being
        ''' sent as Null.
        ''' </summary>
        Public Overrides Function Update() As Boolean
            Dim l_scmCommand As New SqlCommand
            l_scmCommand.CommandText = "dbo.[pr_ObjektBeziehung_Update]"
            l_scmCommand.CommandType = CommandType.StoredProcedure
            l_scmCommand.Connection = m_scoMainConnection

            Try
                l_scmCommand.Parameters.Add(New SqlParameter("@iObjekt_BeziehungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iObjekt_BeziehungNr))
                l_scmCommand.Parameters.Add(New SqlParameter("@iObjekt1", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iObjekt1))
                l_scmCommand.Parameters.Add(New SqlParameter("@iObjekt2", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iObjekt2))
                l_scmCommand.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bAktiv))
                l_scmCommand.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daErstellt_am))
                l_scmCommand.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daMutiert_am))
                l_scmCommand.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iMutierer))
                l_scmCommand.Parameters.Add(New SqlParameter("@sObjektname", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sObjektname))
                l_scmCommand.Parameters.Add(New SqlParameter("@sKeyField1", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sKeyField1))
                l_scmCommand.Parameters.Add(New SqlParameter("@sKeyField2", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sKeyField2))
                l_scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))


                ' Same connection rule as Insert: open locally, or attach the provider's pending
                ' transaction.
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                ElseIf m_cpMainConnectionProvider.bIsTransactionPending Then
                    l_scmCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If

                ' The row count is kept but not checked, so an unknown key still returns True if
                ' the procedure reports 0.
                m_iRowsAffected = l_scmCommand.ExecuteNonQuery()

                ' A NULL error code throws here, and a non-zero one throws on the next line; both
                ' are wrapped by the Catch.
                m_iErrorCode = New SqlInt32(CInt(CType(l_scmCommand.Parameters("@iErrorCode").Value, SqlInt32)))
                If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New System.Exception("Stored Procedure 'pr_ObjektBeziehung_Update' reported the ErrorCode: " + m_iErrorCode.ToString())
                End If

                Return True
            Catch ex As System.Exception
                Throw New System.Exception("clsObjektBeziehung::Update::Error occured.", ex)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If

                l_scmCommand.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Needs only the key; the other fields are ignored and keep their values after the delete.
        ''' </summary>
        Public Overrides Function Delete() As Boolean
            Dim l_scmCommand As New SqlCommand
            l_scmCommand.CommandText = "dbo.[pr_ObjektBeziehung_Delete]"
            l_scmCommand.CommandType = CommandType.StoredProcedure
            l_scmCommand.Connection = m_scoMainConnection

            Try
                ' The key field is taken as it stands, so it must be set beforehand, for instance
                ' through the property or a prior SelectOne.
                l_scmCommand.Parameters.Add(New SqlParameter("@iObjekt_BeziehungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iObjekt_BeziehungNr))
                l_scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))


                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                ElseIf m_cpMainConnectionProvider.bIsTransactionPending Then
                    l_scmCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If

                ' As with Update, zero affected rows is not treated as an error; only the
                ' procedure's error code is.
                m_iRowsAffected = l_scmCommand.ExecuteNonQuery()

                m_iErrorCode = New SqlInt32(CInt(CType(l_scmCommand.Parameters("@iErrorCode").Value, SqlInt32)))
                If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New System.Exception("Stored Procedure 'pr_ObjektBeziehung_Delete' reported the ErrorCode: " + m_iErrorCode.ToString())
                End If

                Return True
            Catch ex As System.Exception
                Throw New System.Exception("clsObjektBeziehung::Delete::Error occured.", ex)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If

                l_scmCommand.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Runs the procedure through a DataAdapter and returns the table. When a row comes back,
        ''' it also loads that row's columns into the fields, so the object then mirrors the stored
        ''' record.
        ''' </summary>
        Public Overrides Function SelectOne() As System.Data.DataTable
            Dim l_scmCommand As New SqlCommand
            l_scmCommand.CommandText = "dbo.[pr_ObjektBeziehung_SelectOne]"
            l_scmCommand.CommandType = CommandType.StoredProcedure
            Dim l_setSelectResult As New Data.DataTable("ObjektBeziehung")
            ' The adapter holds a reference to the command, so setting the connection and
            ' parameters afterwards still affects what Fill runs.
            Dim l_saAdapter As New SqlDataAdapter(l_scmCommand) ' Create a new DataAdapter based on the SqlCommand object.
            l_scmCommand.Connection = m_scoMainConnection

            Try
                l_scmCommand.Parameters.Add(New SqlParameter("@iObjekt_BeziehungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iObjekt_BeziehungNr))
                l_scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))


                ' Fill would open a closed connection on its own, but opening here keeps the same
                ' local/transaction rule as the other methods.
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                ElseIf m_cpMainConnectionProvider.bIsTransactionPending Then
                    l_scmCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If

                ' Fill reads the result set to the end before returning, which is why the output
                ' error code can be read on the next lines.
                l_saAdapter.Fill(l_setSelectResult)

                m_iErrorCode = New SqlInt32(CInt(CType(l_scmCommand.Parameters("@iErrorCode").Value, SqlInt32)))
                If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New System.Exception("Stored Procedure 'pr_ObjektBeziehung_SelectOne' reported the ErrorCode: " + m_iErrorCode.ToString())
                End If

                ' With no row found, the fields keep whatever they held before and an empty table
                ' is returned without an exception. Only the first row is copied if several come
                ' back.
                If l_setSelectResult.Rows.Count > 0 Then
                    ' The key column is converted without a DBNull check, matching the setter's
                    ' rule that the key is never Null. A NULL here would throw and be wrapped.
                    m_iObjekt_BeziehungNr = New SqlInt32(CInt(l_setSelectResult.Rows(0)("Objekt_BeziehungNr")))
                    ' Each nullable column follows one pattern: DBNull becomes the field type's
                    ' Null, and anything else is converted with CInt, CBool, CDate or CStr and
                    ' wrapped in the Sql type.
                    If l_setSelectResult.Rows(0)("Objekt1") Is System.DBNull.Value Then
                        m_iObjekt1 = System.Data.SqlTypes.SqlInt32.Null
                    Else
                        m_iObjekt1 = New SqlInt32(CInt(l_setSelectResult.Rows(0)("Objekt1")))
                    End If
                    If l_setSelectResult.Rows(0)("Objekt2") Is System.DBNull.Value Then
                        m_iObjekt2 = System.Data.SqlTypes.SqlInt32.Null
                    Else
                        m_iObjekt2 = New SqlInt32(CInt(l_setSelectResult.Rows(0)("Objekt2")))
                    End If
                    If l_setSelectResult.Rows(0)("Aktiv") Is System.DBNull.Value Then
                        m_bAktiv = System.Data.SqlTypes.SqlBoolean.Null
                    Else
                        ' A bit column arrives as a Boolean, so CBool keeps True/False and only
                        ' DBNull maps to SqlBoolean.Null.
                        m_bAktiv = New SqlBoolean(CBool(l_setSelectResult.Rows(0)("Aktiv")))
                    End If
                    If l_setSelectResult.Rows(0)("Erstellt_am") Is System.DBNull.Value Then
                        m_daErstellt_am = System.Data.SqlTypes.SqlDateTime.Null
                    Else
                        ' Any DateTime in the column converts here, but SqlDateTime's constructor
                        ' throws for dates outside its range (before 1753), and that error is
                        ' wrapped by the Catch.
                        m_daErstellt_am = New SqlDateTime(CDate(l_setSelectResult.Rows(0)("Erstellt_am")))
                    End If
                    If l_setSelectResult.Rows(0)("Mutiert_am") Is System.DBNull.Value Then
                        m_daMutiert_am = System.Data.SqlTypes.SqlDateTime.Null
                    Else
                        m_daMutiert_am = New SqlDateTime(CDate(l_setSelectResult.Rows(0)("Mutiert_am")))
                    End If
                    If l_setSelectResult.Rows(0)("Mutierer") Is System.DBNull.Value Then
                        m_iMutierer = System.Data.SqlTypes.SqlInt32.Null
                    Else
                        m_iMutierer = New SqlInt32(CInt(l_setSelectResult.Rows(0)("Mutierer")))
                    End If
                    If l_setSelectResult.Rows(0)("Objektname") Is System.DBNull.Value Then
                        m_sObjektname = System.Data.SqlTypes.SqlString.Null
                    Else
                        m_sObjektname = New SqlString(CStr(l_setSelectResult.Rows(0)("Objektname")))
                    End If
                    If l_setSelectResult.Rows(0)("KeyField1") Is System.DBNull.Value Then
                        m_sKeyField1 = System.Data.SqlTypes.SqlString.Null
                    Else
                        m_sKeyField1 = New SqlString(CStr(l_setSelectResult.Rows(0)("KeyField1")))
                    End If
                    If l_setSelectResult.Rows(0)("KeyField2") Is System.DBNull.Value Then
                        m_sKeyField2 = System.Data.SqlTypes.SqlString.Null
                    Else
                        m_sKeyField2 = New SqlString(CStr(l_setSelectResult.Rows(0)("KeyField2")))
                    End If
                End If

                Return l_setSelectResult
            Catch ex As System.Exception
                Throw New System.Exception("clsObjektBeziehung::SelectOne::Error occured.", ex)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If

                l_scmCommand.Dispose()
                ' The adapter is disposed as well as the command because SelectOne creates both
                ' per call.
                l_saAdapter.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Returns all rows as they come from the procedure and takes no input besides the
        ''' error-code output. Unlike SelectOne it leaves every field unchanged.
        ''' </summary>
        Public Overrides Function SelectAll() As System.Data.DataTable
            Dim l_scmCommand As New SqlCommand
            l_scmCommand.CommandText = "dbo.[pr_ObjektBeziehung_SelectAll]"
            l_scmCommand.CommandType = CommandType.StoredProcedure
            Dim l_setSelectResult As New Data.DataTable("ObjektBeziehung")
            Dim l_saAdapter As New SqlDataAdapter(l_scmCommand) ' Create a new DataAdapter based on the SqlCommand object.
            l_scmCommand.Connection = m_scoMainConnection

            Try
                l_scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))


                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                ElseIf m_cpMainConnectionProvider.bIsTransactionPending Then
                    l_scmCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If

                ' An empty table means no rows, not an error; only a non-zero @iErrorCode throws.
                l_saAdapter.Fill(l_setSelectResult)

                m_iErrorCode = New SqlInt32(CInt(CType(l_scmCommand.Parameters("@iErrorCode").Value, SqlInt32)))
                If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New System.Exception("Stored Procedure 'pr_ObjektBeziehung_SelectAll' reported the ErrorCode: " + m_iErrorCode.ToString())
                End If

                Return l_setSelectResult
            Catch ex As System.Exception
                Throw New System.Exception("clsObjektBeziehung::SelectAll::Error occured.", ex)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If

                l_scmCommand.Dispose()
                l_saAdapter.Dispose()
            End Try
        End Function

#Region "Public Properties"
        ''' <summary>
        ''' The only setter with a guard. Assigning SqlInt32.Null raises
        ''' ArgumentOutOfRangeException, while any non-null value, including 0 or a negative number,
        ''' is stored as given.
        ''' </summary>
        Public Property iObjekt_BeziehungNr() As SqlInt32
            Get
                Return m_iObjekt_BeziehungNr
            End Get
            Set(ByVal Value As SqlInt32)
                If Value.IsNull Then
                    Throw New ArgumentOutOfRangeException("iObjekt_BeziehungNr", "iObjekt_BeziehungNr can't be NULL")
                End If
                m_iObjekt_BeziehungNr = Value
            End Set
        End Property

        ''' <summary>
        ''' This and the setters below accept Null. A Null value is sent as a database NULL by
        ''' Insert and Update.
        ''' </summary>
        Public Property iObjekt1() As SqlInt32
            Get
                Return m_iObjekt1
            End Get
            Set(ByVal Value As SqlInt32)
                m_iObjekt1 = Value
            End Set
        End Property

        Public Property iObjekt2() As SqlInt32
            Get
                Return m_iObjekt2
            End Get
            Set(ByVal Value As SqlInt32)
                m_iObjekt2 = Value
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

        ''' <summary>
        ''' Not filled in automatically: Insert and Update send whatever this holds, Null included.
        ''' </summary>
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

        Public Property sObjektname() As SqlString
            Get
                Return m_sObjektname
            End Get
            Set(ByVal Value As SqlString)
                m_sObjektname = Value
            End Set
        End Property

        Public Property sKeyField1() As SqlString
            Get
                Return m_sKeyField1
            End Get
            Set(ByVal Value As SqlString)
                m_sKeyField1 = Value
            End Set
        End Property

        Public Property sKeyField2() As SqlString
            Get
                Return m_sKeyField2
            End Get
            Set(ByVal Value As SqlString)
                m_sKeyField2 = Value
            End Set
        End Property

#End Region

    End Class
End Namespace
