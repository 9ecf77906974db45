' Maps one row of the Personal table onto SqlTypes fields and moves it between this object and SQL
' Server through five stored procedures: insert, update, delete, select one by Personalnr, and
' select all. Callers set the properties first and then call a CRUD method. Each method builds a
' fresh SqlCommand, binds the fields as parameters, runs it on the connection inherited from
' clsDBInteractionBase, and reads back an @iErrorCode output parameter. A non-zero code or any
' other failure reaches the caller as an Exception wrapping the cause. SelectOne also copies the
' first returned row back into the fields, so its result can be read through the same properties
' that feed Insert and Update.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Data.SqlTypes

Namespace DB

''' <summary>
''' Klasse: clsPersonal.
'''
''' </summary>
Public Class clsPersonal
    Inherits clsDBInteractionBase

    ''' <summary>
    ''' The fields use SqlTypes structures so a database NULL stays distinct from a real value.
    ''' Insert and Update send all of them as parameters, and SelectOne refills them from the
    ''' returned row.
    ''' </summary>
    Private m_bAktiv As SqlBoolean
    Private m_daMutiert_am As SqlDateTime
    Private m_daErstellt_am As SqlDateTime
    Private m_iMutierer As SqlInt32
    Private m_iSequenz As SqlInt32
    Private m_iParentID As SqlInt32
    ''' <summary>
    ''' This is the key field. Delete and SelectOne send only this field, its parameter is the only
    ''' input declared with IsNullable False, and its property setter rejects Null.
    ''' </summary>
    Private m_iPersonalnr As SqlInt32
    Private m_sName As SqlString
    Private m_sTGNummer As SqlString
    Private m_sBeschreibung As SqlString
    Private m_sBezeichnung As SqlString

#Region "Constructors and Deconstructors"
    ''' <summary>
    ''' Only calls the base constructor and sets no field here. Every SqlTypes field therefore
    ''' starts as its structure default, which reports IsNull until a property or SelectOne sets it.
    ''' </summary>
    Public Sub New()
        'empty standard constructor
        MyBase.New()
    End Sub
#End Region

#Region "public CRUD commands"
    ''' <summary>
    ''' Returns True only if the procedure ran and reported error code 0. Otherwise it throws. The
    ''' number of rows written is left in m_iRowsAffected and does not affect the result.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim prParamParameter As SqlParameter
        cmdToExecute.CommandText = "dbo.[pr_Personal_Insert]"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = m_scoMainConnection
        Try
            ' The SqlParameter arguments are name, type, size, direction, IsNullable, precision,
            ' scale, source column, source version and value. Precision 10 with scale 0 covers a
            ' full Int. Null fields are sent as database NULL.
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iPersonalnr", SqlDbType.Int, 4, _
                ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iPersonalnr))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iParentID", SqlDbType.Int, 4, _
                ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iParentID))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sBezeichnung))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sBeschreibung))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@sTGNummer", SqlDbType.VarChar, 255, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sTGNummer))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@sName", SqlDbType.VarChar, 255, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sName))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iSequenz", SqlDbType.Int, 4, _
                ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iSequenz))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_bAktiv))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_daErstellt_am))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_daMutiert_am))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, _
                ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iMutierer))
            ' The output parameter starts with the current m_iErrorCode, but only the value the
            ' procedure writes back is read afterwards.
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, _
                ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iErrorCode))

            ' A connection the base created locally is opened here and closed in Finally. A
            ' provider-owned connection is left as it is. When the provider has a transaction
            ' pending, the command must be enlisted in it, because SqlClient refuses to run a
            ' command without its Transaction on a connection that has an open local transaction.
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Open()
            Else
                If m_cpMainConnectionProvider.bIsTransactionPending Then
                    cmdToExecute.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            ' For example, a call that touches 0 rows but reports error code 0 still returns True,
            ' with m_iRowsAffected = 0.
            m_iRowsAffected = cmdToExecute.ExecuteNonQuery()
            ' Output values can be read only after execution. The value comes back as SqlInt32. If
            ' the procedure leaves it NULL, the conversion to Integer throws, and the call fails
            ' through the Catch below.
            m_iErrorCode = New SqlInt32(CType(CType(cmdToExecute.Parameters("@iErrorCode").Value, SqlInt32), Integer))
            If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                ' This exception is caught by the method's own Catch and wrapped again. The caller
                ' sees the generic message, and this text sits in InnerException.
                Throw New Exception("Stored Procedure 'pr_Personal_Insert' reported the ErrorCode: " & m_iErrorCode.ToString())
            End If

            Return True
        Catch ex As Exception
            Throw New Exception("clsPersonal::Insert::Error occured.", ex)
        Finally
            ' Runs on success and on failure alike. It closes only a connection this object opened
            ' and always disposes the command. A provider-owned connection stays open for the
            ' provider's further work.
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Close()
            End If

            cmdToExecute.Dispose()
        End Try
    End Function

    Public Overrides Function Update() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim prParamParameter As SqlParameter
        cmdToExecute.CommandText = "dbo.[pr_Personal_Update]"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = m_scoMainConnection
        Try
            ' Parameter names, sizes and order match Insert. A change to the procedure's signature
            ' has to be mirrored in both methods.
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iPersonalnr", SqlDbType.Int, 4, _
                ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iPersonalnr))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iParentID", SqlDbType.Int, 4, _
                ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iParentID))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sBezeichnung))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sBeschreibung))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@sTGNummer", SqlDbType.VarChar, 255, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sTGNummer))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@sName", SqlDbType.VarChar, 255, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_sName))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iSequenz", SqlDbType.Int, 4, _
                ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iSequenz))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_bAktiv))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_daErstellt_am))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, _
                ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_daMutiert_am))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, _
                ParameterDirection.Input, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iMutierer))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, _
                ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iErrorCode))

            ' Same connection and transaction handling as Insert: open locally owned connections,
            ' or enlist in the provider's pending transaction.
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Open()
            Else
                If m_cpMainConnectionProvider.bIsTransactionPending Then
                    cmdToExecute.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            m_iRowsAffected = cmdToExecute.ExecuteNonQuery()
            m_iErrorCode = New SqlInt32(CType(CType(cmdToExecute.Parameters("@iErrorCode").Value, SqlInt32), Integer))
            If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                Throw New Exception("Stored Procedure 'pr_Personal_Update' reported the ErrorCode: " & m_iErrorCode.ToString())
            End If

            Return True
        Catch ex As Exception
            Throw New Exception("clsPersonal::Update::Error occured.", ex)
        Finally
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Close()
            End If

            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Needs only m_iPersonalnr to be set, and no other field is read or changed. A key that
    ''' matches no row still returns True when the procedure reports 0. In that case m_iRowsAffected
    ''' shows 0.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim prParamParameter As SqlParameter
        cmdToExecute.CommandText = "dbo.[pr_Personal_Delete]"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = m_scoMainConnection
        Try
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iPersonalnr", SqlDbType.Int, 4, _
                ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iPersonalnr))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, _
                ParameterDirection.Output, True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iErrorCode))

            ' Same connection and transaction handling as Insert.
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Open()
            Else
                If m_cpMainConnectionProvider.bIsTransactionPending Then
                    cmdToExecute.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            m_iRowsAffected = cmdToExecute.ExecuteNonQuery()
            m_iErrorCode = New SqlInt32(CType(CType(cmdToExecute.Parameters("@iErrorCode").Value, SqlInt32), Integer))
            If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                Throw New Exception("Stored Procedure 'pr_Personal_Delete' reported the ErrorCode: " & m_iErrorCode.ToString())
            End If

            Return True
        Catch ex As Exception
            Throw New Exception("clsPersonal::Delete::Error occured.", ex)
        Finally
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Close()
            End If

            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs the select-one procedure for m_iPersonalnr and returns the result table. It also copies
    ''' the first row's columns into the fields, so the properties reflect the stored record
    ''' afterwards.
    ''' </summary>
    Public Overrides Function SelectOne() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim prParamParameter As SqlParameter
        cmdToExecute.CommandText = "dbo.[pr_Personal_SelectOne]"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim dt As DataTable = New DataTable("Personal")
        ' The adapter holds this same command object, so assigning the connection on the next line
        ' also applies to the adapter's select.
        Dim da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

        cmdToExecute.Connection = m_scoMainConnection

        Try
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter _
                    ("@iPersonalnr", SqlDbType.Int, 4, ParameterDirection.Input, _
                        False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iPersonalnr))
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter _
                    ("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, _
                        True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iErrorCode))

            ' Same connection and transaction handling as Insert. Fill then runs the command on
            ' whichever connection state results.
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Open()
            Else
                If m_cpMainConnectionProvider.bIsTransactionPending Then
                    cmdToExecute.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            ' Fill reads the whole result set and closes its reader before returning. Only then
            ' does SqlClient populate the output parameter read on the next line.
            da.Fill(dt)
            m_iErrorCode = New SqlInt32(CType(CType(cmdToExecute.Parameters("@iErrorCode").Value, SqlInt32), Integer))
            If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                Throw New Exception("Stored Procedure 'pr_Personal_SelectOne' reported the ErrorCode: " & m_iErrorCode.ToString())
            End If

            ' With zero rows, every field keeps its previous value and an empty table is returned.
            ' With several rows, only row 0 is copied into the fields.
            If dt.Rows.Count > 0 Then
                ' The key column is copied without a DBNull check, matching the rule that
                ' Personalnr never holds Null.
                m_iPersonalnr = New SqlInt32(CType(dt.Rows(0)("Personalnr"), Integer))
                ' Each nullable column follows the same pattern: DBNull becomes the matching
                ' SqlTypes Null, and anything else is cast and wrapped. For example, a bit column
                ' holding 1 in Aktiv arrives as Boolean True and is stored as SqlBoolean True.
                If dt.Rows(0)("ParentID") Is DBNull.Value Then
                    m_iParentID = SqlInt32.Null
                Else
                    m_iParentID = New SqlInt32(CType(dt.Rows(0)("ParentID"), Integer))
                End If
                If dt.Rows(0)("Bezeichnung") Is DBNull.Value Then
                    m_sBezeichnung = SqlString.Null
                Else
                    m_sBezeichnung = New SqlString(CType(dt.Rows(0)("Bezeichnung"), String))
                End If
                If dt.Rows(0)("Beschreibung") Is DBNull.Value Then
                    m_sBeschreibung = SqlString.Null
                Else
                    m_sBeschreibung = New SqlString(CType(dt.Rows(0)("Beschreibung"), String))
                End If
                If dt.Rows(0)("TGNummer") Is DBNull.Value Then
                    m_sTGNummer = SqlString.Null
                Else
                    m_sTGNummer = New SqlString(CType(dt.Rows(0)("TGNummer"), String))
                End If
                If dt.Rows(0)("Name") Is DBNull.Value Then
                    m_sName = SqlString.Null
                Else
                    m_sName = New SqlString(CType(dt.Rows(0)("Name"), String))
                End If
                If dt.Rows(0)("Sequenz") Is DBNull.Value Then
                    m_iSequenz = SqlInt32.Null
                Else
                    m_iSequenz = New SqlInt32(CType(dt.Rows(0)("Sequenz"), Integer))
                End If
                If dt.Rows(0)("Aktiv") Is DBNull.Value Then
                    m_bAktiv = SqlBoolean.Null
                Else
                    m_bAktiv = New SqlBoolean(CType(dt.Rows(0)("Aktiv"), Boolean))
                End If
                If dt.Rows(0)("Erstellt_am") Is DBNull.Value Then
                    m_daErstellt_am = SqlDateTime.Null
                Else
                    ' Date values from the row are wrapped into SqlDateTime, the type sent back by
                    ' Insert and Update.
                    m_daErstellt_am = New SqlDateTime(CType(dt.Rows(0)("Erstellt_am"), Date))
                End If
                If dt.Rows(0)("Mutiert_am") Is DBNull.Value Then
                    m_daMutiert_am = SqlDateTime.Null
                Else
                    m_daMutiert_am = New SqlDateTime(CType(dt.Rows(0)("Mutiert_am"), Date))
                End If
                If dt.Rows(0)("Mutierer") Is DBNull.Value Then
                    m_iMutierer = SqlInt32.Null
                Else
                    m_iMutierer = New SqlInt32(CType(dt.Rows(0)("Mutierer"), Integer))
                End If
            End If

            ' The same table is returned whether or not a row was found. Callers can check
            ' dt.Rows.Count to tell the two cases apart.
            Return dt
        Catch ex As Exception
            Throw New Exception("clsPersonal::SelectOne::Error occured.", ex)
        Finally
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Close()
            End If

            ' The command and the adapter are both disposed on every path. The filled DataTable is
            ' not disposed, because it belongs to the caller.
            cmdToExecute.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns every row the select-all procedure yields, in a table named Personal. Unlike
    ''' SelectOne, it sends no key and leaves all fields unchanged.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim prParamParameter As SqlParameter
        cmdToExecute.CommandText = "dbo.[pr_Personal_SelectAll]"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim dt As DataTable = New DataTable("Personal")
        Dim da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

        cmdToExecute.Connection = m_scoMainConnection

        Try
            prParamParameter = cmdToExecute.Parameters.Add(New SqlParameter _
                    ("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, _
                        True, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, m_iErrorCode))

            ' Same connection and transaction handling as Insert.
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Open()
            Else
                If m_cpMainConnectionProvider.bIsTransactionPending Then
                    cmdToExecute.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            ' The output error code becomes readable only after Fill has consumed and closed the
            ' result set.
            da.Fill(dt)
            m_iErrorCode = New SqlInt32(CType(CType(cmdToExecute.Parameters("@iErrorCode").Value, SqlInt32), Integer))
            If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                Throw New Exception("Stored Procedure 'pr_Personal_SelectAll' reported the ErrorCode: " & m_iErrorCode.ToString())
            End If

            Return dt
        Catch ex As Exception
            Throw New Exception("clsPersonal::SelectAll::Error occured.", ex)
        Finally
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Close()
            End If

            cmdToExecute.Dispose()
            da.Dispose()
        End Try
    End Function
