' Maps one MailTexte row onto seven private SqlTypes fields and moves it to and from SQL Server
' through five stored procedures. Insert and Update send all seven fields, Delete and SelectOne
' send only the id, and SelectAll sends none; every call also binds an output error code that must
' come back as 0. Each method opens and closes the inherited connection itself only when that
' connection was created locally; otherwise it uses the provider's connection and joins its
' pending transaction. A caller sets properties and then calls a write method, or sets iId, calls
' SelectOne and then reads the properties.
Namespace db

    ''' <summary>
    ''' m_scoMainConnection, m_bMainConnectionIsCreatedLocal, m_cpMainConnectionProvider,
    ''' m_iErrorCode and m_iRowsAffected are not declared here; they come from
    ''' DB.clsDBInteractionBase, and all five overridden methods read and overwrite that shared
    ''' state.
    ''' </summary>
    Public Class clsMailTexte
        Inherits DB.clsDBInteractionBase


        ''' <summary>
        ''' Each field starts as its SqlTypes Null value, because a default SqlTypes structure is
        ''' Null. It stays Null until a property setter or SelectOne writes it, and a Null field
        ''' reaches the stored procedures as a database NULL.
        ''' </summary>
        Private m_bAktiv As SqlTypes.SqlBoolean
        Private m_daErstellt_am As SqlTypes.SqlDateTime
        Private m_daMutiert_am As SqlTypes.SqlDateTime
        Private m_iMutierer As SqlTypes.SqlInt32
        Private m_iId As SqlTypes.SqlInt32
        Private m_sInhalt As SqlTypes.SqlString
        Private m_sBeschreibung As SqlTypes.SqlString
        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: -
        '   Arguments: -
        '   Description: Standard constructor
        '-----------------------------------------------------------------------------------------------------------------------
        Public Sub New()
            ' Nothing is initialised here, so all seven fields keep their Null defaults until set.
            MyBase.New()


        End Sub

        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: Insert
        '   Arguments: -
        '   Description: Function to insert record. May throw exceptions.
        '-----------------------------------------------------------------------------------------------------------------------
        Public Overrides Function Insert() As Boolean
            ' The command is created before Try so that Finally can dispose it on every path,
            ' including when adding parameters or opening the connection fails.
            Dim objCommand As New SqlClient.SqlCommand
            Dim objParam As SqlClient.SqlParameter


            ' With CommandType.StoredProcedure the text is taken as a procedure name, and
            ' parameters are passed by name, so the names added below must match the procedure's
            ' parameter list exactly.
            objCommand.CommandText = "dbo.[pr_MailTexte_Insert]"
            objCommand.CommandType = CommandType.StoredProcedure
            objCommand.Connection = m_scoMainConnection

            Try


                ' The constructor arguments are name, type, size, direction, nullability,
                ' precision, scale, source column, row version and value. The value is the current
                ' field at this moment, so properties must be set before Insert is called.
                objCommand.Parameters.Add(New SqlClient.SqlParameter("@iid", SqlDbType.Int, 4, ParameterDirection.Input,
                                                                     False, 10, 0, "", DataRowVersion.Proposed, m_iId))

                ' For VarChar the size limits what is transmitted: a description longer than 255
                ' characters is sent cut to 255. The limit of 2048 applies the same way to
                ' @sInhalt.
                objCommand.Parameters.Add(New SqlClient.SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255,
                                                                     ParameterDirection.Input, True, 0, 0, "",
                                                                     DataRowVersion.Proposed, m_sBeschreibung))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@sInhalt", SqlDbType.VarChar, 2048,
                                                                     ParameterDirection.Input, True, 0, 0, "",
                                                                     DataRowVersion.Proposed, m_sInhalt))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@daerstellt_am", SqlDbType.DateTime, 8,
                                                                     ParameterDirection.Input, True, 0, 0, "",
                                                                     DataRowVersion.Proposed, m_daErstellt_am))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@damutiert_am", SqlDbType.DateTime, 8,
                                                                     ParameterDirection.Input, True, 0, 0, "",
                                                                     DataRowVersion.Proposed, m_daMutiert_am))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@imutierer", SqlDbType.Int, 4,
                                                                     ParameterDirection.Input, True, 10, 0, "",
                                                                     DataRowVersion.Proposed, m_iMutierer))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@baktiv", SqlDbType.Bit, 1,
                                                                     ParameterDirection.Input, True, 0, 0, "",
                                                                     DataRowVersion.Proposed, m_bAktiv))
                'RETURNVALUE
                objCommand.Parameters.Add(New SqlClient.SqlParameter("@iErrorCode", SqlDbType.Int, 4,
                                                                     ParameterDirection.Output, True, 10, 0, "",
                                                                     DataRowVersion.Proposed, m_iErrorCode))


                ' A local connection is opened here and closed in Finally, so it is held only for
                ' this call. A provider connection is neither opened nor closed here and must
                ' already be open, because ExecuteNonQuery fails on a closed connection. The
                ' command joins the provider's transaction only when one is pending; otherwise it
                ' runs outside any transaction.
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                Else
                    If m_cpMainConnectionProvider.bIsTransactionPending Then
                        objCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If

                ' The row count is stored for later reading but not checked; success is judged
                ' only from the error code below.
                m_iRowsAffected = objCommand.ExecuteNonQuery()

                ' The procedure writes @iErrorCode as an output parameter, and it is read back
                ' only after execution. SqlInt32.Equals is true only for a non-Null 0, so a Null
                ' code fails the check just as a non-zero code does.
                Me.m_iErrorCode = New SqlTypes.SqlInt32(CType(objCommand.Parameters.Item("@iErrorCode").Value, SqlTypes.SqlInt32))

                ' For example, if the procedure sets @iErrorCode to 3, this throws "reported the
                ' ErrorCode: 3". The Catch below wraps it, so the caller sees the wrapper message
                ' with this exception as InnerException.
                If (m_iErrorCode.Equals(New SqlTypes.SqlInt32(0))) = False Then _
                    Throw New Exception("Stored Procedure 'pr_MailTexte_Insert' reported the ErrorCode: " & Me.m_iErrorCode.ToString)

                ' This line is reached only when the code is 0, so Insert either returns True or
                ' throws; it never returns False.
                Return True


            Catch ex As Exception
                ' Every failure, whether a non-zero code, a connection problem or an SQL error, is
                ' rethrown as one generic exception naming class and method. The original cause
                ' survives only as InnerException.
                Throw New Exception("clsMailTexte::Insert::Error occured.", ex)
            Finally
                ' Finally runs on success and failure alike, so a local connection is closed even
                ' after an exception. A provider connection stays open for the provider's later
                ' calls and transaction.
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If
                objCommand.Dispose()
            End Try

        End Function


        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: Update
        '   Arguments: -
        '   Description: Function to update record. May throw exceptions.
        '-----------------------------------------------------------------------------------------------------------------------
        Public Overrides Function Update() As Boolean
            ' Same flow as Insert, with only the procedure name and the messages changed. All
            ' seven current field values are sent, so the procedure receives NULL for any field
            ' still Null.
            Dim objCommand As New SqlClient.SqlCommand
            Dim objParam As SqlClient.SqlParameter


            objCommand.CommandText = "dbo.[pr_MailTexte_Update]"
            objCommand.CommandType = CommandType.StoredProcedure
            objCommand.Connection = m_scoMainConnection

            Try


                ' The parameter set and order are identical to Insert; the sizes 255 and 2048 cut
                ' long text in the same way.
                objCommand.Parameters.Add(New SqlClient.SqlParameter("@iid", SqlDbType.Int, 4, ParameterDirection.Input,
                                                                     False, 10, 0, "", DataRowVersion.Proposed, m_iId))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255,
                                                                     ParameterDirection.Input, True, 0, 0, "",
                                                                     DataRowVersion.Proposed, m_sBeschreibung))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@sInhalt", SqlDbType.VarChar, 2048,
                                                                     ParameterDirection.Input, True, 0, 0, "",
                                                                     DataRowVersion.Proposed, m_sInhalt))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@daerstellt_am", SqlDbType.DateTime, 8,
                                                                     ParameterDirection.Input, True, 0, 0, "",
                                                                     DataRowVersion.Proposed, m_daErstellt_am))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@damutiert_am", SqlDbType.DateTime, 8,
                                                                     ParameterDirection.Input, True, 0, 0, "",
                                                                     DataRowVersion.Proposed, m_daMutiert_am))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@imutierer", SqlDbType.Int, 4,
                                                                     ParameterDirection.Input, True, 10, 0, "",
                                                                     DataRowVersion.Proposed, m_iMutierer))

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@baktiv", SqlDbType.Bit, 1,
                                                                     ParameterDirection.Input, True, 0, 0, "",
                                                                     DataRowVersion.Proposed, m_bAktiv))
                'RETURNVALUE
                objCommand.Parameters.Add(New SqlClient.SqlParameter("@iErrorCode", SqlDbType.Int, 4,
                                                                     ParameterDirection.Output, True, 10, 0, "",
                                                                     DataRowVersion.Proposed, m_iErrorCode))


                ' The same connection rule applies: open and close only a local connection, and
                ' otherwise enlist in the provider's pending transaction.
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                Else
                    If m_cpMainConnectionProvider.bIsTransactionPending Then
                        objCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If

                m_iRowsAffected = objCommand.ExecuteNonQuery()

                ' A Null or non-zero code raises an exception naming pr_MailTexte_Update, which
                ' the Catch below then wraps.
                Me.m_iErrorCode = New SqlTypes.SqlInt32(CType(objCommand.Parameters.Item("@iErrorCode").Value, SqlTypes.SqlInt32))

                If (m_iErrorCode.Equals(New SqlTypes.SqlInt32(0))) = False Then _
                    Throw New Exception("Stored Procedure 'pr_MailTexte_Update' reported the ErrorCode: " & Me.m_iErrorCode.ToString)

                Return True


            Catch ex As Exception
                Throw New Exception("clsMailTexte::Update::Error occured.", ex)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If
                objCommand.Dispose()
            End Try

        End Function

        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: Delete
        '   Arguments: -
        '   Description: Function to delete record. May throw exceptions.
        '-----------------------------------------------------------------------------------------------------------------------
        Public Overrides Function Delete() As Boolean
            ' Only the id and the error code are bound, so only m_iId needs a value before Delete.
            ' The other fields are not sent and are not cleared afterwards, so the instance still
            ' holds the deleted row's values.
            Dim objCommand As New SqlClient.SqlCommand
            Dim objParam As SqlClient.SqlParameter


            objCommand.CommandText = "dbo.[pr_MailTexte_Delete]"
            objCommand.CommandType = CommandType.StoredProcedure
            objCommand.Connection = m_scoMainConnection

            Try


                objCommand.Parameters.Add(New SqlClient.SqlParameter("@iid", SqlDbType.Int, 4, ParameterDirection.Input,
                                                                     False, 10, 0, "", DataRowVersion.Proposed, m_iId))

                'RETURNVALUE
                objCommand.Parameters.Add(New SqlClient.SqlParameter("@iErrorCode", SqlDbType.Int, 4,
                                                                     ParameterDirection.Output, True, 10, 0, "",
                                                                     DataRowVersion.Proposed, m_iErrorCode))


                ' As in Insert, a provider connection must already be open, and the delete runs
                ' inside the provider's transaction only when one is pending.
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                Else
                    If m_cpMainConnectionProvider.bIsTransactionPending Then
                        objCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If

                ' As with the other writes, success depends on the error code, not on the row
                ' count stored here.
                m_iRowsAffected = objCommand.ExecuteNonQuery()

                Me.m_iErrorCode = New SqlTypes.SqlInt32(CType(objCommand.Parameters.Item("@iErrorCode").Value, SqlTypes.SqlInt32))

                If (m_iErrorCode.Equals(New SqlTypes.SqlInt32(0))) = False Then _
                    Throw New Exception("Stored Procedure 'pr_MailTexte_Delete' reported the ErrorCode: " & Me.m_iErrorCode.ToString)

                Return True


            Catch ex As Exception
                Throw New Exception("clsMailTexte::Delete::Error occured.", ex)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If
                objCommand.Dispose()
            End Try

        End Function
        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: SelectOne
        '   Arguments: -
        '   Description: Function to select one record in table. May throw exceptions.
        '-----------------------------------------------------------------------------------------------------------------------
        Public Overrides Function SelectOne() As DataTable
            ' The adapter is built around this command before the command is configured. It holds
            ' the same object, so the text, type, connection and parameters set below are what
            ' Fill executes.
            Dim objCommand As New SqlClient.SqlCommand
            Dim objParam As SqlClient.SqlParameter
            ' The table starts empty; its columns come from the result set during Fill.
            Dim dtRet As New DataTable("MailTexte")
            Dim objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)

            objCommand.CommandText = "dbo.[pr_MailTexte_SelectOne]"
            objCommand.CommandType = CommandType.StoredProcedure
            objCommand.Connection = m_scoMainConnection

            Try

                objCommand.Parameters.Add(New SqlClient.SqlParameter("@iid", SqlDbType.Int, 4, ParameterDirection.Input,
                                                                     False, 10, 0, "", DataRowVersion.Proposed, m_iId))

                'RETURNVALUE
                objCommand.Parameters.Add(New SqlClient.SqlParameter("@iErrorCode", SqlDbType.Int, 4,
                                                                     ParameterDirection.Output, True, 10, 0, "",
                                                                     DataRowVersion.Proposed, m_iErrorCode))


                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                Else
                    If m_cpMainConnectionProvider.bIsTransactionPending Then
                        objCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If
                ' Fill runs the procedure and reads every returned row into dtRet. Output
                ' parameters are populated only after the result set has been consumed, which is
                ' why @iErrorCode is read after Fill.
                objDataAdapter.Fill(dtRet)

                Me.m_iErrorCode = New SqlTypes.SqlInt32(CType(objCommand.Parameters.Item("@iErrorCode").Value, SqlTypes.SqlInt32))

                If (m_iErrorCode.Equals(New SqlTypes.SqlInt32(0))) = False Then _
                    Throw New Exception("Stored Procedure 'pr_MailTexte_SelectOne' reported the ErrorCode: " & Me.m_iErrorCode.ToString)

                ' When no row matches, the table is empty, the fields keep whatever they held
                ' before, and the empty table is still returned. Callers must check Rows.Count to
                ' detect a missing record.
                If (dtRet.Rows.Count > 0) Then

                    ' Only the first row is copied into the fields. The columns id, Beschreibung,
                    ' Inhalt, erstellt_am, mutiert_am, mutierer and aktiv must exist in the result
                    ' set, or the lookup throws and the Catch below wraps it. Unlike the other
                    ' columns, id is cast without a DBNull check.
                    m_iId = CType(dtRet.Rows(0)("id"), Integer)

                    ' Each nullable column maps DBNull to the matching SqlTypes Null and otherwise
                    ' casts to the CLR type, which converts implicitly into the field. For
                    ' example, a NULL Beschreibung becomes SqlString.Null, and a later Update
                    ' sends it back as NULL.
                    If (dtRet.Rows(0)("Beschreibung") Is DBNull.Value) Then
                        m_sBeschreibung = SqlTypes.SqlString.Null
                    Else
                        m_sBeschreibung = CType(dtRet.Rows(0)("Beschreibung"), String)
                    End If

                    If (dtRet.Rows(0)("Inhalt") Is DBNull.Value) Then
                        m_sInhalt = SqlTypes.SqlString.Null
                    Else
                        m_sInhalt = CType(dtRet.Rows(0)("Inhalt"), String)
                    End If

                    If (dtRet.Rows(0)("erstellt_am") Is DBNull.Value) Then
                        m_daErstellt_am = SqlTypes.SqlDateTime.Null
                    Else
                        m_daErstellt_am = CType(dtRet.Rows(0)("erstellt_am"), Date)
                    End If

                    If (dtRet.Rows(0)("mutiert_am") Is DBNull.Value) Then
                        m_daMutiert_am = SqlTypes.SqlDateTime.Null
                    Else
                        m_daMutiert_am = CType(dtRet.Rows(0)("mutiert_am"), Date)
                    End If

                    If (dtRet.Rows(0)("mutierer") Is DBNull.Value) Then
                        m_iMutierer = SqlTypes.SqlInt32.Null
                    Else
                        m_iMutierer = CType(dtRet.Rows(0)("mutierer"), Integer)
                    End If

                    If (dtRet.Rows(0)("aktiv") Is DBNull.Value) Then
                        m_bAktiv = SqlTypes.SqlBoolean.Null
                    Else
                        m_bAktiv = CType(dtRet.Rows(0)("aktiv"), Boolean)
                    End If

                End If
                ' The same table that filled the fields is returned, so callers get both the
                ' populated properties and the raw rows.
                Return dtRet


            Catch ex As Exception
                Throw New Exception("clsMailTexte::SelectOne::Error occured.", ex)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If
                objCommand.Dispose()
                objDataAdapter.Dispose()
            End Try

        End Function

        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: SelectAll
        '   Arguments: -
        '   Description: Function to select all records in table. May throw exceptions.
        '-----------------------------------------------------------------------------------------------------------------------
        Public Overrides Function SelectAll() As DataTable
            ' Unlike SelectOne, no row is copied into the fields and m_iRowsAffected is not set;
            ' all rows are returned only in the table.
            Dim objCommand As New SqlClient.SqlCommand
            Dim objParam As SqlClient.SqlParameter
            Dim dtRet As New DataTable("MailTexte")
            Dim objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)

            objCommand.CommandText = "dbo.[pr_MailTexte_SelectAll]"
            objCommand.CommandType = CommandType.StoredProcedure
            objCommand.Connection = m_scoMainConnection

            Try


                'RETURNVALUE
                objCommand.Parameters.Add(New SqlClient.SqlParameter("@iErrorCode", SqlDbType.Int, 4,
                                                                     ParameterDirection.Output, True, 10, 0, "",
                                                                     DataRowVersion.Proposed, m_iErrorCode))


                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                Else
                    If m_cpMainConnectionProvider.bIsTransactionPending Then
                        objCommand.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If
                ' As in SelectOne, the error code is read only after Fill has consumed the whole
                ' result set.
                objDataAdapter.Fill(dtRet)

                Me.m_iErrorCode = New SqlTypes.SqlInt32(CType(objCommand.Parameters.Item("@iErrorCode").Value, SqlTypes.SqlInt32))

                If (m_iErrorCode.Equals(New SqlTypes.SqlInt32(0))) = False Then _
                    Throw New Exception("Stored Procedure 'pr_MailTexte_SelectAll' reported the ErrorCode: " & Me.m_iErrorCode.ToString)

                Return dtRet


            Catch ex As Exception
                Throw New Exception("clsMailTexte::SelectAll::Error occured.", ex)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If
                objCommand.Dispose()
                ' The command is disposed first and then the adapter. Neither disposal closes a
                ' provider connection; only the local-connection branch above does.
                objDataAdapter.Dispose()
            End Try

        End Function


        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: iId
        '   Arguments: -
        '   Description: Property. Set or get value
        '-----------------------------------------------------------------------------------------------------------------------
        Public Property iId() As SqlTypes.SqlInt32
            Get
                Return Me.m_iId
            End Get
            Set(ByVal Value As SqlTypes.SqlInt32)

                ' Null is rejected with ArgumentOutOfRangeException. Any non-Null integer,
                ' including 0 or a negative value, is stored unchanged.
                If Value.IsNull = True Then
                    Throw New ArgumentOutOfRangeException("iId", "iId can't be NULL")
                End If

                m_iId = Value

            End Set
        End Property

        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: sBeschreibung
        '   Arguments: -
        '   Description: Property. Set or get value
        '-----------------------------------------------------------------------------------------------------------------------
        Public Property sBeschreibung() As SqlTypes.SqlString
            Get
                Return Me.m_sBeschreibung
            End Get
            Set(ByVal Value As SqlTypes.SqlString)

                ' The setter has no length check: text over 255 characters is accepted here and
                ' cut only when sent as @sBeschreibung.
                m_sBeschreibung = Value

            End Set
        End Property

        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: sInhalt
        '   Arguments: -
        '   Description: Property. Set or get value
        '-----------------------------------------------------------------------------------------------------------------------
        Public Property sInhalt() As SqlTypes.SqlString
            Get
                Return Me.m_sInhalt
            End Get
            Set(ByVal Value As SqlTypes.SqlString)

                ' As with sBeschreibung, any length is accepted here; only the first 2048
                ' characters reach @sInhalt.
                m_sInhalt = Value

            End Set
        End Property

        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: daErstellt_am
        '   Arguments: -
        '   Description: Property. Set or get value
        '-----------------------------------------------------------------------------------------------------------------------
        Public Property daErstellt_am() As SqlTypes.SqlDateTime
            Get
                Return Me.m_daErstellt_am
            End Get
            Set(ByVal Value As SqlTypes.SqlDateTime)

                ' Nothing in this class stamps daErstellt_am or daMutiert_am; each holds whatever
                ' the caller or SelectOne last set, and Null is accepted.
                m_daErstellt_am = Value

            End Set
        End Property

        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: daMutiert_am
        '   Arguments: -
        '   Description: Property. Set or get value
        '-----------------------------------------------------------------------------------------------------------------------
        Public Property daMutiert_am() As SqlTypes.SqlDateTime
            Get
                Return Me.m_daMutiert_am
            End Get
            Set(ByVal Value As SqlTypes.SqlDateTime)

                m_daMutiert_am = Value

            End Set
        End Property

        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: iMutierer
        '   Arguments: -
        '   Description: Property. Set or get value
        '-----------------------------------------------------------------------------------------------------------------------
        Public Property iMutierer() As SqlTypes.SqlInt32
            Get
                Return Me.m_iMutierer
            End Get
            Set(ByVal Value As SqlTypes.SqlInt32)

                ' Unlike iId, this setter accepts Null, which is then sent to @imutierer as NULL.
                m_iMutierer = Value

            End Set
        End Property

        '-----------------------------------------------------------------------------------------------------------------------
        '   Name: bAktiv
        '   Arguments: -
        '   Description: Property. Set or get value
        '-----------------------------------------------------------------------------------------------------------------------
        Public Property bAktiv() As SqlTypes.SqlBoolean
            Get
                Return Me.m_bAktiv
            End Get
            Set(ByVal Value As SqlTypes.SqlBoolean)

                ' Null is accepted as well as True and False. Null goes to @baktiv as NULL, and a
                ' NULL aktiv column loads back as SqlBoolean.Null.
                m_bAktiv = Value

            End Set
        End Property



    End Class

End Namespace
