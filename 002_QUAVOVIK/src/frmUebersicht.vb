' A tree-and-detail window for a hierarchy of database objects. clsUebersicht builds the tree. A
' plain click on a node loads that object into the AllgMainObjekte1 panel. Ctrl, Shift and
' Shift+Ctrl instead build a multi-selection from node check marks, which AfterCheck paints in
' highlight colours. Get_Checked_Nodes and Get_Sub_Nodes gather node Tags into the shared
' collection ncol, which drag-and-drop reparenting, child deletion and both export commands then
' use. Events on the shared evh handler (object created, saved or deleted, structure changed)
' rebuild the whole tree with Refresh_Tree and then find the affected node again by its parent key
' and its own key.
Imports System.Windows.Forms
Imports _DataClass
Imports _AllgMainObjekte
Imports System.Threading

Public Class frmUebersicht
    ''' <summary>
    ''' Builds and searches the tree for every handler here; its treedata_for_search table is also
    ''' handed to the separate search window.
    ''' </summary>
    Private Uebersicht As New clsUebersicht
    ''' <summary>
    ''' -1 means no node is preselected when the form loads.
    ''' </summary>
    Private KeyValue As Integer = -1
    Private TargetDBObject As String
    ''' <summary>
    ''' Bound to the shared Generic_Event_Handler, so events raised by other windows reach this one
    ''' too; its Datacollection carries dragged ids between the tree's drag handlers.
    ''' </summary>
    Private WithEvents evh As _Generic_Event_Handler.Generic_Event_Handler = Generic_Event_Handler
    ''' <summary>
    ''' Gets the employee number and connection string in either constructor; later used to create
    ''' late-bound record objects by table name through CreateNew and to translate root nodes into
    ''' type texts.
    ''' </summary>
    Private Datenklasse As New DataClass
    Private sec As New QUAVOVIK.Utils.MySecurity
    ''' <summary>
    ''' Set together with TargetDBObject by AllgMainObjekte1_DragOver from the matching relation row
    ''' and read by AllgMainObjekte1_DragDrop, so a drop on the detail panel depends on DragOver
    ''' having run first.
    ''' </summary>
    Private Change_Keys As Boolean = False
    Private WHandler As New clsWindowHandling
    Private WithEvents fneuebeziehung As frmSetNeueBeziehung
    ''' <summary>
    ''' Selection captured in BeforeSelect, used as the other end of a Shift range in the
    ''' multi-select handler.
    ''' </summary>
    Private _prevNode As TreeNode
    Public SelectedBackColor As Color
    Public SelectedForeColor As Color
    ''' <summary>
    ''' The tree node currently dragged over the detail panel; DragOver stores it and the panel's
    ''' DragDrop builds the new relation from it.
    ''' </summary>
    Private newnode As New TreeNode
    ''' <summary>
    ''' Leaves KeyValue at -1, so the form opens without a preselected node.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Datenklasse.Mitarbeiternr = clsmitarbeiter.iMitarbeiternr.Value
        Datenklasse.ConnectionString = sConnectionString
    End Sub
    ''' <summary>
    ''' Used when a node should be preselected, for example when a relation is opened in a new
    ''' window; Load passes the key to Refresh_Tree.
    ''' </summary>
    Public Sub New(Optional ByVal Keyvalue As Integer = -1)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.KeyValue = Keyvalue
        Datenklasse.Mitarbeiternr = clsmitarbeiter.iMitarbeiternr.Value
        Datenklasse.ConnectionString = sConnectionString
    End Sub
    Private Sub frmUebersicht_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '--> 30.07.2008  
        Refresh_Tree(Me.KeyValue)
        ' Drops are switched off after Set_Form_Security, so the enabled state that call leaves on
        ' tsbtnReadonly decides whether the tree accepts drops.
        sec.Set_Form_Security(Me)
        If Me.tsbtnReadonly.Enabled = False Then
            TreeStruktur.AllowDrop = False
        End If
       
        Me.AllgMainObjekte1.ConnectionFilename = ConnectionFileName
        '_30.07.2008
        '--> 05.03.2009
        WHandler.get_windowsize(1)
        If WHandler.Width > 0 Then
            Me.Width = WHandler.Width
        End If
        If WHandler.height > 0 Then
            Me.Height = WHandler.height
        End If
        ' Key 11 reuses the Width field for the splitter distance, matching the save handler,
        ' which stores the distance as width with height 0.
        WHandler.get_windowsize(11)
        If WHandler.Width > 0 Then
            Me.SplitContainer1.SplitterDistance = WHandler.Width
        End If
        '<--05.03.2009
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from scratch. With Keyvalue -1 the search table is first emptied of
    ''' rows and columns and nothing is selected afterwards. Any other key is looked up with
    ''' FindNode, in NodeCollection if one is given, otherwise in the whole tree, and the result
    ''' becomes the selection.
    ''' </summary>
    Public Sub Refresh_Tree(ByVal Keyvalue As Integer, Optional ByVal NodeCollection As TreeNodeCollection = Nothing)
        If Keyvalue = -1 Then
            Uebersicht.treedata_for_search.Rows.Clear()
            Uebersicht.treedata_for_search.Columns.Clear()
        End If
        Me.Cursor = Cursors.WaitCursor
        ' BeginUpdate and EndUpdate wrap the clear, the reload and the selection so the tree
        ' repaints once at the end.
        Me.TreeStruktur.BeginUpdate()
        Try
            Me.TreeStruktur.Nodes.Clear()
        Catch

        End Try
        Uebersicht.Load_Treeview(Me.TreeStruktur)

        If Keyvalue <> -1 Then
            If NodeCollection IsNot Nothing Then
                TreeStruktur.SelectedNode = Uebersicht.FindNode(NodeCollection, Keyvalue, Keyvalue)
            Else
                TreeStruktur.SelectedNode = Uebersicht.FindNode(Me.TreeStruktur.Nodes, Keyvalue, Keyvalue)
            End If
        End If
        Me.TreeStruktur.EndUpdate()
        ' After a reload with -1, or with a key that FindNode did not find, SelectedNode is
        ' Nothing; the exception is swallowed and the tree stays unscrolled.
        Try
            Me.TreeStruktur.SelectedNode.EnsureVisible()
        Catch

        End Try
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TSBtnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The menu entry shares the toolbar button's close logic.
    ''' </summary>
    Private Sub SchliessenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchliessenToolStripMenuItem.Click
        TSBtnQuit_Click(sender, e)
    End Sub

    Private Sub TSBtnSuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnSuche.Click
        ' Search state in Uebersicht is reset before each new search. SearchNode returns the node
        ' to select for the trimmed term; Next, Previous, First and Last ask Uebersicht in the
        ' same way.
        Uebersicht.Init_Search()
        Me.TreeStruktur.SelectedNode = Uebersicht.SearchNode(Me.TreeStruktur, Trim(Me.ToolStriptxtSuche.Text))
    End Sub

    Private Sub TSBtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnNext.Click
        Me.TreeStruktur.SelectedNode = Uebersicht.FindNextNode(Me.TreeStruktur)
    End Sub

    Private Sub ToolStriptxtSuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStriptxtSuche.Click

    End Sub
    '--> 16.12.2008
    Private Sub ToolStriptxtSuche_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStriptxtSuche.KeyDown
        ' Enter in the search box runs the same search as the button.
        If e.KeyCode = Keys.Enter Then
            TSBtnSuche_Click(sender, e)
        End If
    End Sub
    '<--16.12.2008
    Private Sub TSBtnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnPrevious.Click
        Me.TreeStruktur.SelectedNode = Uebersicht.FindPrevNode(Me.TreeStruktur)
      
    End Sub

    Private Sub TSBtnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnFirst.Click
        Me.TreeStruktur.SelectedNode = Uebersicht.FindFirst(Me.TreeStruktur)
    End Sub

    Private Sub TSBtnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnLast.Click
        Me.TreeStruktur.SelectedNode = Uebersicht.FindLastNode(Me.TreeStruktur)
    End Sub

    Private Sub TSBtnFilterAufheben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnFilterAufheben.Click
        ' Clears the term and the search state but keeps the current tree selection.
        Me.ToolStriptxtSuche.Text = ""

        Uebersicht.Init_Search()


    End Sub

    ''' <summary> Handles the AfterSelect event of the MultiSelectFileTreeView control. </summary>
    ''' <param name="sender"> The source of the event. </param>
    ''' <param name="e"> The <see cref="System.EventArgs" /> instance containing the event data. </param>
    Protected Sub MultiSelectFileTreeView_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeStruktur.AfterSelect
        ' Modifiers are compared with equality. Shift+Ctrl therefore sets only key, not ctrl or
        ' shift, and any combination with Alt matches none of the three, so nothing is checked.
        ' Plain click: clear all checks, check the clicked node. Ctrl: toggle it. Shift: clear,
        ' then check a range. Shift+Ctrl: check a range on top of the existing checks.
        Try
            ' Get keyboard modifiers to decide which selection to add.
            Dim key As Boolean = (Control.ModifierKeys = (Keys.Shift Or Keys.Control))
            Dim ctrl As Boolean = (Control.ModifierKeys = Keys.Control)
            Dim shift As Boolean = (Control.ModifierKeys = Keys.Shift)

            ' Check for a normal selection where no modifier key has been pressed.
            If Not ctrl AndAlso Not shift AndAlso Not key Then
                ' Check all nodes and uncheck previously selected nodes (if any).
                ClearChecksRecursive(Me.TreeStruktur.Nodes)

                ' Select the clicked node.
                e.Node.Checked = True

                ' Assign the current node.
                Me.TreeStruktur.SelectedNode = e.Node
            End If

            ' Check wether the CTRL key is pressed.
            If ctrl Then
                ' Toggle selected state for current node.
                e.Node.Checked = Not e.Node.Checked

                ' Assign the current node.
                Me.TreeStruktur.SelectedNode = e.Node
            End If

            ' Check wether SHIFT or SHIFT+CTRL is pressed.
            If shift OrElse key Then
                ' Check wether SHIFT is pressend solely.
                If shift Then
                    ' Clear all previously selected nodes.
                    Me.ClearChecksRecursive(Me.TreeStruktur.Nodes)
                End If

                ' Declare two indices to select a range of nodes.
                Dim fromNode As New TreeNode()
                Dim toNode As New TreeNode()

                ' If the previous selection sits on another level, the range runs from the first
                ' sibling of the new selection to the clicked node. Otherwise it runs between the
                ' two indices in either order. Example: previous index 5, new index 2, same level
                ' gives fromNode index 2 and toNode index 5.
                If _prevNode.Level <> Me.TreeStruktur.SelectedNode.Level Then
                    fromNode = Me.TreeStruktur.SelectedNode.Parent.Nodes(0)
                    toNode = e.Node
                Else
                    fromNode = If(_prevNode.Index < Me.TreeStruktur.SelectedNode.Index, _prevNode, Me.TreeStruktur.SelectedNode)
                    toNode = If(Me.TreeStruktur.SelectedNode.Index > _prevNode.Index, Me.TreeStruktur.SelectedNode, _prevNode)
                End If

                ' Check all nodes of the current selection.
                Dim i As Integer = fromNode.Index
                While i <= toNode.Index
                    ' Range nodes are taken by index from the new selection's parent. At root
                    ' level Parent is Nothing, the access throws, and the Catch ends the range
                    ' silently.
                    Dim node As TreeNode = Me.TreeStruktur.SelectedNode.Parent.Nodes(i)
                    node.Checked = True
                    ' Interlocked.Increment raises i by one; the Math.Max result is discarded, so
                    ' each pass moves one sibling on.
                    Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
                End While
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Second AfterSelect handler on the same tree. It acts only on a plain click, so during a Ctrl
    ''' or Shift selection the detail panel keeps showing the previous object. Otherwise the panel
    ''' gets the connection, the temp path, the employee number, the type text of the node's root
    ''' and, last, the node's Tag as key.
    ''' </summary>
    Private Sub TreeStruktur_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeStruktur.AfterSelect
        ' Get keyboard modifiers to decide which selection to add.
        Dim key As Boolean = (Control.ModifierKeys = (Keys.Shift Or Keys.Control))
        Dim ctrl As Boolean = (Control.ModifierKeys = Keys.Control)
        Dim shift As Boolean = (Control.ModifierKeys = Keys.Shift)

        ' Check for a normal selection where no modifier key has been pressed.
        If Not ctrl AndAlso Not shift AndAlso Not key Then
            ' Select the clicked node.
            e.Node.Checked = True

            ' Assign the current node.
            Me.TreeStruktur.SelectedNode = e.Node
        Else
            Exit Sub
        End If

        ' Layout is suspended while the panel is shown, docked and reconfigured, then resumed
        ' once.
        Me.SuspendLayout()
        Me.AllgMainObjekte1.Generic_Event_Handler = Generic_Event_Handler
        Me.Panel2.Visible = True
        Me.Panel2.Dock = DockStyle.Fill

        AllgMainObjekte1.ConnectionFilename = ConnectionFileName
        Me.AllgMainObjekte1.ConnectionString = sConnectionString
        Me.AllgMainObjekte1.TempFilePath = clsapplication.sTmp_filepath.Value
        Me.AllgMainObjekte1.Mitarbeiternr = clsmitarbeiter.iMitarbeiternr.Value
        Me.AllgMainObjekte1.Type = Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode))
        Me.AllgMainObjekte1.KeyValue = CInt(Me.TreeStruktur.SelectedNode.Tag)

        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Stores the selection before it changes, because AfterSelect only knows the new node; it is
    ''' Nothing on the first selection.
    ''' </summary>
    Protected Sub MultiSelectFileTreeView_BeforeSelect(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles TreeStruktur.BeforeSelect
        Try
            _prevNode = Me.TreeStruktur.SelectedNode
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Checked nodes get the system highlight colours, unchecked ones the window background and the
    ''' form's forecolor. Because clearing checks also raises this event, ClearChecksRecursive
    ''' resets the colours as well.
    ''' </summary>
    Protected Sub MultiSelectFileTreeView_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeStruktur.AfterCheck
        ' Initialize the selection colours.
        SelectedBackColor = SystemColors.Highlight
        SelectedForeColor = SystemColors.HighlightText

        ' Colour all selected nodes.
        Try
            e.Node.BackColor = If(e.Node.Checked, SelectedBackColor, SystemColors.Window)
            e.Node.ForeColor = If(e.Node.Checked, SelectedForeColor, Me.ForeColor)

            If e.Node.Checked Then
                Dim dTyp As Type = e.Node.Tag.GetType
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary> Clears all checks of the <see cref="TreeNode" /> instances recursively. </summary>
    ''' <param name="nodes"> The nodes to check. </param>
    Protected Sub ClearChecksRecursive(ByVal nodes As TreeNodeCollection)
        Try
            ' Depth-first; each node is unchecked before its children. An exception ends the walk
            ' silently.
            For Each node As TreeNode In nodes
                node.Checked = False
                Me.ClearChecksRecursive(node.Nodes)

            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Two payloads are handled. A dragged grid updates a relation of the node under the pointer
    ''' through Update_Beziehung, passing that node's root. A dragged tree node moves records under
    ''' the target node.
    ''' </summary>
    Private Sub TreeStruktur_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeStruktur.DragDrop
        Dim selectedNode As TreeNode
        Dim targetPoint As Point
        If e.Data.GetDataPresent("C1.Win.C1TrueDBGrid.C1TrueDBGrid", True) = True Then

            Dim c1hierarchy As C1.Win.C1TrueDBGrid.C1TrueDBGrid = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
            c1hierarchy = CType(e.Data.GetData("C1.Win.C1TrueDBGrid.C1TrueDBGrid"), C1.Win.C1TrueDBGrid.C1TrueDBGrid)
            e.Effect = DragDropEffects.None
            Dim targetNode = CType(sender, TreeView)
            targetPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            selectedNode = targetNode.GetNodeAt(targetPoint)
            If selectedNode IsNot Nothing Then Me.AllgMainObjekte1.Update_Beziehung(selectedNode.Tag, Uebersicht.TreeView_GetRootNode(Me.TreeStruktur, selectedNode), c1hierarchy)

        End If
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
            Dim objselected As New Collection
            Dim treenode As TreeNode
            Dim targetnodekeyed As TreeNode
            Dim intSelected As Integer
            Dim node As TreeNode
            Dim result As Object
            Dim strDatabasename As String
            ' Ids set by DragLeave, or handed over by another window, take priority. Otherwise
            ' ncol is rebuilt here from the checked nodes, each with its whole subtree.
            If evh.Datacollection.Count > 0 Then
                ncol = evh.Datacollection
            Else
                ncol.Clear()

                Get_Checked_Nodes(TreeStruktur.Nodes)
            End If
            node = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
            targetPoint = CType(Me.TreeStruktur, TreeView).PointToClient(New Point(e.X, e.Y))
            ' Find the node underneath the mouse.
            targetnodekeyed = TreeStruktur.GetNodeAt(targetPoint)


            ' Each id is loaded as a late-bound record of the target root's table, given the
            ' target's Tag as new parent and saved. Example: ncol = {12, 15}, target Tag 7 gives
            ' records 12 and 15 iparentid 7.
            For l As Integer = 1 To ncol.Count

                intSelected = CInt(ncol(l))
                strDatabasename = Uebersicht.Get_DBObjektname(Uebersicht.TreeView_GetRootNode(TreeStruktur, targetnodekeyed))

                result = New Object
                Datenklasse.CreateNew(strDatabasename, result)
                result.get_data(intSelected)
                result.iparentid = New SqlTypes.SqlInt32(CInt(targetnodekeyed.Tag))
                result.save_data()
                result.dispose()
            Next
            ' Structure_Changed reaches every listening window, this one included, whose handler
            ' refreshes the tree. Datacollection is then cleared so the next drop does not reuse
            ' these ids.
            evh.Fire_Struktur_Changed(node.Tag)
            e.Effect = DragDropEffects.None
            evh.Datacollection.Clear()
        End If
    End Sub

    ''' <summary>
    ''' A right click selects the node (raising AfterSelect), so the context menu acts on the
    ''' clicked node.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TreeStruktur.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.TreeStruktur.SelectedNode = e.Node
        End If
    End Sub

    ''' <summary>
    ''' Grid data is always accepted. A tree node is accepted only if the node under the pointer has
    ''' the same root as the dragged node, so it stays in its own table. Any exception during the
    ''' comparison yields None.
    ''' </summary>
    Private Sub TreeStruktur_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeStruktur.DragEnter
        If e.Data.GetDataPresent("C1.Win.C1TrueDBGrid.C1TrueDBGrid", True) = True Then
            e.Effect = DragDropEffects.Move
        Else
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
            Dim targetNode As TreeNode
            Dim targetPoint As Point
            Dim selectednode As TreeNode
            selectednode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
            targetPoint = CType(Me.TreeStruktur, TreeView).PointToClient(New Point(e.X, e.Y))
            targetNode = TreeStruktur.GetNodeAt(targetPoint)
            Try
                'Check wether the target node is in a destinated area.
                If Uebersicht.TreeView_GetRootNode(TreeStruktur, targetNode) = Uebersicht.TreeView_GetRootNode(TreeStruktur, selectednode) Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            Catch wex As System.Exception
                e.Effect = DragDropEffects.None
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Repeated on every move. It adds that a node cannot be dropped onto a node with the same Tag,
    ''' itself included.
    ''' </summary>
    Private Sub TreeStruktur_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeStruktur.DragOver
        If e.Data.GetDataPresent("C1.Win.C1TrueDBGrid.C1TrueDBGrid", True) = True Then
            e.Effect = DragDropEffects.Move
        Else
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
                Dim targetNode As TreeNode
                Dim targetPoint As Point
                Dim selectednode As TreeNode
                selectednode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                targetPoint = CType(Me.TreeStruktur, TreeView).PointToClient(New Point(e.X, e.Y))
                targetNode = TreeStruktur.GetNodeAt(targetPoint)
                Try
                    'Check wether the target node is in a destinated area.
                    If Uebersicht.TreeView_GetRootNode(TreeStruktur, targetNode) = Uebersicht.TreeView_GetRootNode(TreeStruktur, selectednode) And selectednode.Tag <> targetNode.Tag Then
                        e.Effect = DragDropEffects.Move
                    Else
                        e.Effect = DragDropEffects.None

                    End If
                Catch wex As System.Exception
                    e.Effect = DragDropEffects.None
                End Try

            End If
        End If

    End Sub

    Private Sub TreeStruktur_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeStruktur.ItemDrag
        ' Ids left from an earlier drag are dropped. The TreeNode itself is the drag payload, read
        ' back under the "System.Windows.Forms.TreeNode" format.
        evh.Datacollection.Clear()
        Me.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' A double-clicked relation either selects the related node in this tree or opens a new
    ''' overview window preselecting it, with the same MDI parent.
    ''' </summary>
    Private Sub QuavoVik_FunktionDetail1_C1Bezeihungen_DoubleClicked(ByVal keyvalue As Integer, ByVal Typ As String, ByVal NewWindow As Boolean) Handles AllgMainObjekte1.Beziehungen_DoubleClicked
        If NewWindow = False Then
            TreeStruktur.SelectedNode = Uebersicht.FindNode(TreeStruktur.Nodes, keyvalue, keyvalue)
        Else
            Dim newForm As New frmUebersicht(keyvalue)
            newForm.MdiParent = Me.MdiParent
            newForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Reads isequenz from the object shown in the panel, loaded from the table of the selected
    ''' node's root. It then adds a relation to the dragged node, using the target object name and
    ''' key reversal chosen in DragOver.
    ''' </summary>
    Private Sub AllgMainObjekte1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles AllgMainObjekte1.DragDrop
        Dim isequence As Integer
        Dim strDatabaseTitel As String = Uebersicht.Get_DBObjektname(Uebersicht.TreeView_GetRootNode(Me.TreeStruktur, TreeStruktur.SelectedNode))

        Dim result As Object = New Object
        Datenklasse.CreateNew(strDatabaseTitel, result)

        result.get_data(Me.AllgMainObjekte1.KeyValue)
        isequence = result.isequenz.value
        result.dispose()
        AllgMainObjekte1.Add_New_Beziehung(newnode.Tag, Uebersicht.TreeView_GetRootNode(Me.TreeStruktur, newnode), newnode.Text, Me.TargetDBObject, Me.Change_Keys, isequence, False)
    End Sub

    Private Sub AllgMainObjekte1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles AllgMainObjekte1.DragEnter
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' The drop is allowed only if Objekt_Beziehung holds an active row linking the dragged node's
    ''' root (Objekt1) to the shown object's selection type (Objekt2). Example: dragged root 3 and
    ''' shown type 5 need a row with Objekt1 3, Objekt2 5 and Aktiv True. The first matching row
    ''' supplies TargetDBObject and Change_Keys.
    ''' </summary>
    Private Sub AllgMainObjekte1_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles AllgMainObjekte1.DragOver
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = False Then

        Else
            Dim targetNode As TreeNode
            Dim targetPoint As Point
            Dim targetid As Integer
            Dim sourceguid As Integer
            targetPoint = CType(Me.TreeStruktur, TreeView).PointToClient(New Point(e.X, e.Y))
            targetNode = TreeStruktur.GetNodeAt(targetPoint)
            Me.newnode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)


            targetid = CType(Uebersicht.TreeView_GetRootNode(Me.TreeStruktur, Me.newnode), Integer)
            sourceguid = CType(Datenklasse.Get_Selectiontype(Me.AllgMainObjekte1.Type), Integer)
            For Each BezRow As DataRow In Objekt_Beziehung.Rows
                If BezRow("Objekt1") = targetid And BezRow("Objekt2") = sourceguid And BezRow("Aktiv") = True Then
                    Me.TargetDBObject = BezRow("Objektname")
                    Me.Change_Keys = BezRow("Key_Umdrehen")
                    e.Effect = DragDropEffects.Move
                    Exit Sub
                End If
            Next
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' If the creating window is this one (handles compared), the tree is rebuilt and the new key
    ''' is selected under its parent. Otherwise the previous selection is restored. Lookup is in two
    ''' steps: the parent in the whole tree, then the child only among that parent's nodes.
    ''' Failures, such as no selection or a root node without Parent, are swallowed.
    ''' </summary>
    Private Sub evh_MainObject_Created(ByVal Keyvalue As Integer, ByVal Parentid As Integer, ByVal parentform As Object) Handles evh.MainObject_Created
        Try
            If CType(parentform.handle, IntPtr) = Me.Handle Then
                Me.Refresh_Tree(-1)
                Dim node As New TreeNode
                node = Uebersicht.FindNode(TreeStruktur.Nodes, Parentid, "")
                TreeStruktur.SelectedNode = Uebersicht.FindNode(node.Nodes, Keyvalue, "")
            Else
                Dim node As New TreeNode
                Dim OuterIteration As Integer
                Dim InnerIteration As Integer
                OuterIteration = CInt(TreeStruktur.SelectedNode.Tag)
                InnerIteration = CInt(TreeStruktur.SelectedNode.Parent.Tag)
                Me.Refresh_Tree(-1)
                node = Uebersicht.FindNode(TreeStruktur.Nodes, InnerIteration, "")
                TreeStruktur.SelectedNode = Uebersicht.FindNode(node.Nodes, OuterIteration, "")
            End If
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' If the saved object is the selected one, the tree is rebuilt, the object reselected and the
    ''' panel's relations reloaded. Otherwise only the previous selection is restored after the
    ''' rebuild.
    ''' </summary>
    Private Sub evh_MainObject_Saved(ByVal Keyvalue As Integer, ByVal Parentid As Integer) Handles evh.MainObject_Saved
        'Muss immer dann funktioniere, wenn ein Objekt gleichzeitig im Hauptfenster und in einem 
        'MDI-Fenter geöffnet ist. 
        Try
            If TreeStruktur.SelectedNode.Tag = Keyvalue Then
                Me.Refresh_Tree(-1)
                Dim node As New TreeNode
                node = Uebersicht.FindNode(TreeStruktur.Nodes, Parentid, "")
                TreeStruktur.SelectedNode = Uebersicht.FindNode(node.Nodes, Keyvalue, "")
                Me.AllgMainObjekte1.Refresh_Beziehungen(0)
            Else
                Dim OuterIteration As Integer
                Dim InnerIteration As Integer
                OuterIteration = CInt(TreeStruktur.SelectedNode.Tag)
                InnerIteration = CInt(TreeStruktur.SelectedNode.Parent.Tag)
                Me.Refresh_Tree(-1)
                Dim node As New TreeNode
                node = Uebersicht.FindNode(TreeStruktur.Nodes, InnerIteration, "")
                TreeStruktur.SelectedNode = Uebersicht.FindNode(node.Nodes, OuterIteration, "")
            End If
        Catch

        End Try

    End Sub

    Private Sub evh_Struktur_Changed(ByVal keyvalue As Integer, ByVal treehandle As Integer) Handles evh.Struktur_Changed
        Try
            ' Both branches reload with a selected key: the current one when keyvalue is -1 or
            ' differs, else keyvalue, which equals it. If nothing is selected, the Catch reloads
            ' with keyvalue, and -1 then leaves nothing selected.
            If keyvalue = -1 Or keyvalue <> TreeStruktur.SelectedNode.Tag Then
                Me.Refresh_Tree(CInt(Me.TreeStruktur.SelectedNode.Tag))
            Else
                Me.Refresh_Tree(keyvalue)
            End If
        Catch wex As System.Exception
            Me.Refresh_Tree(keyvalue)
        End Try
    End Sub

    Private Sub evh_MainObject_Deleted(ByVal keyvalue As Integer, ByVal parentid As Integer) Handles evh.MainObject_Deleted
        Dim OuterIteration As Integer
        Dim InnerIteration As Integer
        ' Keys are read before Delete_Childs, which moves the selection. The null-conditional plus
        ' CInt gives 0 when there is no selection or parent.
        OuterIteration = CInt(TreeStruktur.SelectedNode?.Tag)
        InnerIteration = CInt(TreeStruktur.SelectedNode?.Parent?.Tag)
        ' Children are removed from the database while the tree still shows them, because
        ' Delete_Childs finds them through the current tree nodes.
        Me.Delete_Childs(keyvalue)
        Try
            ' Deleted object was selected: reload with its parent selected and expand it.
            ' Otherwise restore the old selection by parent and key.
            If OuterIteration = keyvalue Then
                Me.Refresh_Tree(parentid)
                Try
                    Me.TreeStruktur.SelectedNode.Expand()
                Catch

                End Try
            Else

                Me.Refresh_Tree(-1)
                Dim node As New TreeNode
                node = Uebersicht.FindNode(TreeStruktur.Nodes, InnerIteration, "")
                TreeStruktur.SelectedNode = Uebersicht.FindNode(node.Nodes, OuterIteration, "")

            End If

        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Deletes every descendant of keyvalue from the database, but not the node itself. It uses the
    ''' table of the root of the node of keyvalue.
    ''' </summary>
    Private Sub Delete_Childs(ByVal keyvalue As Integer)

        ' Collects every descendant's Tag in pre-order, parent before children. Each one is
        ' selected in the tree, which raises AfterSelect and updates the panel, then loaded and
        ' deleted. DoEvents keeps the window painting during long runs. The first error shows a
        ' message box and stops the remaining deletions.
        Try
            Dim SelectedNode As New TreeNode
            SelectedNode = Uebersicht.FindNode(Me.TreeStruktur.Nodes, keyvalue, "")
            If SelectedNode IsNot Nothing Then
                Dim strDatabaseTitel As String = Uebersicht.Get_DBObjektname(Uebersicht.TreeView_GetRootNode(Me.TreeStruktur, SelectedNode))
                ncol.Clear()
                Me.Get_Sub_Nodes(SelectedNode.Nodes)
                For r As Integer = 1 To ncol.Count
                    Me.TreeStruktur.SelectedNode = Uebersicht.FindNode(Me.TreeStruktur.Nodes, ncol(r), "")
                    Dim result As Object = New Object
                    Datenklasse.CreateNew(strDatabaseTitel, result)
                    result.get_data(Me.TreeStruktur.SelectedNode.Tag)
                    result.delete_data()
                    result.dispose()
                    Application.DoEvents()
                Next
            End If
        Catch wex As System.Exception
            MsgBox(wex.Message)

        End Try

        'Wenn sehr viele elemente..-->dann braucht Refresh_tree auch sehr lang 
    End Sub

    Private Sub KnotenÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KnotenÖffnenToolStripMenuItem.Click
        Try
            ' Expands the whole subtree of the selected node; without a selection the exception is
            ' swallowed.
            Me.TreeStruktur.SelectedNode.ExpandAll()
            Me.TreeStruktur.SelectedNode.EnsureVisible()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub KnotenSchliessenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KnotenSchliessenToolStripMenuItem.Click
        Try
            Me.TreeStruktur.SelectedNode.Collapse()
            Me.TreeStruktur.SelectedNode.EnsureVisible()
        Catch ex As Exception

        End Try
    End Sub

    '--> 06.03.2009
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' The search window gets the search table, a reference to this tree and the current term.
        Dim SearchForm As New frmSuche
        SearchForm.SuchData = Uebersicht.treedata_for_search
        SearchForm.SuchTree = Me.TreeStruktur
        SearchForm.MdiParent = Me.MdiParent
        SearchForm.txtSuchbegriff.Text = Trim(Me.ToolStriptxtSuche.Text)
        SearchForm.Show()

    End Sub
    '<--06.03.2009
    Public Function Get_Checked_Nodes(ByVal Nodes As TreeNodeCollection)
        For Each nTreenode As TreeNode In Nodes
            If nTreenode.Checked = True Then
                ncol.Add(nTreenode.Tag)
                If nTreenode.Nodes.Count > 0 Then
                    Me.Get_Sub_Nodes(nTreenode.Nodes)
                End If
            End If
            Me.Get_Checked_Nodes(nTreenode.Nodes)
        Next
    End Function
    ''' <summary>
    ''' Adds the Tag of every node below the given collection in pre-order, not the owning node
    ''' itself.
    ''' </summary>
    Public Function Get_Sub_Nodes(ByVal Nodes As TreeNodeCollection)
        For Each nTreenode As TreeNode In Nodes
            ncol.Add(nTreenode.Tag)
            If nTreenode.Nodes.Count > 0 Then

                Me.Get_Sub_Nodes(nTreenode.Nodes)
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns ncol.Count after the walk, including whatever ncol already held. Only checked nodes
    ''' count, not their subtrees. ctxMenuTree_Opening clears ncol first and only tests for more
    ''' than one.
    ''' </summary>
    Public Function Get_Checked_Nodes_Count(ByVal Nodes As TreeNodeCollection) As Integer
        For Each nTreenode As TreeNode In Nodes
            If nTreenode.Checked = True Then
                ncol.Add(nTreenode.Tag)
            End If
            ' Results of nested calls are ignored; every checked Tag has already been added to
            ' ncol.
            Me.Get_Checked_Nodes_Count(nTreenode.Nodes)


        Next
        Return ncol.Count
    End Function


    Private Sub NeuesElementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeuesElementToolStripMenuItem.Click
        ' The new entry is created under the selected node's key.
        AllgMainObjekte1.Add_Entry(CInt(TreeStruktur.SelectedNode.Tag))
    End Sub

    Private Sub ElementLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElementLöschenToolStripMenuItem.Click
        ' Passes the node's key and its parent's key; a root-level node has no Parent, so this
        ' throws.
        AllgMainObjekte1.Delete_Entry(CInt(TreeStruktur.SelectedNode.Tag), CInt(TreeStruktur.SelectedNode.Parent.Tag))
    End Sub

    Private Sub ctxMenuTree_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxMenuTree.Opening
        ' Hierüber wird festgelegt, welche Element im Kontextmenü aktiviert werden  . 
        If TreeStruktur.SelectedNode Is Nothing Then e.Cancel = True : Exit Sub
        ' Negative Tags allow new entries but not deletion.
        If TreeStruktur.SelectedNode.Tag < 0 Then
            NeuesElementToolStripMenuItem.Enabled = True
            ElementLöschenToolStripMenuItem.Enabled = False

        Else
            NeuesElementToolStripMenuItem.Enabled = True
            ElementLöschenToolStripMenuItem.Enabled = True
        End If
        ' ncol must be empty here, because Get_Checked_Nodes_Count returns the total size of ncol;
        ' deletion is disabled when more than one node is checked.
        ncol.Clear()

        If Get_Checked_Nodes_Count(TreeStruktur.Nodes) > 1 Then
            ElementLöschenToolStripMenuItem.Enabled = False
        End If
        Dim DBObjectname As String = Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode))
        ' The sync entry appears only for the three listed types, and the new-relation entry only
        ' for the two types handled by NeueBeziehungErstellen.
        Select Case DBObjectname
            Case "Berechtigung", "Plattform", "Server"
                SyncVerwaltungDurchMitDateneigentuemerToolStripMenuItem.Visible = True
            Case Else
                SyncVerwaltungDurchMitDateneigentuemerToolStripMenuItem.Visible = False
        End Select
        Select Case DBObjectname
            Case "Personal", "Funktionstelle"
                NeueBeziehungErstellenToolStripMenuItem.Visible = True
            Case Else
                NeueBeziehungErstellenToolStripMenuItem.Visible = False
        End Select
    End Sub

    Private Sub TreeStruktur_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeStruktur.DragLeave
        ncol.Clear()
        ' Subtrees count too, so a single checked node that has a child already yields two ids and
        ' is handed on.
        Me.Get_Checked_Nodes(TreeStruktur.Nodes)
        ' Only more than one id is handed on through evh.Datacollection. A single node is
        ' collected again by the drop handler.
        If ncol.Count > 1 Then
            evh.Datacollection = ncol
        End If
    End Sub

    ''' <summary>
    ''' Collects checked ids with their subtrees and fetches one table per id. The type comes from
    ''' the selected node's root for every id. The first table is copied into the dataset, later
    ''' rows are imported into it, and the result opens in the "ExcelExport" report window.
    ''' </summary>
    Private Sub ExportExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportExcelToolStripMenuItem.Click
        Dim FortschrittForm As New frmFortschritt
        FortschrittForm.Show()
        Dim ds As New DataSet
        ds.Tables.Clear()
        ncol.Clear()
        Get_Checked_Nodes(TreeStruktur.Nodes)
        FortschrittForm.ProgressBar1.Value = 0
        FortschrittForm.ProgressBar1.Maximum = ncol.Count
        For i1 As Integer = 1 To ncol.Count
            Dim dt1 As New DataTable

            FortschrittForm.ProgressBar1.Value = FortschrittForm.ProgressBar1.Value + 1
            Application.DoEvents()
            'TypeID, TargetID
            dt1 = Datenklasse.Get_Data_for_ExcelExport(Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode)), ncol(i1))

            If i1 = 1 Then
                ds.Tables.Add(dt1.Copy)
            Else
                For Each drow1 As DataRow In dt1.Rows
                    ds.Tables(0).ImportRow(drow1)
                Next
            End If
        Next
        FortschrittForm.Close()
        FortschrittForm.Dispose()
        Dim formAuswertung As New _FRReporting.frmAuswertung("ExcelExport", ds)
        formAuswertung.MdiParent = Me.MdiParent
        formAuswertung.Show()

    End Sub

    Private Sub ExportVorbereitenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportVorbereitenToolStripMenuItem.Click
        ' The export container window is opened only once, guarded by the shared
        ' ExcelExport_Form_exists flag.
        If ExcelExport_Form_exists = False Then
            Dim FormCont As New frmExportContainer
            FormCont.MdiParent = Me.MdiParent
            FormCont.Show()
            ExcelExport_Form_exists = True

        End If

        Dim FortschrittForm As New frmFortschritt
        FortschrittForm.Show()

        ncol.Clear()


        Get_Checked_Nodes(TreeStruktur.Nodes)
        FortschrittForm.ProgressBar1.Value = 0
        FortschrittForm.ProgressBar1.Maximum = ncol.Count
        ' For each checked id the node is found in the whole tree, and its text and Tag are raised
        ' with the selected root's type text, for listeners such as the container.
        For i1 As Integer = 1 To ncol.Count
            Dim Database_and_row As String() = New String(3) {}
            Dim TmpNode As New TreeNode
            FortschrittForm.ProgressBar1.Value = FortschrittForm.ProgressBar1.Value + 1
            Application.DoEvents()
            TmpNode = Uebersicht.FindNode(TreeStruktur.Nodes, ncol(i1), "")
            evh.Fire_Export_Vorbereiten_Clicked(Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode)), TmpNode.Text, TmpNode.Tag)

        Next
        FortschrittForm.Close()
        FortschrittForm.Dispose()
    End Sub

    Private Sub FensterGrösseSpeichernToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FensterGrösseSpeichernToolStripMenuItem.Click
        ' Key 1 holds width and height; key 11 holds the splitter distance as width, which Load
        ' reads back.
        WHandler.set_Windowsize(1, Me.Width, Me.Height)
        WHandler.set_Windowsize(11, SplitContainer1.SplitterDistance, 0)
    End Sub

    Private Sub InEinemNeuenFensterÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InEinemNeuenFensterÖffnenToolStripMenuItem.Click
        ' Opens a further overview window preselecting the current node.
        Dim NewFrmUebersicht As New frmUebersicht(CInt(TreeStruktur.SelectedNode.Tag))
        NewFrmUebersicht.MdiParent = Me.MdiParent
        NewFrmUebersicht.Show()
    End Sub

    Private Sub SyncVerwaltungDurchMitDateneigentuemerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SyncVerwaltungDurchMitDateneigentuemerToolStripMenuItem.Click

        ' Only a Yes answer syncs the relations down the selected node's subtree.
        Select Case MsgBox("Wollen Sie die Beziehungen 'Verwaltung durch', 'Verwaltung mit','Dateneigentümer' in alle untergeordneten Elemente synchronisieren?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            Case MsgBoxResult.Yes
                Me.AllgMainObjekte1.Sync_Beziehungen(CInt(Me.TreeStruktur.SelectedNode.Tag), Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(Me.TreeStruktur, TreeStruktur.SelectedNode)), Me.TreeStruktur)

        End Select

    End Sub

    Private Sub NeueBeziehungErstellenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeueBeziehungErstellenToolStripMenuItem.Click
        Dim DBObjectName As String = Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode))
        ' Type 0 is passed for Personal and 1 for Funktionstelle. Assigning the WithEvents field
        ' unhooks the previous window, so only the most recently opened one reaches the handler
        ' below.
        Select Case DBObjectName
            Case "Personal"
                fneuebeziehung = New frmSetNeueBeziehung()
                fneuebeziehung.SourceBezeichnung = TreeStruktur.SelectedNode.Text
                fneuebeziehung.Sourceid = CInt(TreeStruktur.SelectedNode.Tag)
                fneuebeziehung.Type = 0
                fneuebeziehung.MdiParent = Me.MdiParent
                fneuebeziehung.Show()
            Case "Funktionstelle"
                fneuebeziehung = New frmSetNeueBeziehung()
                fneuebeziehung.SourceBezeichnung = TreeStruktur.SelectedNode.Text
                fneuebeziehung.Sourceid = CInt(TreeStruktur.SelectedNode.Tag)
                fneuebeziehung.Type = 1
                fneuebeziehung.MdiParent = Me.MdiParent
                fneuebeziehung.Show()

        End Select
    End Sub
    Private Sub fneuebeziehung_C1Beziehungen_DoubleClicked(ByVal keyvalue As Integer, ByVal Typ As String, ByVal NewWindows As Boolean) Handles fneuebeziehung.C1Beziehungen_DoubleClicked
        ' Same behaviour as a relation double-click in the detail panel.
        If NewWindows = False Then
            TreeStruktur.SelectedNode = Uebersicht.FindNode(TreeStruktur.Nodes, keyvalue, keyvalue)
        Else
            Dim newForm As New frmUebersicht(keyvalue)
            newForm.MdiParent = Me.MdiParent
            newForm.Show()
        End If
    End Sub
End Class
