' Builds a multi-root AdvTree structure view from the stored procedure sp_get_struktur, with one
' call per active row of Objekt, and keeps a flat search table, treedata_for_search, with one row
' per node. Load_Treeview drives loading: Load_Treedata fetches a result and appends its rows to
' the search table, then LoadTreeView and RecursivelyLoadTree turn a copy of the result into nodes
' through a self-relation from id to Parentid. Update_TreeSearch later rebuilds the search table
' from the nodes in the tree and carries the extended search text over. SearchNode collects hits
' into the hidden Treesearch tree, whose selected node is the cursor that FindFirst, FindNextNode,
' FindPrevNode and FindLastNode move, each mapping the hit back to the real node by id through
' FindNode.
Imports DevComponents
Imports DevComponents.AdvTree
Imports System.Data.SqlClient.SqlDataAdapter
Imports _Tools
Imports _DevComponents
Imports _DataClass

Public Class clsUebersichtre
    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on evh_Struktur_Changed is wired to this
    ''' instance.
    ''' </summary>
    Private WithEvents evh As _Generic_Event_Handler.Generic_Event_Handler = Generic_Event_Handler
    ''' <summary>
    ''' Holds only the latest stored-procedure result, because Load_Treedata clears it before each
    ''' fetch.
    ''' </summary>
    Private treedata As New DataSet

    Private TreeaufbauSuche As Boolean = False
    Private TreeaufbauNr As Integer = 0
    Private FoundNode As Integer = 0
    Private Searchstring As String = ""

    ''' <summary>
    ''' Serves as an ordered hit list for the search, and its SelectedNode is the current hit.
    ''' </summary>
    Public Treesearch As New AdvTree
    Private Datenklasse As New DataClass

#Region "ÜbersichtsStruktur laden"
    ''' <summary>
    ''' Komplett-Struktur laden beim Start
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Load_Treeview(ByRef tree As AdvTree)
        Dim rw As DataRow

        ' Clearing the search rows makes Load_Treedata rebuild the columns on the next fetch. The
        ' tree passed in is not cleared, so new nodes are appended to any it already holds.
        treedata_for_search.Rows.Clear()
        treedata.Tables.Clear()
        TreeaufbauNr = -1

        ' Each active Objekt row adds its own root nodes, and its Bezeichnung is sent as @Root to
        ' the stored procedure.
        For Each rw In Objekt.Rows
            If rw("Aktiv") = True Then
                Load_Treedata(rw("Bezeichnung"))

                If treedata.Tables.Count > 0 Then
                    With treedata.Tables(0)
                        Dim dataView As DataView = treedata.Tables.Item(0).DefaultView
                        Dim datatable As DataTable = dataView.Table

                        Dim oDS As New DataSet
                        ' The copy gets its own DataSet so the relation can be added without
                        ' touching treedata. RecursivelyLoadTree looks up the relation by the
                        ' exact name SelfRefenceRelation.
                        oDS.Tables.Add(datatable.Copy)

                        If Not oDS.Relations.Contains("SelfRefenceRelation") Then
                            oDS.Relations.Add("SelfRefenceRelation", oDS.Tables(0).Columns("id"), oDS.Tables(0).Columns("Parentid"))
                        End If

                        datatable.Dispose()
                        datatable = Nothing

                        LoadTreeView(oDS, tree)

                        oDS.Dispose()
                        oDS = Nothing
                    End With
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Daten für Struktur laden
    ''' </summary>
    ''' <param name="datatype"></param>
    ''' <returns></returns>
    Public Function Load_Treedata(datatype As String) As DataTable
        treedata.Tables.Clear()

        Dim db_TREE_command As New SqlClient.SqlCommand
        Dim db_TREE_connection As New SqlClient.SqlConnection
        Dim db_TREE_adapter As New SqlClient.SqlDataAdapter("", db_TREE_connection)

        db_TREE_command.CommandText = "sp_get_struktur"
        db_TREE_command.Parameters.Add("@Root", SqlDbType.VarChar)
        db_TREE_command.Parameters(0).Value = datatype
        db_TREE_command.CommandType = CommandType.StoredProcedure
        db_TREE_command.Connection = db_TREE_connection

        Try
            db_TREE_connection.ConnectionString = Globals.sConnectionString
            db_TREE_connection.Open()

            db_TREE_adapter.SelectCommand = db_TREE_command
            ' The collection was just cleared, so the filled "Tree" table is always Tables(0).
            db_TREE_adapter.Fill(treedata, "Tree")

            ' Columns are added only while the search table has no rows, so its schema comes from
            ' the first fetch after Load_Treeview clears it. The empty Catch blocks swallow the
            ' error raised when a column name already exists.
            If treedata_for_search.Rows.Count < 1 Then
                For Each column As DataColumn In treedata.Tables(0).Columns
                    If column.ColumnName = "ErweiterteSuche" Then
                        Dim newcol As New DataColumn
                        newcol.ColumnName = "ErweiterteSuche"
                        newcol.DataType = Type.GetType("System.String")
                        ' Rows created in GetAllNodes hold this space-filled default until
                        ' Update_TreeSearch copies the earlier text back.
                        newcol.DefaultValue = "                                                                                                                          "

                        Try
                            treedata_for_search.Columns.Add(newcol)
                        Catch

                        End Try

                    Else
                        Try
                            treedata_for_search.Columns.Add(column.ColumnName)
                        Catch

                        End Try

                    End If

                Next

            End If

            ' ImportRow matches columns by name, so the rows of every Objekt root are appended to
            ' the same search table.
            For Each row As DataRow In treedata.Tables(0).Rows
                treedata_for_search.ImportRow(row)
            Next

        Catch ex As Exception
            ' The error is shown to the user and not rethrown, so the caller goes on with the next
            ' Objekt row.
            MsgBox(ex.Message)
        Finally
            db_TREE_connection.Close()
            db_TREE_adapter.Dispose()
            db_TREE_command.Dispose()
        End Try

    End Function

    Public Function Update_TreeSearch(fnkt As String, Keyvalue As String, treestruktur As AdvTree)
        If Update_Treedata_for_search = False Then
        End If
        ' The search table is rebuilt from the nodes currently in the tree, not from the database.
        ' The nodes do not hold the extended search text, so each row takes it over from the old
        ' row of the same id and text.
        Dim erweitert As New Dictionary(Of String, Object)
        ' Example: id "17" with text "Pumpe" gives the key "17" & Tab & "Pumpe". A renamed node no
        ' longer matches its key and keeps the column default. When two rows share a key, the
        ' later row wins.
        For Each row As DataRow In treedata_for_search.Rows
            erweitert(row(0).ToString & vbTab & row(2).ToString) = row("ErweiterteSuche")
        Next
        treedata_for_search.Rows.Clear()
        ' Rows come back in pre-order, each parent before its children, so after an update the
        ' hits in SearchNode follow the tree's layout.
        GetAllNodes(treestruktur)
        For Each row As DataRow In treedata_for_search.Rows
            Dim schluessel As String = row(0).ToString & vbTab & row(2).ToString
            If erweitert.ContainsKey(schluessel) Then row("ErweiterteSuche") = erweitert(schluessel)
        Next
        Update_Treedata_for_search = False

    End Function
    ''' <summary>
    ''' Alle Knoten der Struktur in eine Liste
    ''' </summary>
    ''' <param name="treestruktur"></param>
    ''' <returns></returns>
    Protected Function GetAllNodes(treestruktur As AdvTree) As List(Of TreeNode)
        ' The working result is the set of rows appended to treedata_for_search. The list is only
        ' handed down through the recursion.
        Dim allNodes As New List(Of TreeNode)()
        Dim i As Integer
        For i = 0 To treestruktur.Nodes.Count - 1
            GetAllNodes(treestruktur.Nodes(i), allNodes)
        Next
        Return allNodes
    End Function

    ''' <summary>
    ''' Alle Knoten der Struktur in eine Liste
    ''' </summary>
    ''' <param name="subRoot"></param>
    ''' <param name="allNodes"></param>
    Protected Sub GetAllNodes(subRoot As Node, allNodes As List(Of TreeNode))
        If subRoot Is Nothing Then
            Return
        End If

        ' Values are written by position: 0 is the id, 1 the parent id, 2 the text and 3 the image
        ' index. These positions must match the column order the search table took from the first
        ' stored-procedure result.
        Dim newLine As DataRow = treedata_for_search.NewRow
        newLine(0) = subRoot.Tag
        Try
            ' A root node has no Parent, so reading its Tag throws. The Catch then stores 0, the
            ' same Parentid value that LoadTreeView treats as a root.
            newLine(1) = subRoot.Parent.Tag

        Catch
            newLine(1) = 0
        End Try

        newLine(2) = subRoot.Text
        newLine(3) = subRoot.ImageIndex
        treedata_for_search.Rows.Add(newLine)

        Dim i As Integer
        For i = 0 To subRoot.Nodes.Count - 1
            GetAllNodes(subRoot.Nodes(i), allNodes)
        Next

    End Sub

    ''' <summary>
    ''' Treeview mit Daten füllen
    ''' </summary>
    ''' <param name="oDS"></param>
    ''' <param name="oTreeview"></param>
    ''' <remarks></remarks>
    Private Sub LoadTreeView(oDS As DataSet, ByRef oTreeview As AdvTree)
        Dim oRow As DataRow
        For Each oRow In oDS.Tables(0).Rows
            ' Only rows with Parentid 0 start a subtree. Rows with a null Parentid, and rows that
            ' cannot be reached from such a root, get no node.
            If oRow.IsNull("Parentid") = False Then
                If oRow("Parentid") = 0 Then
                    Dim newNode As New Node
                    newNode.Text = Trim(oRow("Bezeichnung").ToString)
                    Try

                    Catch

                    End Try

                    ' The id is stored as a string, and FindNode and GetAllNodes read it back from
                    ' Tag.
                    newNode.Tag = oRow("id").ToString
                    newNode.ImageIndex = oRow("ImageIndex")

                    oTreeview.Nodes.Add(newNode)

                    RecursivelyLoadTree(oRow, newNode)
                End If
            End If
        Next
        oDS.Dispose()
        oDS = Nothing
    End Sub

    ''' <summary>
    ''' Daten in der Struktur iterieren
    ''' </summary>
    ''' <param name="oDataRow"></param>
    ''' <param name="oNode"></param>
    ''' <remarks></remarks>
    Private Sub RecursivelyLoadTree(oDataRow As DataRow, ByRef oNode As Node)
        Dim sonRow As DataRow

        ' GetChildRows returns the rows whose Parentid equals this row's id, so for id 5 it
        ' returns every row with Parentid 5. The recursion goes as deep as the structure.
        For Each sonRow In oDataRow.GetChildRows("SelfRefenceRelation")
            Dim newNode As New Node
            newNode.Text = Trim(sonRow("Bezeichnung").ToString)
            newNode.Tag = sonRow("id").ToString
            newNode.ImageIndex = sonRow("ImageIndex")
            oNode.Nodes.Add(newNode)
            RecursivelyLoadTree(sonRow, newNode)
        Next
    End Sub


