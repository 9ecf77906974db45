Imports System
Imports System.Data
Imports System.Data.SqlClient


Imports _FRReporting.DB

Namespace QUAVAREL.Auswertung
Partial Public Class clsAuswertung
    ''' <summary>
    ''' Holds the single table last filled by Read_Auswertungen; Load_Treeview reads it as
    ''' Tables(0).
    ''' </summary>
    Private Auswertungen As New DataSet
    ''' <summary>
    ''' One instance is reused by Save_MAParameter and Delete_Parameter, so values set by an earlier
    ''' call stay on it until they are overwritten.
    ''' </summary>
    Private Mitarbeiter_Auswerungsparameter As New DB.clsMitarbeiter_Auswertungsparameter
    Public AuswertungParameter As New DataTable
    ''' <summary>
    ''' Filled by Get_Auswertung through SelectOne; Delete_Parameter later reads its iAuswertungNr,
    ''' so Get_Auswertung must have run first.
    ''' </summary>
    Public Auswertung As New Global._FRReporting.DB.clsAuswertung
    ''' <summary>
    ''' Replaced by Get_Auswertung and reloaded after every save or delete, so it shows the stored
    ''' parameter sets of the current evaluation.
    ''' </summary>
    Public MitarbeiterAuswertungsparameter As New DataTable
    ''' <summary>
    ''' Backing fields for the properties below; this class only stores these values and reads them
    ''' nowhere else.
    ''' </summary>
    Private sheader1 As String
    Private sheader2 As String
    Private scparamcollection As New Collection
    Private mFullparam As String

#Region "Properties"


    Public Property TitelZeile1() As String
        Get
            Return sheader1
        End Get
        Set(ByVal value As String)
            sheader1 = value
        End Set
    End Property
    Public Property TitelZeile2() As String
        Get
            Return sheader2
        End Get
        Set(ByVal value As String)
            sheader2 = value
        End Set
    End Property
    Public Property ParamCollection() As Collection
        Get
            Return scparamcollection
        End Get
        Set(ByVal value As Collection)
            scparamcollection = value
        End Set
    End Property

    Public Property FullParam() As String
        Get
            Return mFullparam
        End Get
        Set(ByVal value As String)
            mFullparam = value
        End Set
    End Property
