' Holds one Plattform record in SqlTypes fields and moves it to and from the database through five
' stored procedures. Insert, Update, Delete, SelectOne and SelectAll each build a fresh SqlCommand
' on the base class connection and add parameters taken from the fields. Each then either opens
' and closes that connection itself or joins the connection provider's pending transaction, runs
' the procedure, and throws if the @iErrorCode output is not zero. Callers set properties before
' Insert or Update, and set iPlattformNr before Delete or SelectOne. After SelectOne, the
' properties expose the first returned row.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Namespace DB
    Public Class clsPlattform
        Inherits clsDBInteractionBase

#Region "Class Member Declarations"
        ''' <summary>
        ''' Fields use SqlTypes so each can carry SQL NULL. The values go straight into command
        ''' parameters and come back from SelectOne without any conversion layer.
        ''' </summary>
        Dim m_bAktiv As SqlBoolean
        Dim m_daErstellt_am, m_daMutiert_am As SqlDateTime
        ''' <summary>
        ''' m_iPlattformNr is the key passed to every per-record procedure. It is the only field
        ''' whose property refuses Null.
        ''' </summary>
        Dim m_iCID, m_iMutierer, m_iPlattformNr, m_iParentID, m_iSequenz As SqlInt32
        Dim m_sBezeichnung, m_sBeschreibung As SqlString