#End Region
    ''' <summary>
    ''' Searches depth-first in pre-order and returns the first node whose Tag matches, or Nothing
    ''' when none does.
    ''' </summary>
    Public Function FindNode(ByVal _nodeCollection As NodeCollection, ByVal SearchVal As Integer, SearchString As String) As Node
        Dim n As Node, _result As Node
        For Each n In _nodeCollection
            ' The Tag holds an id string such as "17", which late-bound comparison treats as equal
            ' to SearchVal 17.
            If n.Tag = SearchVal Then
                Return n
            Else
                _result = FindNode(n.Nodes, SearchVal, SearchString)
                If Not _result Is Nothing Then Return _result
            End If
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' Objekt-Name des aktuellen Knotens
    ''' </summary>
    ''' <param name="node"></param>
    ''' <remarks></remarks>
    Public Function TreeView_GetRootNode(objTV As AdvTree, node As Node) As DataClass.Struktur_Selectiontype
        ' Climbs from the given node to its top-level ancestor and maps that ancestor's text to a
        ' selection type through Datenklasse.
        Dim parentNode As Node

        ' Any exception, such as one from a Nothing node, is swallowed. The function then ends
        ' without Return and yields the default value of Struktur_Selectiontype.
        Try
            If node.Parent Is Nothing Then
                Return Datenklasse.Get_Selectiontype(node.Text)
            Else
                parentNode = node.Parent

                Do While parentNode.Parent IsNot Nothing
                    parentNode = parentNode.Parent
                Loop
                Return Datenklasse.Get_Selectiontype(Trim(parentNode.Text))
            End If

        Catch

        End Try
    End Function

#Region "Suche Struktur"

    ''' <summary>
    ''' Resets the search fields and empties the hit list that the Find functions walk.
    ''' </summary>
    Public Function Init_Search()
        FoundNode = 0
        Searchstring = ""
        Treesearch.Nodes.Clear()
    End Function

    ''' <summary>
    ''' Neue suche starten
    ''' </summary>
    ''' <param name="SearchString"></param>
    ''' <remarks></remarks>
    Public Function SearchNode(ByRef tree As AdvTree, SearchString As String) As Node
        Treesearch.Nodes.Clear()
        For Each objRow As DataRow In treedata_for_search.Rows

            ' The match is a case-insensitive substring test on the name or the extended search
            ' text. With an empty SearchString, InStr returns 1, so every row becomes a hit.
            If InStr(UCase(objRow("Bezeichnung")), UCase(SearchString)) > 0 Or InStr(UCase(objRow("ErweiterteSuche")), UCase(SearchString)) > 0 Then
                Dim newNode As New Node
                newNode.Text = objRow("Bezeichnung")
                newNode.Tag = objRow("id")
                Treesearch.Nodes.Add(newNode)
            End If
        Next
        ' A new search always starts at its first hit.
        Return FindFirst(tree)
    End Function

    ''' <summary>
    ''' Erster Knoten
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindFirst(ByRef Tree As AdvTree) As Node
        Try
            If Treesearch.Nodes.Count > 0 Then
                Treesearch.SelectedNode = Treesearch.Nodes(0)
            End If
            ' When no hit is selected, reading Tag throws, and the empty Catch makes the function
            ' return Nothing.
            Return FindNode(Tree.Nodes, Treesearch.SelectedNode.Tag, "")
        Catch

        End Try
    End Function

    ''' <summary>
    ''' Nächsten Knoten finden
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindNextNode(ByRef tree As AdvTree) As Node
        Try
            ' Moves to the next hit. After the last hit, NextNode is Nothing, so with three hits
            ' the step after the third returns to the first.
            Treesearch.SelectedNode = Treesearch.SelectedNode.NextNode
            If Treesearch.SelectedNode Is Nothing Then
                Return FindFirst(tree)
            Else
                Return FindNode(tree.Nodes, Treesearch.SelectedNode.Tag, "")
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Vorigen Knoten finden
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindPrevNode(ByRef tree As AdvTree) As Node
        Try
            ' Moves to the previous hit. Before the first hit, PrevNode is Nothing, and the search
            ' wraps around to the last hit.
            Treesearch.SelectedNode = Treesearch.SelectedNode.PrevNode
            If Treesearch.SelectedNode Is Nothing Then
                Return FindLastNode(tree)
            Else
                Return FindNode(tree.Nodes, Treesearch.SelectedNode.Tag, "")
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Den letzten Knoten finden
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindLastNode(ByRef tree As AdvTree) As Node
        Dim n As Integer
        Try
            n = Treesearch.Nodes.Count
            ' With no hits, n is 0 and index -1 throws, so the Catch returns Nothing.
            Treesearch.SelectedNode = Treesearch.Nodes(n - 1)
            Return FindNode(tree.Nodes, Treesearch.SelectedNode.Tag, "")
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

#End Region

    Public Function Get_DBObjektname(type As Integer) As String
        ' Looks up DBOBject by Objektnr with a linear scan. When no row matches, the function ends
        ' without Return and yields Nothing.
        For Each row As DataRow In Objekt.Rows
            If row.Item("Objektnr") = type Then
                Return row.Item("DBOBject")
            End If
        Next
    End Function

    Private Sub evh_Struktur_Changed(keyvalue As Integer, treehandle As Integer) Handles evh.Struktur_Changed
        Try
        Catch

        End Try
    End Sub

End Class
