Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Reflection

''' <summary>
''' Base of every record class. A record works on a connection of its own until
''' cpMainConnectionProvider hands it the provider's shared one. Insert, Update, Delete, SelectOne
''' and SelectAll serve every record without CRUD of its own: they call dbo.[pr_Table_Op], where
''' Table is the record class name less "cls", with one parameter "@" + name for each SqlTypes
''' property (the first one is the key) and @iErrorCode as output.
''' </summary>
Public Class clsDBInteractionBase
    Implements ICommonDBAccess

    Protected m_scoMainConnection As SqlConnection
    Protected m_bMainConnectionIsCreatedLocal As Boolean
    Protected m_cpMainConnectionProvider As clsConnectionProvider
    Protected m_iErrorCode As SqlInt32
    Protected m_iRowsAffected As Integer
    Private m_sConnectionString As String

    Public Sub New()
        m_scoMainConnection = New SqlConnection
        m_bMainConnectionIsCreatedLocal = True
        m_iErrorCode = New SqlInt32(LLBLError.AllOk)
        sConnectionString = Globals.sConnectionString
    End Sub

    ''' <summary>
    ''' The connection string of this object; it starts as Globals.sConnectionString and is applied
    ''' to the local connection while no provider is set.
    ''' </summary>
    Public Property sConnectionString() As String
        Get
            Return m_sConnectionString
        End Get
        Set(ByVal Value As String)
            m_sConnectionString = Value
            If m_bMainConnectionIsCreatedLocal Then m_scoMainConnection.ConnectionString = Value
        End Set
    End Property

    Public Property cpMainConnectionProvider() As clsConnectionProvider
        Get
            Return m_cpMainConnectionProvider
        End Get
        Set(ByVal Value As clsConnectionProvider)
            If m_bMainConnectionIsCreatedLocal Then m_scoMainConnection.Dispose()
            m_cpMainConnectionProvider = Value
            m_scoMainConnection = Value.scoDBConnection
            m_bMainConnectionIsCreatedLocal = False
        End Set
    End Property

    Public Sub Dispose()
        If m_bMainConnectionIsCreatedLocal Then m_scoMainConnection.Dispose()
    End Sub

#Region "Generic CRUD"
    ''' <summary>
    ''' The key goes in and out: a record without a key (a relation) gets the one the procedure
    ''' draws.
    ''' </summary>
    Public Overridable Function Insert() As Boolean Implements ICommonDBAccess.Insert
        Dim pKey As PropertyInfo = SqlProperties()(0)
        Dim oKey As INullable = Run("Insert", SqlProperties(), Nothing).Parameters("@" & pKey.Name).Value
        If Not oKey.IsNull Then pKey.SetValue(Me, oKey, Nothing)
        Return True
    End Function

    Public Overridable Function Update() As Boolean Implements ICommonDBAccess.Update
        Run("Update", SqlProperties(), Nothing)
        Return True
    End Function

    Public Overridable Function Delete() As Boolean Implements ICommonDBAccess.Delete
        Run("Delete", {SqlProperties()(0)}, Nothing)
        Return True
    End Function

    ''' <summary>
    ''' Copies row 0 into the properties by column name (the property name less its type prefix);
    ''' with no row the properties keep their values.
    ''' </summary>
    Public Overridable Function SelectOne() As DataTable Implements ICommonDBAccess.SelectOne
        Dim dtbReturnTable As New DataTable(RecordType().Name.Substring(3))
        Run("SelectOne", {SqlProperties()(0)}, dtbReturnTable)
        If dtbReturnTable.Rows.Count > 0 Then
            For Each p As PropertyInfo In SqlProperties()
                Dim oValue As Object = dtbReturnTable.Rows(0).Item(p.Name.TrimStart("abcdefghijklmnopqrstuvwxyz".ToCharArray()))
                If oValue Is DBNull.Value Then
                    p.SetValue(Me, p.PropertyType.GetField("Null").GetValue(Nothing), Nothing)
                Else
                    p.SetValue(Me, Activator.CreateInstance(p.PropertyType, Convert.ChangeType(oValue, p.PropertyType.GetProperty("Value").PropertyType)), Nothing)
                End If
            Next
        End If
        Return dtbReturnTable
    End Function

    Public Overridable Function SelectAll() As DataTable Implements ICommonDBAccess.SelectAll
        Dim dtbReturnTable As New DataTable(RecordType().Name.Substring(3))
        Run("SelectAll", {}, dtbReturnTable)
        Return dtbReturnTable
    End Function

    ''' <summary>
    ''' The record class is the one that inherits clsDBInteractionBase; wrappers derive from it.
    ''' </summary>
    Private Function RecordType() As Type
        Dim t As Type = Me.GetType()
        Do Until t.BaseType.Name = "clsDBInteractionBase"
            t = t.BaseType
        Loop
        Return t
    End Function

    Private Function SqlProperties() As PropertyInfo()
        Return RecordType().GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly) _
            .Where(Function(p) GetType(INullable).IsAssignableFrom(p.PropertyType)).ToArray()
    End Function

    ''' <summary>
    ''' Runs the procedure with ExecuteNonQuery, or with Fill into dtbResult, and throws unless it
    ''' reports ErrorCode 0.
    ''' </summary>
    Private Function Run(ByVal sOperation As String, ByVal Properties As PropertyInfo(), ByVal dtbResult As DataTable) As SqlCommand
        Dim sProcedure As String = "pr_" & RecordType().Name.Substring(3) & "_" & sOperation
        Dim cmd As New SqlCommand("dbo.[" & sProcedure & "]", m_scoMainConnection)
        cmd.CommandType = CommandType.StoredProcedure
        Try
            For Each p As PropertyInfo In Properties
                cmd.Parameters.AddWithValue("@" & p.Name, p.GetValue(Me, Nothing))
            Next
            If sOperation = "Insert" Then cmd.Parameters(0).Direction = ParameterDirection.InputOutput
            cmd.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Open()
            ElseIf m_cpMainConnectionProvider.bIsTransactionPending Then
                cmd.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
            End If

            If dtbResult Is Nothing Then
                m_iRowsAffected = cmd.ExecuteNonQuery()
            Else
                Using sdaSqlDataAdapter As New SqlDataAdapter(cmd)
                    sdaSqlDataAdapter.Fill(dtbResult)
                End Using
            End If

            m_iErrorCode = New SqlInt32(CType(CType(cmd.Parameters("@iErrorCode").Value, SqlInt32), Int32))
            If Not m_iErrorCode.Equals(New SqlInt32(0)) Then
                Throw New System.Exception("Stored Procedure '" & sProcedure & "' reported the ErrorCode: " & m_iErrorCode.ToString())
            End If
            Return cmd

        Catch x As System.Exception
            Throw New System.Exception(RecordType().Name & "::" & sOperation & "::Error occured.", x)
        Finally
            If m_bMainConnectionIsCreatedLocal Then
                m_scoMainConnection.Close()
            End If
        End Try
    End Function
#End Region

End Class