#End Region
#Region "Public Methodes"

    'Lädt Den Treeview der Auswertungsmodule und ihre UnterAuswertungen
    Public Sub Get_Auswertungen(ByRef tree As TreeView)
        'Daten aus Datenbank holen
        Read_Auswertungen()
        'Treeview füllen
        Load_Treeview(Auswertungen, tree)


    End Sub

    'ladet die Parameter einer Auswertung
    Public Function Get_Auswertung(ByVal Auswertungnr As Integer) As Boolean
        ' Any failure in the lookup or in either query is caught and reported only as False, and
        ' fields assigned before the failure keep their new values.
        Try
            ' The number must be set before SelectOne, which needs it to find the row.
            Me.Auswertung.iAuswertungNr = New SqlTypes.SqlInt32(Auswertungnr)
            Me.Auswertung.cpMainConnectionProvider = Globals.conn
            Me.Auswertung.SelectOne()
            ' The two tables load in order, so if the first query throws,
            ' MitarbeiterAuswertungsparameter keeps its previous contents.
            Me.AuswertungParameter = Get_Auswertungsparameter(Me.Auswertung.iAuswertungNr.Value)
            Me.MitarbeiterAuswertungsparameter = Get_MAParameter(Me.Auswertung.iAuswertungNr.Value)
            Return True
        Catch e As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs the stored procedure on the shared connection; SqlDataAdapter.Fill opens a closed
    ''' connection for the call and closes it again, and leaves an already open one open.
    ''' </summary>
    Public Function Get_Auswertungsparameter(ByVal Auswertungnr As Integer) As DataTable
        Dim scod As New SqlCommand
        Dim sdt As New DataTable
        Dim sda As New SqlDataAdapter(scod)

        scod.CommandText = "dbo.sp_rpt_get_auswertungparameter"
        scod.CommandType = CommandType.StoredProcedure
        scod.Connection = Globals.conn.scoDBConnection

        Try
            ' The integer is sent as a VarChar parameter of size 50.
            scod.Parameters.Add(New SqlParameter("@Auswertungnr", SqlDbType.VarChar, 50, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Auswertungnr))
            sda.Fill(sdt)
            Return sdt
        Catch e As Exception
            ' The new message adds the procedure name, and the original exception is kept as the
            ' inner exception.
            Throw New Exception("frmAuswertung::" & scod.CommandText & "::Error occured." & e.Message, e)
        Finally
            ' Only the command and adapter are disposed, because the connection belongs to
            ' Globals.conn and is reused by the other queries.
            scod.Dispose()
            sda.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Runs the stored procedure named by sp with no parameters and returns its first result set as
    ''' a table.
    ''' </summary>
    Public Function get_rptparam_values(ByVal sp As String) As DataTable
        Dim scod As New SqlCommand
        Dim sdt As New DataTable
        Dim sda As New SqlDataAdapter(scod)

        scod.CommandText = sp
        scod.CommandType = CommandType.StoredProcedure
        scod.Connection = Globals.conn.scoDBConnection

        Try
            sda.Fill(sdt)
            Return sdt
        Catch e As Exception
            Throw New Exception("frmAuswertung::" & scod.CommandText & "::Error occured." + e.Message, e)
        Finally
            scod.Dispose()
            sda.Dispose()
        End Try
    End Function
    Public Function Get_Auswertungsdaten(ByVal sql As String, ByVal sqlwhere As String, ByVal sqltype As String) As DataSet
        Dim scod As New SqlClient.SqlCommand
        Dim sds As New DataSet
        Dim sda As New SqlClient.SqlDataAdapter(scod)

        '' in Abhängigkeit des sql types:
        ''   bei SQL: sql-string + sqlwhere anhängen
        ''   bei VIEW + SP: sql-string + sqlwhere in Variable mit Namen @sqlwhere angeben
        Select Case UCase(sqltype)
            Case "SQL"
                ' The filter is added as raw text, so sqlwhere must be a valid SQL condition
                ' without the word where. An empty filter leaves sql unchanged.
                If sqlwhere <> "" Then sql = sql & " where " & sqlwhere
            Case "VIEW"
                If sqlwhere <> "" Then sql = sql & " where " & sqlwhere
            Case "SP"
                scod.CommandType = CommandType.StoredProcedure
                ' In SP mode, the filter is passed even when it is empty, and it is limited to
                ' 1024 characters.
                scod.Parameters.Add(New SqlClient.SqlParameter("@sqlwhere", SqlDbType.VarChar, 1024, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, sqlwhere))
        End Select
        scod.CommandText = sql

        scod.Connection = Globals.conn.scoDBConnection


        Try
            ' Filling a DataSet rather than a DataTable keeps every result set the command
            ' returns, one table each.
            sda.Fill(sds)
            Return sds
        Catch e As Exception
            Throw New Exception("frmAuswertung::" & scod.CommandText & "::Error occured." & e.Message, e)
        Finally
            scod.Dispose()
            sda.Dispose()
        End Try
    End Function
    'Gibt die aus der jeweiligen Param Beschreibung ausgefüllte Datatable zurück
    Public Function Get_Auswertungsdaten(ByVal sp As String, ByVal sqlwhere As String, ByVal txp As Boolean) As DataTable
        ' This overload is chosen by a Boolean third argument. It uses its own connection from
        ' Get_TXP_Connection instead of the shared one and closes and disposes that connection in
        ' Finally.
        Dim scon As New SqlClient.SqlConnection(Get_TXP_Connection)
        Dim scod As New SqlCommand
        Dim sdt As New DataTable
        Dim sda As New SqlDataAdapter(scod)
        scod.CommandText = sp
        scod.CommandType = CommandType.StoredProcedure
        scod.Connection = scon
        ' CommandTimeout counts seconds, so 30000 allows about eight hours and twenty minutes
        ' before the query is aborted.
        scod.CommandTimeout = 30000
        Try
            scod.Parameters.Add(New SqlParameter("@sqlwhere", SqlDbType.VarChar, 1024, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, sqlwhere))
            sda.Fill(sdt)
            Return sdt
        Catch e As Exception
            Throw New Exception("frmAuswertung::" & scod.CommandText & "::Error occured." & e.Message, e)
        Finally
            scon.Close()
            scod.Dispose()
            sda.Dispose()
            scon.Dispose()
        End Try
    End Function

