' Builds a TreeView from rows returned by the stored procedure sp_get_struktur, and lets the
' caller search it by text. Load_Treeview walks the active rows of Objekt and calls Load_Treedata
' for each one. Load_Treedata fetches that root's rows into treedata and also appends them to the
' flat table treedata_for_search. LoadTreeView and RecursivelyLoadTree then turn the rows into
' nodes by following the id/Parentid links. SearchNode fills the hidden Treesearch list with
' matches, and the Find functions move a cursor through that list. They map each hit back to the
' visible tree through the id held in each node's Tag.
Imports System.Data.SqlClient
Imports _DataClass
Imports System.Windows.Forms

Public Class clsUebersicht

    ''' <summary>
    ''' Holds only the latest fetch, because Load_Treedata clears it first, so Tables(0) is always
    ''' the current root's rows.
    ''' </summary>
    Private treedata As DataSet
    ''' <summary>
    ''' Rows from every load accumulate here, and nothing in this class removes them; searches read
    ''' only this table.
    ''' </summary>
    Public treedata_for_search As DataTable
    Private TreeaufbauSuche As Boolean
    Private TreeaufbauNr As Integer
    Private FoundNode As Integer
    Private Searchstring As String
    ''' <summary>
    ''' Never shown on screen; it serves as an ordered list of search hits, and its SelectedNode is
    ''' the current search position.
    ''' </summary>
    Public Treesearch As TreeView
    Private Datenklasse As DataClass

    Public Sub New()
        treedata = New DataSet
        treedata_for_search = New DataTable
        TreeaufbauSuche = False

        TreeaufbauNr = 0
        FoundNode = 0
        Searchstring = ""
        Treesearch = New TreeView
        Datenklasse = New DataClass
    End Sub

    Public Sub Load_Treeview(ByRef tree As TreeView)
        Dim oDv As DataView

        treedata.Tables.Clear()
        TreeaufbauNr = (-1)

        'TREEBAUM ERSTELLEN
        For Each XRow2 As DataRow In Objekt.Rows
            ' Each active entry's Bezeichnung becomes the @Root parameter of one fetch.
            If XRow2("Aktiv") = True Then

                Load_Treedata(XRow2("Bezeichnung"))
                ' If the fetch failed before Fill added a table, this root is skipped.
                If treedata.Tables.Count > 0 Then
                    Dim otable As DataTable
                    oDv = treedata.Tables(0).DefaultView
                    otable = oDv.Table

                    Dim oTempDS As New DataSet

                    ' Copy the DataTable from the DataView into the new DataSet.
                    oTempDS.Tables.Add(otable.Copy)

                    'Add a Self-Referencing Nested Relation from the DataTable to Itself
                    If Not oTempDS.Relations.Contains("SelfRefenceRelation") Then
                        ' The parent column is id and the child column is Parentid, so
                        ' GetChildRows on a row yields the rows whose Parentid equals its id.
                        oTempDS.Relations.Add("SelfRefenceRelation", oTempDS.Tables(0).Columns("id"), oTempDS.Tables(0).Columns("Parentid"))
                    End If
                    otable.Dispose()
                    otable = Nothing

                    ' The tree is not cleared, so nodes from each active root are appended in the
                    ' order of the Objekt rows.
                    LoadTreeView(oTempDS, tree)
                    oTempDS.Dispose()
                    oTempDS = Nothing
                End If

            End If
        Next

    End Sub

    Public Function Load_Treedata(ByVal datatype As String) As DataTable

        treedata.Tables.Clear()

        Dim SQLcmd As New SqlCommand
        Dim SQLcon As New SqlConnection
        Dim Da As New SqlDataAdapter("", SQLcon)

        'COMMAND DEFINIEREN
        SQLcmd.CommandText = "sp_get_struktur"
        SQLcmd.Parameters.Add("@Root", SqlDbType.VarChar)
        SQLcmd.Parameters(0).Value = (datatype)

        SQLcmd.CommandType = CommandType.StoredProcedure
        SQLcmd.Connection = SQLcon

        Try
            SQLcon.ConnectionString = sConnectionString
            SQLcon.Open()
            Da.SelectCommand = SQLcmd
            Da.Fill(treedata, "Tree")

            ' The column layout is built only once, from the first result, and ImportRow fills
            ' columns by matching names.
            If treedata_for_search.Columns.Count < 1 Then
                For Each mSpalte As DataColumn In treedata.Tables(0).Columns
                    If mSpalte.ColumnName = "ErweiterteSuche" Then
                        Dim mTextFeld As New DataColumn
                        mTextFeld.ColumnName = "ErweiterteSuche"
                        mTextFeld.DataType = System.Type.GetType("System.String")
                        mTextFeld.DefaultValue = ("                                                                                                                          ")
                        treedata_for_search.Columns.Add(mTextFeld)
                    Else
                        ' Adding a column by name alone gives it type String, so later id values
                        ' read from this table are text.
                        treedata_for_search.Columns.Add(mSpalte.ColumnName)
                    End If
                Next

            End If

            For Each xData As DataRow In treedata.Tables(0).Rows
                treedata_for_search.ImportRow(xData)
            Next

        Catch ex As Exception
            ' Errors are shown to the user and swallowed; the function never sets a return value,
            ' so callers get Nothing and must read the two tables instead.
            MsgBox(ex.Message)
        Finally
            ' Runs on success and failure alike, so the connection is released either way.
            SQLcon.Close()
            Da.Dispose()
            SQLcmd.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Only rows with Parentid 0 become top-level nodes; rows with a null Parentid are skipped, and
    ''' all other rows are reached only through recursion.
    ''' </summary>
    Private Sub LoadTreeView(ByVal oDS As DataSet, ByRef oTreeview As TreeView)
        For Each oTopLevelRow As DataRow In oDS.Tables(0).Rows
            'Only Add Root level Rows
            If Not oTopLevelRow.IsNull("Parentid") Then

                If oTopLevelRow("Parentid") = 0 Then
                    Dim oTreeNode As New TreeNode()
                    oTreeNode.Text = Trim(oTopLevelRow("Bezeichnung").ToString)
                    Try
                        ' Only top-level nodes get a tooltip; the empty Catch lets the node still
                        ' be built when the column is absent.
                        oTreeNode.ToolTipText = Trim(oTopLevelRow("ErweiterteSuche").ToString)
                    Catch
                    End Try
                    ' The Tag holds the id as text, and FindNode later matches against it.
                    oTreeNode.Tag = oTopLevelRow("id").ToString
                    oTreeNode.ImageIndex = oTopLevelRow("ImageIndex")
                    oTreeNode.SelectedImageIndex = oTopLevelRow("ImageIndex")
                    oTreeNode.StateImageIndex = oTopLevelRow("ImageIndex")

                    oTreeview.Nodes.Add(oTreeNode)
                    'Recursively Load any child Nodes
                    RecursivelyLoadTree(oTopLevelRow, oTreeNode)
                End If
            End If
        Next
        oDS.Dispose()
        oDS = Nothing

    End Sub

    ''' <summary>
    ''' Depth-first: each child node is added before its own children, and siblings follow the
    ''' table's row order.
    ''' </summary>
    Private Sub RecursivelyLoadTree(ByVal oDataRow As DataRow,
    ByRef oNode As TreeNode)

        'Loop through all child Data Rows
        For Each oChildDataRow As DataRow In oDataRow.GetChildRows("SelfRefenceRelation")

            Dim oTreeNode As New TreeNode()
            oTreeNode.Text = Trim(oChildDataRow("Bezeichnung").ToString)
            ' BEI CHANGE IMMER NEU ANPASSEN 
            oTreeNode.Tag = oChildDataRow("id").ToString
            oTreeNode.ImageIndex = oChildDataRow("ImageIndex")
            oTreeNode.SelectedImageIndex = oChildDataRow("ImageIndex")
            oTreeNode.StateImageIndex = oChildDataRow("ImageIndex")

            oNode.Nodes.Add(oTreeNode)

            'Recursively Load any child Nodes
            RecursivelyLoadTree(oChildDataRow, oTreeNode)
        Next

    End Sub

    ''' <summary>
    ''' Pre-order search that returns the first node whose Tag equals SearchVal; the text Tag is
    ''' compared as a number, so Tag "42" matches 42. SearchString plays no part in the match.
    ''' </summary>
    Public Function FindNode(ByVal _nodeCollection As TreeNodeCollection, ByVal SearchVal As Integer, ByVal SearchString As String) As TreeNode
        Dim found As TreeNode
        For Each _node As TreeNode In _nodeCollection
            If _node.Tag = SearchVal Then
                Return _node
            End If
            found = FindNode(_node.Nodes, SearchVal, SearchString)
            If found IsNot Nothing Then
                Return found
            End If
        Next
        Return Nothing

    End Function


    ''' <summary>
    ''' Climbs Parent links to the top node and maps its text to a selection type; texts were
    ''' already trimmed when the nodes were built.
    ''' </summary>
    Public Function TreeView_GetRootNode(objTV As TreeView, node As TreeNode) As _DataClass.DataClass.Struktur_Selectiontype

        If node.Parent Is Nothing Then
            Return Datenklasse.Get_Selectiontype(node.Text)
        End If

        Dim returnNode As TreeNode = node.Parent

        Do Until returnNode.Parent Is Nothing
            returnNode = returnNode.Parent
        Loop

        Return Datenklasse.Get_Selectiontype(Trim(returnNode.Text))

    End Function

    ''' <summary>
    ''' Call before a new search so that no old hits or cursor remain.
    ''' </summary>
    Public Function Init_Search()
        FoundNode = 0
        Searchstring = ""
        Me.Treesearch.Nodes.Clear()

    End Function

    ''' <summary>
    ''' Matches are case-insensitive substring hits on Bezeichnung or ErweiterteSuche; for example,
    ''' "pum" matches "Pumpe A". An empty SearchString matches every row, because InStr returns 1
    ''' for an empty search text.
    ''' </summary>
    Public Function SearchNode(ByRef tree As TreeView, ByVal SearchString As String) As TreeNode

        Treesearch.Nodes.Clear()
        For Each xData As DataRow In treedata_for_search.Rows
            Dim Text_Search
            Text_Search = UCase(xData("Bezeichnung"))
            Dim Text_ErwSearch
            If treedata_for_search.Columns.Contains("ErweiterteSuche") Then Text_ErwSearch = UCase(xData("ErweiterteSuche"))

            If InStr(Text_Search, UCase(SearchString)) > 0 Or InStr(Text_ErwSearch, UCase(SearchString)) > 0 Then
                Dim treenode As New TreeNode
                ' The hit carries the row id, which lets the Find functions locate the same entry
                ' in the visible tree.
                treenode = Treesearch.Nodes.Add(xData("Bezeichnung"))
                treenode.Tag = xData("id")
            End If

        Next
        Return FindFirst(tree)
    End Function


    ''' <summary>
    ''' Any exception, such as one from having no selected hit, is swallowed, and the function then
    ''' returns Nothing.
    ''' </summary>
    Public Function FindFirst(ByRef Tree As TreeView) As TreeNode
        Try
            If Treesearch.Nodes.Count > 0 Then
                Treesearch.SelectedNode = Treesearch.Nodes(0)
            End If

            Return FindNode(Tree.Nodes, Treesearch.SelectedNode.Tag, "")
        Catch ex As Exception
        End Try

    End Function


    ''' <summary>
    ''' Wraps around: with three hits and the cursor on the third, NextNode is Nothing, so the
    ''' search restarts at hit one.
    ''' </summary>
    Public Function FindNextNode(ByRef tree As TreeView) As TreeNode
        Try
            Treesearch.SelectedNode = Treesearch.SelectedNode.NextNode
            If Treesearch.SelectedNode Is Nothing Then
                Return FindFirst(tree)
            Else
                Return FindNode(tree.Nodes, Treesearch.SelectedNode.Tag, "")
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Mirrors FindNextNode: stepping back from the first hit wraps around to the last.
    ''' </summary>
    Public Function FindPrevNode(ByRef tree As TreeView) As TreeNode
        Try
            Treesearch.SelectedNode = Treesearch.SelectedNode.PrevNode
            If Treesearch.SelectedNode Is Nothing Then
                Return FindLastNode(tree)
            Else
                Return FindNode(tree.Nodes, Treesearch.SelectedNode.Tag, "")
            End If
        Catch ex As Exception
        End Try
    End Function

    Public Function FindLastNode(ByRef tree As TreeView) As TreeNode
        Try
            ' With no hits, the index is -1 and the access throws; the Catch then makes the
            ' function return Nothing.
            Treesearch.SelectedNode = Treesearch.Nodes(Treesearch.Nodes.Count - 1)
            Return FindNode(tree.Nodes, Treesearch.SelectedNode.Tag, "")
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the DBOBject of the first Objekt row whose Objektnr equals type, or Nothing when no
    ''' row matches.
    ''' </summary>
    Public Function Get_DBObjektname(type As Integer) As String

        For Each XRow2 As DataRow In Objekt.Rows
            If XRow2("Objektnr") = type Then
                Return XRow2("DBOBject")
            End If
        Next

    End Function


End Class