#End Region

#Region "Properties"

    Public Property iPersonalnr() As SqlInt32
        Get
            Return m_iPersonalnr
        End Get
        Set(ByVal Value As SqlInt32)
            ' Null is refused here with an ArgumentOutOfRangeException, so the key can become Null
            ' only through the constructor default. Every other setter accepts Null and passes it
            ' on to the database as NULL.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("iPersonalnr", "iPersonalnr can't be NULL")
            End If
            m_iPersonalnr = Value
        End Set
    End Property

    ''' <summary>
    ''' Null is accepted and sent as database NULL. SelectOne also sets Null when the stored
    ''' ParentID is DBNull.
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

    Public Property sTGNummer() As SqlString
        Get
            Return m_sTGNummer
        End Get
        Set(ByVal Value As SqlString)
            m_sTGNummer = Value
        End Set
    End Property

    Public Property sName() As SqlString
        Get
            Return m_sName
        End Get
        Set(ByVal Value As SqlString)
            m_sName = Value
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

    ''' <summary>
    ''' Sent as a Bit parameter. Null, True and False map to NULL, 1 and 0.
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
    ''' Sent as an 8-byte DateTime parameter. SelectOne refills it from Erstellt_am, or with Null
    ''' when that column is DBNull.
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

    ''' <summary>
    ''' Sent as an Int parameter with precision 10. SelectOne refills it from the Mutierer column.
    ''' </summary>
    Public Property iMutierer() As SqlInt32
        Get
            Return m_iMutierer
        End Get
        Set(ByVal Value As SqlInt32)
            m_iMutierer = Value
        End Set
    End Property

#End Region

End Class

End Namespace