#End Region

        ''' <summary>
        ''' Returns True on success and never returns False, because every failure surfaces as an
        ''' exception. The affected row count is left in m_iRowsAffected for the caller to inspect.
        ''' </summary>
        Public Overrides Function Insert() As Boolean
            ' A new command is built per call and disposed in Finally, so nothing from a previous
            ' call's parameters leaks into this one.
            Dim scmData = New SqlCommand
            scmData.CommandText = "dbo.[pr_Plattform_Insert]"
            scmData.CommandType = CommandType.StoredProcedure
            scmData.Connection = m_scoMainConnection
            Try
                ' Arguments are name, type, size, direction, nullable flag, precision, scale,
                ' source column, row version and value. The value is the SqlTypes field, so a Null
                ' field reaches the procedure as database NULL.
                scmData.Parameters.Add(New SqlParameter("@iPlattformNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iPlattformNr))
                scmData.Parameters.Add(New SqlParameter("@iParentID", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iParentID))
                scmData.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBezeichnung))
                scmData.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBeschreibung))
                scmData.Parameters.Add(New SqlParameter("@iSequenz", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iSequenz))
                scmData.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bAktiv))
                scmData.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daErstellt_am))
                scmData.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daMutiert_am))
                scmData.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iMutierer))
                scmData.Parameters.Add(New SqlParameter("@iCID", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iCID))
                ' Output parameter. The procedure's status code is read back from it after
                ' execution and drives the success check below.
                scmData.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

                ' When the base class created the connection locally, this method owns opening and
                ' closing it. Otherwise the provider owns the connection state, and a pending
                ' transaction must be attached, because SqlClient refuses to execute a command on
                ' a connection with an open transaction unless the command carries it.
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                Else
                    If m_cpMainConnectionProvider.bIsTransactionPending Then
                        scmData.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If
                m_iRowsAffected = scmData.ExecuteNonQuery

                ' Read only after ExecuteNonQuery has completed, since output values are filled in
                ' when execution finishes.
                m_iErrorCode = New SqlInt32(CType(scmData.Parameters("@iErrorCode").Value, SqlInt32))
                If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                    ' Example: a returned code of 5 throws with the message ending "ErrorCode: 5".
                    ' Being inside Try, it is caught below and becomes the InnerException of the
                    ' wrapper.
                    Throw New Exception("Stored Procedure 'pr_Plattform_Insert' reported the ErrorCode: " & m_iErrorCode.ToString)
                End If

                Return True
            Catch exc As Exception
                ' Every exception from the Try block, including the error-code check, is rewrapped
                ' so the caller sees which class and method failed.
                Throw New Exception("clsPlattform::Insert::Error occured.", exc)
            Finally
                ' Closes only a connection this method opened. A provider's connection stays open
                ' for later commands in the same transaction.
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If
                scmData.Dispose()
            End Try
        End Function

        Public Overrides Function Update() As Boolean
            Dim scmData = New SqlCommand
            scmData.CommandText = "dbo.[pr_Plattform_Update]"
            scmData.CommandType = CommandType.StoredProcedure
            scmData.Connection = m_scoMainConnection
            Try
                ' Parameter order and types mirror Insert, so a change to one procedure signature
                ' usually needs the same change in both methods.
                scmData.Parameters.Add(New SqlParameter("@iPlattformNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iPlattformNr))
                scmData.Parameters.Add(New SqlParameter("@iParentID", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iParentID))
                scmData.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBezeichnung))
                scmData.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sBeschreibung))
                scmData.Parameters.Add(New SqlParameter("@iSequenz", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iSequenz))
                scmData.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bAktiv))
                scmData.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daErstellt_am))
                scmData.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daMutiert_am))
                scmData.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iMutierer))
                scmData.Parameters.Add(New SqlParameter("@iCID", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iCID))
                scmData.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                Else
                    If m_cpMainConnectionProvider.bIsTransactionPending Then
                        scmData.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If
                m_iRowsAffected = scmData.ExecuteNonQuery

                m_iErrorCode = New SqlInt32(CType(scmData.Parameters("@iErrorCode").Value, SqlInt32))
                If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New Exception("Stored Procedure 'pr_Plattform_Update' reported the ErrorCode: " & m_iErrorCode.ToString)
                End If

                Return True
            Catch exc As Exception
                Throw New Exception("clsPlattform::Update::Error occured.", exc)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If
                scmData.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Needs only the key. Set iPlattformNr first, because the other fields are not sent.
        ''' </summary>
        Public Overrides Function Delete() As Boolean
            Dim scmData = New SqlCommand
            scmData.CommandText = "dbo.[pr_Plattform_Delete]"
            scmData.CommandType = CommandType.StoredProcedure
            scmData.Connection = m_scoMainConnection
            Try
                scmData.Parameters.Add(New SqlParameter("@iPlattformNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iPlattformNr))
                scmData.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                Else
                    If m_cpMainConnectionProvider.bIsTransactionPending Then
                        scmData.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If
                ' m_iRowsAffected lets a caller tell whether any row matched the key. A zero count
                ' does not throw here unless the procedure also sets a nonzero error code.
                m_iRowsAffected = scmData.ExecuteNonQuery

                m_iErrorCode = New SqlInt32(CType(scmData.Parameters("@iErrorCode").Value, SqlInt32))
                If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New Exception("Stored Procedure 'pr_Plattform_Delete' reported the ErrorCode: " & m_iErrorCode.ToString)
                End If

                Return True
            Catch exc As Exception
                Throw New Exception("clsPlattform::Delete::Error occured.", exc)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If
                scmData.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Fetches by key and returns the filled table. As a side effect it copies the first row
        ''' into the fields, so properties reflect the database after the call.
        ''' </summary>
        Public Overrides Function SelectOne() As DataTable
            Dim scmData = New SqlCommand
            scmData.CommandText = "dbo.[pr_Plattform_SelectOne]"
            scmData.CommandType = CommandType.StoredProcedure
            Dim dstData = New DataTable("Plattform")
            ' The adapter wraps scmData itself, so parameters and the transaction added to scmData
            ' later in the method are used by Fill.
            Dim sdaData = New SqlDataAdapter(scmData)
            scmData.Connection = m_scoMainConnection
            Try
                scmData.Parameters.Add(New SqlParameter("@iPlattformNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iPlattformNr))
                scmData.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                Else
                    If m_cpMainConnectionProvider.bIsTransactionPending Then
                        scmData.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If
                ' The connection is already open here, either opened above or owned by the
                ' provider, so Fill runs on that state rather than managing it.
                sdaData.Fill(dstData)

                ' Output parameters are read after Fill, when the result reader has been consumed
                ' and the values are available.
                m_iErrorCode = New SqlInt32(CType(scmData.Parameters("@iErrorCode").Value, SqlInt32))
                If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New Exception("Stored Procedure 'pr_Plattform_SelectOne' reported the ErrorCode: " & m_iErrorCode.ToString)
                End If

                ' With zero rows, the fields keep their previous values, the empty table is
                ' returned, and no exception is raised. Callers should check the row count rather
                ' than the properties.
                If dstData.Rows.Count > 0 Then
                    ' PlattformNr is converted without a DBNull test, unlike every column below.
                    ' Each of those columns maps DBNull to the matching typed Null.
                    m_iPlattformNr = New SqlInt32(CType(dstData.Rows(0)("PlattformNr"), Integer))
                    If dstData.Rows(0)("ParentID") Is DBNull.Value Then
                        ' Example: ParentID is DBNull, so iParentID.IsNull is True afterwards, and
                        ' a later Update sends NULL for it again.
                        m_iParentID = SqlInt32.Null
                    Else
                        m_iParentID = New SqlInt32(CType(dstData.Rows(0)("ParentID"), Integer))
                    End If
                    If dstData.Rows(0)("Bezeichnung") Is DBNull.Value Then
                        m_sBezeichnung = SqlString.Null
                    Else
                        m_sBezeichnung = New SqlString(CType(dstData.Rows(0)("Bezeichnung"), String))
                    End If
                    If dstData.Rows(0)("Beschreibung") Is DBNull.Value Then
                        m_sBeschreibung = SqlString.Null
                    Else
                        m_sBeschreibung = New SqlString(CType(dstData.Rows(0)("Beschreibung"), String))
                    End If
                    If dstData.Rows(0)("Sequenz") Is DBNull.Value Then
                        m_iSequenz = SqlInt32.Null
                    Else
                        m_iSequenz = New SqlInt32(CType(dstData.Rows(0)("Sequenz"), Integer))
                    End If
                    If dstData.Rows(0)("Aktiv") Is DBNull.Value Then
                        m_bAktiv = SqlBoolean.Null
                    Else
                        ' A bit column arrives as Boolean and is wrapped so the Null case stays
                        ' distinguishable from False.
                        m_bAktiv = New SqlBoolean(CType(dstData.Rows(0)("Aktiv"), Boolean))
                    End If
                    If dstData.Rows(0)("Erstellt_am") Is DBNull.Value Then
                        m_daErstellt_am = SqlDateTime.Null
                    Else
                        ' SqlDateTime keeps the SQL datetime range, which matches the DateTime
                        ' parameter type used in Insert and Update.
                        m_daErstellt_am = New SqlDateTime(CType(dstData.Rows(0)("Erstellt_am"), Date))
                    End If
                    If dstData.Rows(0)("Mutiert_am") Is DBNull.Value Then
                        m_daMutiert_am = SqlDateTime.Null
                    Else
                        m_daMutiert_am = New SqlDateTime(CType(dstData.Rows(0)("Mutiert_am"), Date))
                    End If
                    If dstData.Rows(0)("Mutierer") Is DBNull.Value Then
                        m_iMutierer = SqlInt32.Null
                    Else
                        m_iMutierer = New SqlInt32(CType(dstData.Rows(0)("Mutierer"), Integer))
                    End If
                    If dstData.Rows(0)("CID") Is DBNull.Value Then
                        m_iCID = SqlInt32.Null
                    Else
                        m_iCID = New SqlInt32(CType(dstData.Rows(0)("CID"), Integer))
                    End If
                End If
                ' The same table whose first row was copied into the fields, so callers can use
                ' either view.
                Return dstData
            Catch exc As Exception
                Throw New Exception("clsPlattform::SelectOne::Error occured.", exc)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If
                scmData.Dispose()
                ' The adapter is disposed alongside the command. The returned DataTable stays
                ' usable because it holds its own data.
                sdaData.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Returns every row as a table. Unlike SelectOne, it leaves the record fields untouched,
        ''' and only m_iErrorCode is updated.
        ''' </summary>
        Public Overrides Function SelectAll() As DataTable
            Dim scmData = New SqlCommand
            scmData.CommandText = "dbo.[pr_Plattform_SelectAll]"
            scmData.CommandType = CommandType.StoredProcedure
            Dim dstData = New DataTable("Plattform")
            Dim sdaData = New SqlDataAdapter(scmData)
            scmData.Connection = m_scoMainConnection
            Try
                ' The error code is the only parameter. Any filtering or ordering is decided by
                ' the procedure.
                scmData.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Open()
                Else
                    If m_cpMainConnectionProvider.bIsTransactionPending Then
                        scmData.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If
                ' The same ownership rule as the other methods decides who opened the connection,
                ' so Fill runs inside the provider's transaction when one is pending.
                sdaData.Fill(dstData)

                m_iErrorCode = New SqlInt32(CType(scmData.Parameters("@iErrorCode").Value, SqlInt32))
                If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New Exception("Stored Procedure 'pr_Plattform_SelectAll' reported the ErrorCode: " & m_iErrorCode.ToString)
                End If

                Return dstData
            Catch exc As Exception
                Throw New Exception("clsPlattform::SelectAll::Error occured.", exc)
            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    m_scoMainConnection.Close()
                End If
                scmData.Dispose()
                sdaData.Dispose()
            End Try
        End Function

#Region "Class Property Declarations"
        ''' <summary>
        ''' The only setter that validates. A Null value throws ArgumentOutOfRangeException and
        ''' leaves the stored key unchanged, so Delete and SelectOne are never handed a Null key
        ''' through this property.
        ''' </summary>
        Public Property iPlattformNr() As SqlInt32
            Get
                Return m_iPlattformNr
            End Get
            Set(ByVal Value As SqlInt32)
                If Value.IsNull Then
                    Throw New ArgumentOutOfRangeException("iPlattformNr", "iPlattformNr can't be NULL")
                Else
                    m_iPlattformNr = Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Accepts Null, which Insert and Update pass on as a NULL parent.
        ''' </summary>
        Public Property iParentID() As SqlInt32
            Get
                Return m_iParentID
            End Get
            Set(ByVal Value As SqlInt32)
                m_iParentID = Value
            End Set
        End Property

        ''' <summary>
        ''' No length check here, but the parameters declare VarChar 255, so longer text is subject
        ''' to that parameter size.
        ''' </summary>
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

        ''' <summary>
        ''' Stored and sent as given, and the class does no ordering itself. Null is allowed.
        ''' </summary>
        Public Property iSequenz() As SqlInt32
            Get
                Return m_iSequenz
            End Get
            Set(ByVal Value As SqlInt32)
                m_iSequenz = Value
            End Set
        End Property

        ''' <summary>
        ''' Three states are possible: True, False or Null. Test IsNull before reading Value, since
        ''' reading Value of a Null instance throws.
        ''' </summary>
        Public Property bAktiv() As SqlBoolean
            Get
                Return m_bAktiv
            End Get
            Set(ByVal Value As SqlBoolean)
                m_bAktiv = Value
            End Set
        End Property

        ''' <summary>
        ''' Not filled in by this class, so Insert sends whatever the caller set, or NULL if it was
        ''' never set.
        ''' </summary>
        Public Property daErstellt_am() As SqlDateTime
            Get
                Return m_daErstellt_am
            End Get
            Set(ByVal Value As SqlDateTime)
                m_daErstellt_am = Value
            End Set
        End Property

        ''' <summary>
        ''' Like daErstellt_am, it is set only by the caller or by SelectOne, and never updated
        ''' automatically on Update.
        ''' </summary>
        Public Property daMutiert_am() As SqlDateTime
            Get
                Return m_daMutiert_am
            End Get
            Set(ByVal Value As SqlDateTime)
                m_daMutiert_am = Value
            End Set
        End Property

        ''' <summary>
        ''' Plain pass-through. Null is sent as NULL.
        ''' </summary>
        Public Property iMutierer() As SqlInt32
            Get
                Return m_iMutierer
            End Get
            Set(ByVal Value As SqlInt32)
                m_iMutierer = Value
            End Set
        End Property

        ''' <summary>
        ''' Plain pass-through, sent by Insert and Update and filled by SelectOne. Null is allowed.
        ''' </summary>
        Public Property iCID() As SqlInt32
            Get
                Return m_iCID
            End Get
            Set(ByVal Value As SqlInt32)
                m_iCID = Value
            End Set
        End Property

#End Region

    End Class
End Namespace