#End Region
#Region "private funktionen"
    ''' <summary>
    ''' Inserts a named parameter set for the current Mitarbeiternr and the given evaluation, then
    ''' reloads MitarbeiterAuswertungsparameter so the new row appears.
    ''' </summary>
    Public Function Save_MAParameter(ByVal auswertungnr As Integer, _
                               ByVal Bezeichnung As String, _
                               ByVal Parameter As String, _
                               ByVal Titel1 As String, _
                               ByVal Titel2 As String, _
                               ByVal PrintParam As Boolean, _
                               ByVal sqlwhere As String)

        Mitarbeiter_Auswerungsparameter.cpMainConnectionProvider = Globals.conn
        Mitarbeiter_Auswerungsparameter.iAuswertungnr = New SqlTypes.SqlInt32(auswertungnr)
        Mitarbeiter_Auswerungsparameter.iMitarbeiternr = New SqlTypes.SqlInt32(Mitarbeiternr)
        Mitarbeiter_Auswerungsparameter.sBeschreibung = New SqlTypes.SqlString(Bezeichnung)
        Mitarbeiter_Auswerungsparameter.sParameterdaten = New SqlTypes.SqlString(Parameter)
        Mitarbeiter_Auswerungsparameter.sTitelzeile1 = New SqlTypes.SqlString(Titel1)
        Mitarbeiter_Auswerungsparameter.sTitelzeile2 = New SqlTypes.SqlString(Titel2)
        Mitarbeiter_Auswerungsparameter.sSQLWhere = New SqlTypes.SqlString(sqlwhere)
        If PrintParam = True Then
            Mitarbeiter_Auswerungsparameter.bParamPrint = New SqlTypes.SqlBoolean(True)
        Else
            Mitarbeiter_Auswerungsparameter.bParamPrint = New SqlTypes.SqlBoolean(False)
        End If

        ' The connection is opened explicitly around Insert and closed again right after it.
        conn.OpenConnection()
        Mitarbeiter_Auswerungsparameter.Insert()
        conn.CloseConnection(True)

        ' Reloads by the number passed in, not by Auswertung.iAuswertungNr.
        Me.MitarbeiterAuswertungsparameter = Get_MAParameter(auswertungnr)


    End Function
    ''' <summary>
    ''' Returns only the rows that match both the current Mitarbeiternr and the given evaluation
    ''' number.
    ''' </summary>
    Public Function Get_MAParameter(ByVal Auswertungnr As Integer) As DataTable
        Dim scod As New SqlCommand
        Dim sdt As New DataTable
        Dim sda As New SqlDataAdapter(scod)

        scod.CommandText = "dbo.sp_mitarbeiter_auswertungparamter_selectall"
        scod.CommandType = CommandType.StoredProcedure
        scod.Connection = Globals.conn.scoDBConnection

        Try
            scod.Parameters.Add(New SqlParameter("@mitarbeiternr", SqlDbType.Int, 4, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Mitarbeiternr))
            scod.Parameters.Add(New SqlParameter("@Auswertungnr", SqlDbType.Int, 4, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Auswertungnr))
            sda.Fill(sdt)
            Return sdt
        Catch e As Exception
            Throw New Exception("frmAuswertung::" & scod.CommandText & "::Error occured." & e.Message, e)
        Finally
            scod.Dispose()
            sda.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Deletes one stored parameter set by its own number, then reloads the list for the evaluation
    ''' held in Auswertung.
    ''' </summary>
    Public Function Delete_Parameter(ByVal AuswertungParameterNr As Integer)
        Mitarbeiter_Auswerungsparameter.iMitarbeiter_AuswertungsparameterNr = New SqlTypes.SqlInt32(AuswertungParameterNr)
        Mitarbeiter_Auswerungsparameter.cpMainConnectionProvider = Globals.conn
        conn.OpenConnection()
        Mitarbeiter_Auswerungsparameter.Delete()
        conn.CloseConnection(True)
        Me.MitarbeiterAuswertungsparameter = Get_MAParameter(Me.Auswertung.iAuswertungNr.Value)


    End Function
    ''' <summary>
    ''' The loaded table is stored in Auswertungen rather than returned; the function itself returns
    ''' Nothing.
    ''' </summary>
    Private Function Read_Auswertungen() As DataTable
        Dim scod As New SqlCommand
        Dim sdt As New DataTable
        Dim sda As New SqlDataAdapter(scod)

        scod.CommandText = "dbo.sp_Auswertung_Get_Auswertungen"
        scod.CommandType = CommandType.StoredProcedure
        scod.Connection = Globals.conn.scoDBConnection

        Try
            ' Only the evaluations returned for the current Globals.Mitarbeiternr are loaded.
            scod.Parameters.Add(New SqlParameter("@mitarbeiternr", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, Globals.Mitarbeiternr))
            sda.Fill(sdt)

            ' Clearing first leaves exactly one table, so Tables(0) in Load_Treeview is always the
            ' latest result.
            Auswertungen.Tables.Clear()
            Auswertungen.Tables.Add(sdt)
        Catch e As Exception
            Throw New Exception("clsAuswertung::" & scod.CommandText & "::Error occured." + e.Message, e)
        Finally
            scod.Dispose()
            sda.Dispose()
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Copies the table into a new DataSet, because a DataTable can belong to only one DataSet. It
    ''' then links column id to Parentid so that each row can return its child rows. Both columns
    ''' must exist.
    ''' </summary>
    Private Sub Load_Treeview(ByVal oSourceData As DataSet, ByRef tree As TreeView)

        Dim oDV As DataView
        Dim oDT As DataTable
        Dim oDS As DataSet

        If Not oSourceData Is Nothing Then
            oDV = oSourceData.Tables(0).DefaultView
            oDT = oDV.Table
            oDS = New DataSet

            oDS.Tables.Add(oDT.Copy)

            If Not oDS.Relations.Contains("SelfRefenceRelation") Then
                oDS.Relations.Add("SelfRefenceRelation", oDS.Tables(0).Columns("id"), _
                                  oDS.Tables(0).Columns("Parentid"))
            End If


            oDT.Dispose()
            oDT = Nothing

            ' The tree is built from the copy, which holds the relation that RecursivelyLoadTree
            ' uses.
            LoadTreeView(oDS, tree)

            oDS.Dispose()
            oDS = Nothing

        End If



    End Sub
    ''' <summary>
    ''' Top-level nodes come from rows whose Parentid is 0. Rows with a null Parentid are skipped
    ''' here. New nodes are appended, and existing nodes are not removed.
    ''' </summary>
    Private Sub LoadTreeView(ByVal oDS As DataSet, ByRef oTreeview As TreeView)

        Dim dr As DataRow

        Dim tn As TreeNode

        For Each dr In oDS.Tables(0).Rows
            ' root-nodes are shown on the top of the tree 
            If Not dr.IsNull("Parentid") Then
                If dr("Parentid") = 0 Then
                    tn = New TreeNode
                    tn.Text = dr("Bezeichnung").ToString()
                    ' The evaluation number is stored as text in Tag, so code that reads the node
                    ' must convert it back.
                    tn.Tag = dr("auswertungnr").ToString()
                    tn.ToolTipText = dr("Beschreibung").ToString
                    tn.ImageIndex = 0
                    tn.SelectedImageIndex = 0
                    tn.StateImageIndex = 0

                    oTreeview.Nodes.Add(tn)


                    RecursivelyLoadTree(dr, tn)
                End If

            End If
        Next
        ' Disposes the DataSet it receives, and Load_Treeview disposes the same object again
        ' afterwards.
        oDS.Dispose()
        oDS = Nothing

    End Sub
    ''' <summary>
    ''' Adds each child row under its parent depth-first, in row order, and recursion stops at rows
    ''' that have no children. The id/Parentid data must not form a cycle, or the recursion never
    ''' ends.
    ''' </summary>
    Private Sub RecursivelyLoadTree(ByVal oDataRow As DataRow, ByRef oNode As TreeNode)

        Dim oRows() As DataRow
        Dim oRow As DataRow
        Dim tn As TreeNode
        Dim i As Integer

        'the relation name in the tree
        oRows = oDataRow.GetChildRows("SelfRefenceRelation")
        For i = 0 To oRows.Length - 1
            oRow = oRows(i)
            tn = New TreeNode
            tn.Text = oRow("Bezeichnung").ToString
            tn.Tag = oRow("Auswertungnr").ToString
            ' A row with Auswertungnr 0 gets image index 0, the same as the top-level nodes. A row
            ' with Auswertungnr 12 gets index 1, so nodes with a real number look different.
            If oRow("Auswertungnr") = 0 Then
                tn.ImageIndex = 0
                tn.SelectedImageIndex = 0
                tn.StateImageIndex = 0
                tn.ToolTipText = oRow("Beschreibung").ToString
            Else

                tn.ImageIndex = 1
                tn.SelectedImageIndex = 1
                tn.StateImageIndex = 1
                tn.ToolTipText = oRow("Beschreibung").ToString
            End If
            oNode.Nodes.Add(tn)

            'call itself recusively
            RecursivelyLoadTree(oRow, tn)
        Next


    End Sub

#End Region
End Class
End Namespace
