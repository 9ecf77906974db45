' Shows records as a tree (TreeStruktur) grouped under one root node per object type, and loads
' the selected record into the embedded AllgMainObjekte1 editor. Selecting a node first offers to
' save unsaved editor changes, then passes the connection data, the type derived from the node's
' root and the node's key to the editor. Tree changes such as create, save, delete, move and drop
' are broadcast through the shared generic event handler, so every open window of this form
' updates its own tree. Dragging nodes within the tree re-parents records in the database;
' dragging a node onto the editor creates a relationship when the Objekt_Beziehung table allows
' that type pair. The flags OnTreeRefresh and onload keep selection changes made by code from
' re-entering the click logic.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree
Imports System.Data.SqlClient
Imports QUAVOVIK.Utils
Imports _Generic_Event_Handler.Generic_Event_Handler
Imports System.Windows.Forms
Imports _FRReporting
Imports _DataClass


Public Class frmUebersichtRE

    ''' <summary>
    ''' Builds and searches the tree; its TreeView_GetRootNode returns the integer id of a node's
    ''' root, which the form uses as the object type id.
    ''' </summary>
    Private Uebersicht As New clsUebersichtre
    ''' <summary>
    ''' Key to select after the tree is built; -1 selects the first root node instead.
    ''' </summary>
    Private KeyValue As Integer = -1
    ''' <summary>
    ''' Set in AllgMainObjekte1_DragOver from the matching Objekt_Beziehung row and read by
    ''' AllgMainObjekte1_DragDrop, so it always reflects the last accepted drag-over.
    ''' </summary>
    Private TargetDBObject As String
    '----------------- Jeder Childformular muss diese Eventhandler
    Private WithEvents evh As _Generic_Event_Handler.Generic_Event_Handler = Generic_Event_Handler
    '------------------------
    Private Datenklasse As New _DataClass.DataClass
    Private sec As New QUAVOVIK.Utils.MySecurity
    ''' <summary>
    ''' Key_Umdrehen value of the matching Objekt_Beziehung row, stored in DragOver and passed to
    ''' Add_New_Beziehung on drop.
    ''' </summary>
    Private Change_Keys As Boolean = False
    ''' <summary>
    ''' Stores window settings under numeric ids: id 1 holds form width and height, id 11 holds the
    ''' splitter distance in its Width field.
    ''' </summary>
    Private WHandler As New clsWindowHandling
    Private WithEvents fneuebeziehung As _AllgMainObjekte.frmSetNeueBeziehung
    Private allNodes As List(Of TreeNode) = New List(Of TreeNode)()
    'Den freeze der Treeansicht beim Refresh verhindern
    Private OnTreeRefresh As Boolean = False
    Private mymsg As New MyMessage
    Private Active_Node As TreeNode
    ''' <summary>
    ''' Key of the record whose relationships are being moved or copied; clicking that same node
    ''' during move/copy does nothing.
    ''' </summary>
    Private movecopy_sourcekey As Integer
    ''' <summary>
    ''' Grid holding the relationships to move or copy; it is handed to Update_Beziehung and also
    ''' kept in Globals so windows opened later pick it up in Load.
    ''' </summary>
    Private movecopy_grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    ''' <summary>
    ''' BeforeNodeSelect cancels selection only while this is True and a move/copy is pending; every
    ''' mouse move over the tree resets it to False.
    ''' </summary>
    Private instopmode As Boolean = False
    Private ico As Icon
    ''' <summary>
    ''' Cursor built from a resource bitmap; its Tag holds the move/copy mode (1 or 2) it was built
    ''' for, so it is rebuilt only when the mode changes.
    ''' </summary>
    Private customCursor As Cursor
    ''' <summary>
    ''' While True, TreeStruktur_Click skips the move/copy prompts, so selections made by loading or
    ''' by the navigation buttons do not ask to move or copy relationships.
    ''' </summary>
    Private onload As Boolean = False
    ''' <summary>
    ''' Client position of the last right mouse button press on the tree, set in
    ''' TreeStruktur_MouseDown.
    ''' </summary>
    Private xpoint As Integer
    Private ypoint As Integer
    ''' <summary>
    ''' Node the mouse last entered; the context menu acts on it when it opens.
    ''' </summary>
    Private contextnode As Node
    ''' <summary>
    ''' Tree node being dragged onto the editor, captured in AllgMainObjekte1_DragOver and used in
    ''' AllgMainObjekte1_DragDrop.
    ''' </summary>
    Private newnode As New Node

    ''' <summary>
    ''' Closing with unsaved changes asks to save. On Yes with missing mandatory fields the close is
    ''' cancelled; on No isDirty is cleared and the changes are dropped.
    ''' </summary>
    Private Sub frmUebersichtRE_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '-- Daten sichern 
        If AllgMainObjekte1.isDirty Then
            If MsgBox("Daten wurden verändert. Wollen Sie diese speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                If Not AllgMainObjekte1.Check_Zwingende_Felder Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' OnTreeRefresh brackets the save so tree events raised by it do not run
                ' TreeStruktur_Click.
                OnTreeRefresh = True
                AllgMainObjekte1.Save_Data()
                OnTreeRefresh = False
            Else
                AllgMainObjekte1.isDirty = False
            End If
        End If
    End Sub
    Private Sub frmUebersichtRE_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' onload stays True for the whole load so the first selection never triggers the move/copy
        ' prompts.
        onload = True
        ' Globals.MoveCopy_Grid may not be set yet; any error is ignored and movecopy_grid stays
        ' Nothing.
        Try
            movecopy_grid = Globals.MoveCopy_Grid
        Catch ex As Exception
        End Try
        ' The tree is built before form security is applied and built again afterwards under a
        ' wait cursor.
        Refresh_Tree(KeyValue)
        sec.Set_Form_Security(Me)
        ' If security disabled the read-only button, nodes can no longer be dropped on this tree.
        If Not tsbtnReadonly.Enabled Then TreeStruktur.AllowDrop = False
        Me.Cursor = Cursors.WaitCursor
        Refresh_Tree(KeyValue)
        Me.Cursor = Cursors.Default
        '------ Fenstergrösse und Splitter aus den Einstellungen übernehmen
        WHandler.get_windowsize(1)
        If WHandler.Width > 0 Then Me.Width = WHandler.Width
        If WHandler.height > 0 Then Me.Height = WHandler.height
        ' Setting id 11 keeps the splitter distance in the Width field.
        WHandler.get_windowsize(11)
        If WHandler.Width > 0 Then SplitContainer1.SplitterDistance = WHandler.Width
        onload = False
        TreeStruktur.FullRowSelect = True
    End Sub
    ''' <summary>
    ''' Opens the form with no target key, so Refresh_Tree selects the first root node. The data
    ''' class takes the employee number and connection string from application globals.
    ''' </summary>
    Public Sub New()
        '-------Constructor für Mdidichildform
        '----->  Das Formular übernimmt die werte aus der Hauptform
        InitializeComponent()
        Datenklasse.Mitarbeiternr = clsmitarbeiter.iMitarbeiternr.Value
        Datenklasse.ConnectionString = sConnectionString
    End Sub

    ''' <summary>
    ''' Opens the form with the record Keyvalue selected after the tree is built; used by the
    ''' open-in-new-window menu and by double-clicks on relationships.
    ''' </summary>
    Public Sub New(Optional ByVal Keyvalue As Integer = -1)
        '-------Constructor für Mdidichildform
        '----->  Das FOrmular übernimmt die werte aus der Hauptform
        InitializeComponent()
        Me.KeyValue = Keyvalue
        Datenklasse.Mitarbeiternr = clsmitarbeiter.iMitarbeiternr.Value
        Datenklasse.ConnectionString = sConnectionString
    End Sub


    Private Sub TSBtnQuit_Click(sender As Object, e As EventArgs) Handles TSBtnQuit.Click
        Me.Close()
    End Sub
    Private Sub SchliessenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SchliessenToolStripMenuItem.Click
        TSBtnQuit_Click(sender, e)
    End Sub
    ''' <summary>
    ''' After the dirty check, Init_Search resets the search state and SearchNode selects the first
    ''' match for the trimmed text; TSBtnNext and TSBtnPrevious continue from that state.
    ''' </summary>
    Public Sub TSBtnSuche_Click(sender As Object, e As EventArgs) Handles TSBtnSuche.Click
        '-- Daten sichern 
        If AllgMainObjekte1.isDirty Then
            If MsgBox("Daten wurden verändert. Wollen Sie diese speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                OnTreeRefresh = True
                AllgMainObjekte1.Save_Data()
                OnTreeRefresh = False
            Else
                AllgMainObjekte1.isDirty = False
            End If
        End If
        Uebersicht.Init_Search()
        onload = True
        ' onload keeps this programmatic selection from raising the move/copy prompts.
        TreeStruktur.SelectedNode = Uebersicht.SearchNode(TreeStruktur, Trim(ToolStriptxtSuche.Text))
        onload = False
    End Sub
    ''' <summary>
    ''' Offers to save, then moves the selection to the next search hit found by
    ''' Uebersicht.FindNextNode.
    ''' </summary>
    Private Sub TSBtnNext_Click(sender As Object, e As EventArgs) Handles TSBtnNext.Click
        '-- Daten sichern 
        If AllgMainObjekte1.isDirty Then
            If MsgBox("Daten wurden verändert. Wollen Sie diese speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                OnTreeRefresh = True
                AllgMainObjekte1.Save_Data()
                OnTreeRefresh = False
            Else
                AllgMainObjekte1.isDirty = False
            End If
        End If
        onload = True
        TreeStruktur.SelectedNode = Uebersicht.FindNextNode(TreeStruktur)
        onload = False
    End Sub
    ''' <summary>
    ''' The save prompt runs on every key pressed in the search box; only Enter starts the search.
    ''' </summary>
    Private Sub ToolStriptxtSuche_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStriptxtSuche.KeyDown
        '-- Daten sichern 
        If AllgMainObjekte1.isDirty Then
            If MsgBox("Daten wurden verändert. Wollen Sie diese speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                OnTreeRefresh = True
                AllgMainObjekte1.Save_Data()
                OnTreeRefresh = False
            Else
                AllgMainObjekte1.isDirty = False
            End If
        End If
        If e.KeyCode = Keys.Enter Then
            onload = True
            TSBtnSuche_Click(sender, e)
            onload = False
        End If
    End Sub
    ''' <summary>
    ''' Offers to save, then moves the selection to the previous search hit.
    ''' </summary>
    Private Sub TSBtnPrevious_Click(sender As Object, e As EventArgs) Handles TSBtnPrevious.Click
        '-- Daten sichern 
        If AllgMainObjekte1.isDirty Then
            If MsgBox("Daten wurden verändert. Wollen Sie diese speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                OnTreeRefresh = True
                AllgMainObjekte1.Save_Data()
                OnTreeRefresh = False
            Else
                AllgMainObjekte1.isDirty = False
            End If
        End If
        onload = True
        TreeStruktur.SelectedNode = Uebersicht.FindPrevNode(TreeStruktur)
        onload = False
    End Sub
    ''' <summary>
    ''' Offers to save through Save_Data(True), without setting OnTreeRefresh, then selects the node
    ''' returned by FindFirst.
    ''' </summary>
    Private Sub TSBtnFirst_Click(sender As Object, e As EventArgs) Handles TSBtnFirst.Click
        '-- Daten sichern 
        If AllgMainObjekte1.isDirty Then
            If MsgBox("Daten wurden verändert. Wollen Sie diese speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                AllgMainObjekte1.Save_Data(True)
            Else
                AllgMainObjekte1.isDirty = False
            End If
        End If
        onload = True
        TreeStruktur.SelectedNode = Uebersicht.FindFirst(TreeStruktur)
        onload = False
    End Sub
    ''' <summary>
    ''' Offers to save, then selects the node returned by FindLastNode.
    ''' </summary>
    Private Sub TSBtnLast_Click(sender As Object, e As EventArgs) Handles TSBtnLast.Click
        '-- Daten sichern 
        If AllgMainObjekte1.isDirty Then
            If MsgBox("Daten wurden verändert. Wollen Sie diese speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                OnTreeRefresh = True
                AllgMainObjekte1.Save_Data()
                OnTreeRefresh = False
            Else
                AllgMainObjekte1.isDirty = False
            End If
        End If
        onload = True
        TreeStruktur.SelectedNode = Uebersicht.FindLastNode(TreeStruktur)
        onload = False
    End Sub
    ''' <summary>
    ''' Clears the search text and resets the search state; the current selection stays as it is.
    ''' </summary>
    Private Sub TSBtnFilterAufheben_Click(sender As Object, e As EventArgs) Handles TSBtnFilterAufheben.Click
        '-- Daten sichern 
        If AllgMainObjekte1.isDirty Then
            If MsgBox("Daten wurden verändert. Wollen Sie diese speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                OnTreeRefresh = True
                AllgMainObjekte1.Save_Data()
                OnTreeRefresh = False
            Else
                AllgMainObjekte1.isDirty = False
            End If
        End If
        ToolStriptxtSuche.Text = ""
        Uebersicht.Init_Search()

    End Sub
    '-------------------------------- Verzeichniss Struktur aufbauen
    Public Sub Refresh_Tree(Keyvalue As Integer, Optional ByVal NodeCollection As TreeNodeCollection = Nothing)
        '---------- Wird beim Start und nach Datenänderungen aufgerufen Baut den Tree neu auf
        TreeStruktur.Nodes.Clear()
        Uebersicht.Load_Treeview(TreeStruktur)
        '---- Falls der evetuelle keyvalue angegeben ist ( meistens nach New anmelden nach dem Refresh auf die datensätze des clients zeigen)  
        If Keyvalue <> -1 Then
            ' FindNode is given the key as both of its key arguments; if no node matches, the
            ' selection becomes what FindNode returns.
            TreeStruktur.SelectedNode = Uebersicht.FindNode(TreeStruktur.Nodes, Keyvalue, Keyvalue)
        Else
            TreeStruktur.SelectedNode = TreeStruktur.Nodes(0)
        End If

    End Sub
    ''' <summary>
    ''' Each dropped node's record is loaded through the data object named for the new parent's root
    ''' type, gets the new parent's tag as iparentid and is saved. The tree is then sorted and other
    ''' windows are told about the new icon, the move and the drop.
    ''' </summary>
    Private Sub TreeStruktur_AfterNodeDrop(sender As Object, e As TreeDragDropEventArgs) Handles TreeStruktur.AfterNodeDrop
        Dim newparent = New Node
        newparent = e.NewParentNode
        '------- UPdate db
        For Each no As Node In e.Nodes
            '-- Make database copy
            Dim objektname As String
            objektname = Uebersicht.Get_DBObjektname(Uebersicht.TreeView_GetRootNode(TreeStruktur, newparent))
            ' obj is replaced by CreateNew with an instance of the named data class; the later
            ' get_data, iparentid and save_data calls are resolved at run time.
            Dim obj As New Object
            Datenklasse.CreateNew(objektname, obj)
            obj.get_data(no.Tag)
            obj.iparentid = New System.Data.SqlTypes.SqlInt32(newparent.Tag)
            obj.save_data()
            obj.dispose()
            '-- Sort treecontroll
            no.Parent.Nodes.Sort()
            ' The old parent may have lost its last child, so its icon is recomputed and changes
            ' from the odd (has children) to the even index.
            evh.Fire_Icon_Changed(e.OldParentNode.Tag, get_Icon(e.OldParentNode, False))
            evh.Fire_Node_Moved(no, e.NewParentNode, Me.TreeStruktur.Handle)
            ' evh_Node_Droped reads these shared Temp* values in every open window, so they
            ' must be set before Fire_Node_Droped.
            TempTreeControl = e.OldParentNode.TreeControl
            TempTreeOldParentNode = e.OldParentNode
            TempTreeNewParentNode = e.NewParentNode
            TempTreeCurrentNode = e.Node
            TempTreeTargetControl = TreeStruktur
            evh.Fire_Node_Droped()
        Next
    End Sub
    Private Sub TreeStruktur_AfterNodeSelect(sender As Object, e As AdvTreeNodeEventArgs) Handles TreeStruktur.AfterNodeSelect
        Try
            TreeStruktur_Click(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs before the tree accepts a drop. It allows the drop only when the new parent lies under
    ''' the same root as the dragged node and is not the node itself.
    ''' </summary>
    Private Sub TreeStruktur_BeforeNodeDrop(sender As Object, e As TreeDragDropEventArgs) Handles TreeStruktur.BeforeNodeDrop
        Dim newparent As Node
        Dim currentnode As Node

        Try
            ' When the node comes from another window's tree, this tree's own node with the same
            ' key is removed first so the drop does not leave two copies; errors such as a missing
            ' node are ignored.
            If e.OldParentNode.TreeControl.Handle <> TreeStruktur.Handle Then
                Dim cpdnode As New Node
                cpdnode = Uebersicht.FindNode(TreeStruktur.Nodes, e.Node.Tag, e.Node.Tag)
                cpdnode.Remove()
            End If
        Catch ex As Exception
        End Try
        '---------------------
        currentnode = e.Node
        newparent = e.NewParentNode
        '----------------------------------------
        ' ---------------- Konsistenzprüfung
        '-----------------------------------------
        'Vermeiden von doppelten und falschen Beziehungen
        '-----------------------------------------
        Try
            ' Example: dragging a node from the root with id 3 onto a node under the root with id
            ' 5 compares 3 with 5 and cancels. A missing new parent throws and also cancels.
            If Uebersicht.TreeView_GetRootNode(TreeStruktur, newparent) = Uebersicht.TreeView_GetRootNode(TreeStruktur, currentnode) And currentnode.Tag <> newparent.Tag Then
                e.Cancel = False
                TreeStruktur.DragDropEnabled = True
            Else
                e.Cancel = True
                TreeStruktur.DragDropEnabled = True
            End If
        Catch ex As Exception
            e.Cancel = True
            TreeStruktur.DragDropEnabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Selection is blocked while a move/copy is pending and instopmode is set, and also whenever
    ''' the editor reports unfilled mandatory fields.
    ''' </summary>
    Private Sub TreeStruktur_BeforeNodeSelect(sender As Object, e As AdvTreeNodeCancelEventArgs) Handles TreeStruktur.BeforeNodeSelect
        If MoveCopy And instopmode Then
            e.Cancel = True
        End If
        '-------- Funktion Check_Zwingende_Felder sperrt die treeansicht bis alle zwingenden Felder des formulars aufgefüllt sind.
        If Not AllgMainObjekte1.Check_Zwingende_Felder Then
            e.Cancel = True
        End If
    End Sub
  
    ''' <summary>
    ''' Runs on a click and on every AfterNodeSelect. It handles a pending move/copy, offers to
    ''' save, then loads the selected node into the editor.
    ''' </summary>
    Private Sub TreeStruktur_Click(sender As Object, e As EventArgs) Handles TreeStruktur.Click
        If OnTreeRefresh Then
            Exit Sub
        End If
        Try
            ' The Try absorbs a missing selection. Clicking the source record of a move/copy is
            ' ignored so the relationships cannot target themselves.
            If MoveCopy And movecopy_sourcekey = TreeStruktur.SelectedNode.Tag Then
                Exit Sub
            End If
        Catch : End Try
        If Not onload Then
            If MoveCopy = 1 Then
                ' vbOKCancel (1) plus vbAbortRetryIgnore (2) gives 3, the Yes/No/Cancel button
                ' set. Cancel ends move mode, No keeps it so another node can be picked, and Yes
                ' moves the relationships and asks all windows to refresh theirs.
                Select Case MsgBox("Beziehungen nach '" & TreeStruktur.SelectedNode.Text & "' verschieben?", vbOKCancel + vbAbortRetryIgnore + vbQuestion, "Beziehungen")
                    Case vbCancel
                        Me.Cursor = Cursors.Default
                        MoveCopy = 0
                    Case vbNo
                    Case vbYes
                        ' Update_Beziehung gets the target key, the target's root type id, the
                        ' source grid and mode 1 for move.
                        AllgMainObjekte1.Update_Beziehung(TreeStruktur.SelectedNode.Tag, Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode), movecopy_grid, 1)
                        Me.Cursor = Cursors.Default
                        MoveCopy = 0
                        evh.Fire_Refresh_SelectedNodes()
                End Select
            End If
            If MoveCopy = 2 Then
                ' The same prompt for copy mode; Update_Beziehung is called with mode 2.
                Select Case MsgBox("Beziehungen nach '" & TreeStruktur.SelectedNode.Text & "' kopieren?", vbOKCancel + vbAbortRetryIgnore + vbQuestion, "Beziehungen")
                    Case vbCancel
                        Me.Cursor = Cursors.Default
                        MoveCopy = 0
                    Case vbNo
                    Case vbYes
                        AllgMainObjekte1.Update_Beziehung(TreeStruktur.SelectedNode.Tag, Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode), movecopy_grid, 2)
                        Me.Cursor = Cursors.Default
                        MoveCopy = 0
                        evh.Fire_Refresh_SelectedNodes()
                End Select

            End If
        End If
        ' The prompts above may run before this check; without a selection nothing is loaded.
        If TreeStruktur.SelectedNode Is Nothing Then
            Exit Sub
        End If
        If AllgMainObjekte1.isDirty Then
            If MsgBox("Daten wurden verändert. Wollen Sie diese speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                OnTreeRefresh = True
                ' The result of Save_Data(True) is not checked; the editor is reloaded with the
                ' new node either way.
                If Not AllgMainObjekte1.Save_Data(True) Then
                End If
                OnTreeRefresh = False
            Else
                AllgMainObjekte1.isDirty = False
            End If
        End If
        '------------------- AllgmainObjekte (Templateform)
        Me.SuspendLayout()
        AllgMainObjekte1.Generic_Event_Handler = Generic_Event_Handler
        AllgMainObjekte1.Dock = DockStyle.Fill
        '-----Connection und Temptver´zeichniss in das Formular übernehmen-- 
        AllgMainObjekte1.ConnectionFilename = ConnectionFileName
        AllgMainObjekte1.ConnectionString = sConnectionString
        AllgMainObjekte1.TempFilePath = clsapplication.sTmp_filepath.Value
        AllgMainObjekte1.Mitarbeiternr = clsmitarbeiter.iMitarbeiternr.Value
        '----- Der Editierstatus wird vom überliegenden formular festgelegt 
        AllgMainObjekte1.Type = Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode))
        AllgMainObjekte1.KeyValue = TreeStruktur.SelectedNode.Tag
        AllgMainObjekte1.TreeHandle = TreeStruktur.Handle
        AllgMainObjekte1.tag_externe_ma = clsapplication.sTag_Externe_MA.ToString()
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Shows a copy cursor while MoveCopy is 2, a move cursor while it is 1, and the default cursor
    ''' otherwise.
    ''' </summary>
    Private Sub TreeStruktur_MouseMove(sender As Object, e As MouseEventArgs) Handles TreeStruktur.MouseMove
        '-------------- Eigenen Cursor verwenden in Abhängigkeit ob man ein Objekt ke´pieren oder verschieben will.
        Dim B As Bitmap
        Dim icoHandle As IntPtr
        instopmode = False
        If MoveCopy = 2 Then
            ' While a move/copy is pending, the cursor is built from the CopyCursor or MoveCursor
            ' resource once for each mode, not on every mouse move. Otherwise it falls back to the
            ' default.
            If customCursor Is Nothing OrElse customCursor.Tag <> 2 Then
                B = New Bitmap(CType(My.Resources.ResourceManager.GetObject("CopyCursor"), Image))
                ' GetHicon creates a native icon handle from the bitmap, and the cursor is created
                ' from that icon.
                icoHandle = B.GetHicon
                ico = System.Drawing.Icon.FromHandle(icoHandle)
                customCursor = New Cursor(ico.Handle) With {.Tag = 2}
            End If
            Me.Cursor = customCursor
        Else
            If MoveCopy = 1 Then
                If customCursor Is Nothing OrElse customCursor.Tag <> 1 Then
                    B = New Bitmap(CType(My.Resources.ResourceManager.GetObject("MoveCursor"), Image))
                    icoHandle = B.GetHicon
                    ico = System.Drawing.Icon.FromHandle(icoHandle)
                    customCursor = New Cursor(ico.Handle) With {.Tag = 1}
                End If
                Me.Cursor = customCursor
            Else
                ' The cursor is assigned only when it differs, so plain mouse moves do not reset
                ' it each time.
                If Me.Cursor <> Cursors.Default Then Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tree nodes get the Move effect, grid rows the Link effect, and every other format None.
    ''' </summary>
    Private Sub TreeStruktur_DragEnter(sender As Object, e As DragEventArgs) Handles TreeStruktur.DragEnter
        '-------------- Eigenen Cursor anzeigen
        '-- Check data format 
        If e.Data.GetDataPresent("DevComponents.AdvTree.Node", True) = True Then
            e.Effect = DragDropEffects.Move
        Else
            If e.Data.GetDataPresent("C1.Win.C1TrueDBGrid.C1TrueDBGrid", True) = True Then
                e.Effect = DragDropEffects.Link
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    Private Sub TreeStruktur_BeforeNodeDragStart(sender As Object, e As AdvTreeNodeCancelEventArgs) Handles TreeStruktur.BeforeNodeDragStart
    End Sub

    ''' <summary>
    ''' While a grid drag is over the tree the effect changes to Copy; for tree nodes the effect set
    ''' in DragEnter and NodeDragFeedback applies.
    ''' </summary>
    Private Sub TreeStruktur_DragOver(sender As Object, e As DragEventArgs) Handles TreeStruktur.DragOver
        '--- Eigenen Cursor anzeigen
        If e.Data.GetDataPresent("C1.Win.C1TrueDBGrid.C1TrueDBGrid", True) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Prepares the tree's context menu: the node under the mouse becomes selected, the delete text
    ''' fits the selection count, and the items are enabled by key sign, object type and read-only
    ''' rights.
    ''' </summary>
    Private Sub ctxMenuTree_Opening(sender As Object, e As CancelEventArgs) Handles ctxMenuTree.Opening
        '------------------ If a child is selected and someone push AddChild we need to change Selected Node to Parent
        Try
            ' The menu acts on the node the mouse last entered, as recorded by NodeMouseEnter,
            ' rather than on the earlier selection. Without one, or if this fails, the old selection stays.
            If contextnode IsNot Nothing Then TreeStruktur.SelectedNode = contextnode
        Catch
        End Try
        '------------------ Rename der tree Buttons je nach anzahl selectierte knoten
        If TreeStruktur.SelectedNodes.Count > 1 Then
            ElementLöschenToolStripMenuItem.Text = "Elemente löschen"
        Else
            ElementLöschenToolStripMenuItem.Text = "Element löschen"
        End If
        '------------------------------
        If TreeStruktur.SelectedNode.Tag < 0 Then
            NeuesElementToolStripMenuItem.Enabled = True
            ElementLöschenToolStripMenuItem.Enabled = False
        Else
            NeuesElementToolStripMenuItem.Enabled = True
            ElementLöschenToolStripMenuItem.Enabled = True
        End If
        ncol.Clear()
        ' Any selection disables deletion again. The read-only check below then sets both items
        ' and overrides this step, unless it throws; a root stays without deletion.
        If TreeStruktur.SelectedNodes.Count > 0 Then
            ElementLöschenToolStripMenuItem.Enabled = False
        End If
        '----------------------------------------------
        Dim selectiontype As String = Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode))
        Select Case selectiontype
            Case "Berechtigung", "Plattform", "Server"
                Sync.Enabled = True
            Case Else
                Sync.Enabled = False
        End Select
        '-------------- Nur bei personal und funktionsstelle neue Beziehung öffnen, da nur dort relevant
        Select Case selectiontype
            Case "Personal", "Funktionstelle"
                NeueBeziehungErstellenToolStripMenuItem.Visible = True
            Case Else
                NeueBeziehungErstellenToolStripMenuItem.Visible = False
        End Select
        Try
            ' For read-only types both new and delete are disabled; otherwise delete is allowed
            ' only for non-negative keys.
            If sec.Check_DataObjectReadonly(Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode))) Then
                NeuesElementToolStripMenuItem.Enabled = False
                ElementLöschenToolStripMenuItem.Enabled = False
            Else
                NeuesElementToolStripMenuItem.Enabled = True
                ElementLöschenToolStripMenuItem.Enabled = TreeStruktur.SelectedNode.Tag >= 0
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Opens one new window for each selected node. The keys are collected before any window opens,
    ''' and windows are shown in reverse order, so the first selected node's window is shown last.
    ''' </summary>
    Private Sub InEinemNeuenFensterÖffnenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InEinemNeuenFensterÖffnenToolStripMenuItem.Click
        Dim knotenliste As New List(Of String)
        '---------- 1. Alle knoten speichern
        For Each knoten As Node In TreeStruktur.SelectedNodes
            knotenliste.Add(knoten.Tag)
        Next
        '---------- 2. Liste durch laufen und alle msdiform laden
        For i = knotenliste.Count - 1 To 0 Step -1
            ' The key is held as a string and converted to the Integer constructor argument.
            Dim neuesfenster As New frmUebersichtRE(knotenliste(i))
            neuesfenster.MdiParent = Me.MdiParent
            neuesfenster.Show()
        Next
    End Sub
    ''' <summary>
    ''' Add_Entry gets the selected node's key as parent; the new node reaches the tree through the
    ''' MainObject_Created event.
    ''' </summary>
    Private Sub NeuesElementToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NeuesElementToolStripMenuItem.Click
        '--Aufruf der funktion übers menü
        AllgMainObjekte1.Add_Entry(TreeStruktur.SelectedNode.Tag)
    End Sub
    Private Sub KnotenÖffnenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KnotenÖffnenToolStripMenuItem.Click
        Try
            TreeStruktur.SelectedNode.ExpandAll()
            TreeStruktur.SelectedNode.EnsureVisible()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub KnotenSchliessenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KnotenSchliessenToolStripMenuItem.Click
        Try
            TreeStruktur.SelectedNode.Collapse()
            TreeStruktur.SelectedNode.EnsureVisible()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Asks before deleting, naming the number of descendants that go with it, then calls
    ''' Delete_Entries. Example: a node with two children that each have one child counts 4
    ''' descendants, so the message says 4 sub-elements.
    ''' </summary>
    Private Sub ElementLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ElementLöschenToolStripMenuItem.Click
        Dim meldung As MsgBoxResult
        If TreeStruktur.SelectedNodes.Count = 1 Then
            Dim children As New List(Of String)
            Dim allchildren As New List(Of String)
            '----------------- Check ob Children 
            For Each child As Node In TreeStruktur.SelectedNodes
                children = GetChildren(child)
                For j = 0 To children.Count - 1
                    allchildren.Add(children(j))
                Next
            Next
            If allchildren.Count > 0 Then
                meldung = MsgBox("Datensatz '" & TreeStruktur.SelectedNode.Text & "' inkl. allen " & allchildren.Count.ToString & " Unterelementen löschen?", vbYesNo + vbQuestion)
            Else
                meldung = MsgBox("Datensatz '" & TreeStruktur.SelectedNode.Text & "' löschen?", vbYesNo + vbQuestion)
            End If
            If meldung = vbNo Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Delete_Entries()
            Me.Cursor = Cursors.Default
        End If
        '---------------- Warum now cursorchange weil es evtl eine weile dauern könnte bis er alles aus 
        '---------------- db löschrt hat und solange soll der user was auf dem bildschirm haben  
        If TreeStruktur.SelectedNodes.Count > 1 Then
            Dim allTreeNodes As String = ""
            Dim allchildren As New List(Of String)
            Dim children As New List(Of String)
            '----------------- Check ob Children 
            For Each child As Node In TreeStruktur.SelectedNodes
                If allTreeNodes <> "" Then allTreeNodes = allTreeNodes & ", "
                allTreeNodes = allTreeNodes & vbCrLf & "'" & child.Text & "'"
                children = GetChildren(child)
                For j = 0 To children.Count - 1
                    allchildren.Add(children(j))
                Next
            Next
            If allchildren.Count > 0 Then
                allTreeNodes = allTreeNodes & vbCrLf & " inkl. allen " & allchildren.Count.ToString & " Unterelementen"
            Else
                allTreeNodes = allTreeNodes & vbCrLf
            End If

            If (MsgBox("Datensätze " + allTreeNodes & " löschen?", vbYesNo + vbQuestion)) = vbYes Then
                Me.Cursor = Cursors.WaitCursor
                Delete_Entries()
                Me.Cursor = Cursors.Default
            End If
            '------------ update treesearch
            evh.Fire_Update_Treesearch(Me)
        End If
    End Sub
    ''' <summary>
    ''' Deletes each selected node and all its descendants. Keys are collected as descendants in
    ''' pre-order followed by the node itself, then deleted from the end of the list. Example: A
    ''' with child B, B with child C gives the list B, C, A and the order A, C, B. A descendant that
    ''' is itself selected is listed, and deleted, twice.
    ''' </summary>
    Public Sub Delete_Entries()
        Dim allTreeNodes As New List(Of String)
        Dim children As New List(Of String)
        '----------------- 1. Alle children und selbst in vector
        For Each child As Node In TreeStruktur.SelectedNodes
            children = GetChildren(child)
            For j = 0 To children.Count - 1
                allTreeNodes.Add(children(j))
            Next
            allTreeNodes.Add(child.Tag)
        Next
        '------------------ 2. Alle buchen löschen
        For i = allTreeNodes.Count - 1 To 0 Step -1
            AllgMainObjekte1.Delete_Entry(allTreeNodes(i), allTreeNodes(i), Me.ParentForm)
        Next
    End Sub
    ''' <summary>
    ''' Exports the selected nodes and all their descendants into one table and shows it in an
    ''' evaluation window. A progress form counts one step per key, and DoEvents keeps it painted.
    ''' </summary>
    Private Sub ExportExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportExcelToolStripMenuItem.Click
        Dim newfrm As New frmFortschritt
        newfrm.Show()

        Dim dataset As New DataSet
        dataset.Tables.Clear()
        Dim allTreeNodes As New List(Of String)
        Dim children As New List(Of String)
        Dim q As frmAuswertung
        '----------------- 1. Alle children und selbst in vector
        For Each child As Node In TreeStruktur.SelectedNodes
            children = GetChildren(child)
            For j = 0 To children.Count - 1
                allTreeNodes.Add(children(j))
            Next
            allTreeNodes.Add(child.Tag)
        Next
        newfrm.ProgressBar1.Value = 0
        newfrm.ProgressBar1.Maximum = allTreeNodes.Count
        Me.Cursor = Cursors.WaitCursor
        For i = 0 To allTreeNodes.Count - 1
            Dim datatable As New DataTable
            newfrm.ProgressBar1.Value = newfrm.ProgressBar1.Value + 1
            Application.DoEvents()
            ' Every key is read with the type of the currently selected node's root, not with the
            ' type of its own root.
            datatable = Datenklasse.Get_Data_for_ExcelExport(Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode)), allTreeNodes(i))
            ' The first key's table is copied into the dataset; the rows of all later tables are
            ' imported into that table, so the result has the first table's columns.
            If i = 0 Then
                dataset.Tables.Add(datatable.Copy)
            Else
                '--- add tables 
                For Each row As DataRow In datatable.Rows
                    dataset.Tables(0).ImportRow(row)
                Next
            End If
        Next
        Me.Cursor = Cursors.Default
        newfrm.Close()
        newfrm.Dispose()

        q = New frmAuswertung("ExcelExport", dataset, clsapplication.sTmp_filepath.Value)
        q.MdiParent = Me.MdiParent
        q.Show()
    End Sub
    ''' <summary>
    ''' Opens the export container once, guarded by the global ExcelExport_Form_exists flag. For
    ''' every selected node and descendant it raises Export_Vorbereiten_Clicked with the type text,
    ''' node text and key.
    ''' </summary>
    Private Sub ExportVorbereitenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportVorbereitenToolStripMenuItem.Click
        If Not ExcelExport_Form_exists Then
            Dim newfrm1 As New frmExportContainer
            newfrm1.MdiParent = Me.MdiParent
            newfrm1.Show()
            ExcelExport_Form_exists = True
        End If
        Dim newfrm As New frmFortschritt
        newfrm.Show()
        Dim allTreeNodes As New List(Of String)
        Dim children As New List(Of String)
        '----------------- 1. Alle children und selbst in vector
        For Each child As Node In TreeStruktur.SelectedNodes
            children = GetChildren(child)
            For j = 0 To children.Count - 1
                allTreeNodes.Add(children(j))
            Next
            allTreeNodes.Add(child.Tag)
        Next
        newfrm.ProgressBar1.Value = 0
        newfrm.ProgressBar1.Maximum = allTreeNodes.Count
        Me.Cursor = Cursors.WaitCursor
        For i = 0 To allTreeNodes.Count - 1
            Dim args(3) As String
            Dim cl_Node As New Node
            newfrm.ProgressBar1.Value = newfrm.ProgressBar1.Value + 1
            Application.DoEvents()
            ' The key is looked up in the tree again to get the node's display text.
            cl_Node = Uebersicht.FindNode(TreeStruktur.Nodes, allTreeNodes(i), allTreeNodes(i))
            evh.Fire_Export_Vorbereiten_Clicked(Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode)), cl_Node.Text, cl_Node.Tag)
        Next
        Me.Cursor = Cursors.Default
        newfrm.Close()
        newfrm.Dispose()
    End Sub
    ''' <summary>
    ''' Only enabled for Berechtigung, Plattform and Server. After confirmation the three management
    ''' relationships of the selected record are synchronised down its subtree.
    ''' </summary>
    Private Sub Sync_Click(sender As Object, e As EventArgs) Handles Sync.Click
        If MsgBox("Wollen Sie die Beziehungen 'Verwaltung durch', 'Verwaltung mit','Dateneigentümer' in alle untergeordneten Elemente synchronisieren?", vbYesNo + vbQuestion) = vbYes Then
            AllgMainObjekte1.Sync_Beziehungen(TreeStruktur.SelectedNode.Tag, Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode)), TreeStruktur)
        End If
    End Sub
    ''' <summary>
    ''' Opens the new-relationship form for the selected record; Type is 0 for Personal and 1 for
    ''' Funktionstelle, and other types open nothing.
    ''' </summary>
    Private Sub NeueBeziehungErstellenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NeueBeziehungErstellenToolStripMenuItem.Click
        Select Case Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode))
            Case "Personal"
                fneuebeziehung = New _AllgMainObjekte.frmSetNeueBeziehung
                fneuebeziehung.SourceBezeichnung = TreeStruktur.SelectedNode.Text
                fneuebeziehung.Sourceid = TreeStruktur.SelectedNode.Tag
                fneuebeziehung.Type = 0
                fneuebeziehung.MdiParent = Me.MdiParent
                fneuebeziehung.Mitarbeiternr = clsmitarbeiter.iMitarbeiternr.Value
                fneuebeziehung.Show()
            Case "Funktionstelle"
                fneuebeziehung = New _AllgMainObjekte.frmSetNeueBeziehung
                fneuebeziehung.SourceBezeichnung = TreeStruktur.SelectedNode.Text
                fneuebeziehung.Sourceid = TreeStruktur.SelectedNode.Tag
                fneuebeziehung.Type = 1
                fneuebeziehung.MdiParent = Me.MdiParent
                fneuebeziehung.Mitarbeiternr = clsmitarbeiter.iMitarbeiternr.Value
                fneuebeziehung.Show()
        End Select
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    '---------------------------------------        EVENT HANDLERS          ------------------------------------
    '------------------------------------------------------------------------------------------------------------------
    Private Sub evh_Icon_Changed(keyvalue As Integer, Iconid As Integer) Handles evh.Icon_Changed
        Dim newnode As Node
        Try
            newnode = Uebersicht.FindNode(TreeStruktur.Nodes, keyvalue, keyvalue)
            newnode.ImageIndex = Iconid
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Repeats a move in this window's tree: its own copy of the moved node is detached and added
    ''' under its own node with the target's key, then the new parent's icon and sort order are
    ''' updated. Any error, such as either node missing here, is ignored.
    ''' </summary>
    Private Sub evh_Node_Moved(onode As Object, dnode As Object, treehandle As Object) Handles evh.Node_Moved
        '--- Knoten existiert in DB nicht --> Icons ändern
        Try
            Dim newparent, oldparent As Node
            Dim onode_n As Node = onode
            oldparent = onode_n.Parent
            Dim cpnode As Node

            newparent = Uebersicht.FindNode(TreeStruktur.Nodes, dnode.tag, dnode.tag)
            cpnode = Uebersicht.FindNode(TreeStruktur.Nodes, onode_n.Tag, onode_n.Tag)
            Try
                cpnode.Remove()
                newparent.Nodes.Add(cpnode)
                newparent.ImageIndex = get_Icon(newparent, False)
                newparent.Nodes.Sort()

                evh.Fire_Update_Treesearch(Me)
            Catch ex As Exception

            End Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Adds a newly created record as a leaf under its parent node, with text taken from the
    ''' record's sbezeichnung. Example: Keyvalue 42 with Parentid 15 adds node 42 under node 15, and
    ''' node 15 moves to its odd has-children icon. Only the window whose handle matches parentform
    ''' also scrolls to the new node and selects it.
    ''' </summary>
    Private Sub evh_MainObject_Created(Keyvalue As Integer, Parentid As Integer, parentform As Object) Handles evh.MainObject_Created
        '---- Erlauben das aus dem central workspace auch neue knoten angelegt werden können.
        '---- Sender könnle auch der Treeknoten sein wo das add child aufgerufen wurde
        '---- Bei add child contextmenu wird immer der Parentknoten aufgerufen. Deswegen im Workspace
        '---- haben wir immer den Parent im Tree selektiert
        '-- Wenn add_new von der Baum ansicht aufgerufen ist handle = this.handle
        Try
            If CType(parentform.handle, IntPtr) = Me.Handle Then
                '---- Wenn add_new vom central workspace aufgerufen wurde
                Dim newnode_p As Node
                Dim newnode_c As New Node
                '--- Neu angelgter node ist immer ein Blatt (ohne children)
                '--- Der Parent id kann nicht immer über selectet node ermittelt werden.
                ' Wenn der MasterEvhandler einem MainObjekt das feuern einer Event
                ' erlaubt, kann es sein, dass die node in einen anderne Baum geamlt wurde deswegen
                ' bei Update immer Parent übergeben
                newnode_p = Uebersicht.FindNode(TreeStruktur.Nodes, Parentid, Parentid)
                Dim objektname As String
                objektname = Uebersicht.Get_DBObjektname(Uebersicht.TreeView_GetRootNode(TreeStruktur, newnode_p))
                '----- Unterobjekt aufruf  um Text zu ermitteln
                Dim obj As New Object
                Datenklasse.CreateNew(objektname, obj)
                obj.get_data(Keyvalue)
                '-----------------------
                newnode_c.Text = obj.sbezeichnung.ToString
                newnode_c.Tag = Keyvalue
                newnode_p.Nodes.Add(newnode_c)
                newnode_c.ImageIndex = get_Icon(newnode_c, False)
                newnode_p.ImageIndex = get_Icon(newnode_p, False)
                newnode_p.Nodes.Sort()
                '-- Ensure node is visible
                newnode_c = Uebersicht.FindNode(TreeStruktur.Nodes, Keyvalue, Keyvalue)
                newnode_c.EnsureVisible()
                TreeStruktur.SelectedNode = newnode_c
            Else
                '---- Wenn add_child vom treecontroll aufgerufen wir los
                Dim newnode_p As Node
                Dim newnode_c As New Node
                '--- Neu angelgter node ist immer ein Blatt (ohne children)
                '--- Der Parent id kann nicht immer über selectet node ermittelt werden.
                ' Wenn der MasterEvhandler einem MainObjekt das feuern einer Event
                ' erlaubt, kann es sein, dass die node in einen anderne Baum geamlt wurde deswegen
                ' bei Update immer Parent übergeben
                newnode_p = Uebersicht.FindNode(TreeStruktur.Nodes, Parentid, Parentid)
                Dim objektname As String
                objektname = Uebersicht.Get_DBObjektname(Uebersicht.TreeView_GetRootNode(TreeStruktur, newnode_p))
                '----- Unterobjekt aufruf  um Text zu ermitteln
                Dim obj As New Object
                Datenklasse.CreateNew(objektname, obj)
                obj.get_data(Keyvalue)
                '-----------------------
                newnode_c.Text = obj.sbezeichnung.ToString
                newnode_c.Tag = Keyvalue
                newnode_p.Nodes.Add(newnode_c)
                newnode_c.ImageIndex = get_Icon(newnode_c, False)
                newnode_p.ImageIndex = get_Icon(newnode_p, False)
                newnode_p.Nodes.Sort()
            End If
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Refreshes the text of the saved record's node from the database, re-sorts its siblings and
    ''' reloads the relationships shown in the editor. Personal records show stgnummer and name
    ''' instead of sbezeichnung.
    ''' </summary>
    Private Sub evh_Object_Saved(Keyvalue As Integer, Parentid As Integer, parentform As Object) Handles evh.Object_Saved
        Try
            Dim newnode_C As New Node
            '--- Der Parent id kann nicht immer über selectet node ermittelt werden.
            ' Wenn der MasterEvhandler einem MainObjekt das feuern einer Event
            ' erlaubt, kann es sein, dass die node in einen anderne Baum geamlt wurde deswegen
            ' bei Update immer Parent übergeben
            newnode_C = Uebersicht.FindNode(TreeStruktur.Nodes, Keyvalue, Keyvalue)

            '-- Text rewriten 
            Dim objektname As String
            objektname = Uebersicht.Get_DBObjektname(Uebersicht.TreeView_GetRootNode(TreeStruktur, newnode_C))
            '----- Unterobjekt aufruf  um Text zu ermitteln
            Dim obj As New Object
            Datenklasse.CreateNew(objektname, obj)
            obj.get_data(Keyvalue)
            newnode_C.Text = obj.sbezeichnung.ToString
            If objektname = "_DataClass.DB.Personal" Then
                newnode_C.Text = obj.stgnummer.ToString & " " & obj.sname.ToString
            End If

            newnode_C.Tag = Keyvalue
            newnode_C.Parent.Nodes.Sort()
            AllgMainObjekte1.Refresh_Beziehungen()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Removes the deleted record's node from its parent and updates the parent's icon; if the
    ''' removed node was selected, the parent becomes the selection. Missing nodes are ignored.
    ''' </summary>
    Private Sub evh_Object_Deleted(keyvalue As Integer, keyvalueparent As Integer, parentform As Object) Handles evh.Object_Deleted
        '--- Knoten existiert in DB nicht --> löschen
        Try
            Dim isselectednode As Boolean = False
            Dim newparent As Node
            newparent = Uebersicht.FindNode(TreeStruktur.Nodes, keyvalueparent, keyvalueparent)
            Dim cpnode As New Node
            cpnode = Uebersicht.FindNode(TreeStruktur.Nodes, keyvalue, keyvalue)
            If cpnode.IsSelected Then
                isselectednode = True
            Else
                isselectednode = False
            End If
            newparent.Nodes.Remove(cpnode)
            newparent.ImageIndex = get_Icon(newparent, False)
            If isselectednode Then
                TreeStruktur.SelectedNode = newparent
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only the window whose handle matches parentform deletes, and it deletes its own selected
    ''' nodes with their descendants.
    ''' </summary>
    Private Sub evh_Object_Delete(Keyvalue As Integer, Parentid As Integer, parentform As Object) Handles evh.Object_Delete
        Dim meinhandle As IntPtr = Me.Handle
        Dim sparentform As IntPtr = parentform.handle
        If meinhandle = sparentform Then
            Delete_Entries()
        End If
    End Sub
    ''' <summary>
    ''' Works on the shared Temp* values set in TreeStruktur_AfterNodeDrop. When the drop stayed
    ''' inside one tree it returns; otherwise it removes the node from the source tree
    ''' TempTreeControl and adds it under the node with the new parent's key in that same tree.
    ''' </summary>
    Public Sub evh_Node_Droped() Handles evh.Node_Droped
        Dim newparent As Node
        If TempTreeControl.Handle = TempTreeTargetControl.Handle Then
            Exit Sub
        End If
        '-- Remove from oldparent 
        Try
            Dim cpnode As Node
            cpnode = Uebersicht.FindNode(TempTreeControl.Nodes, TempTreeCurrentNode.Tag, TempTreeCurrentNode.Tag)
            cpnode.Remove()
        Catch ex As Exception
        End Try
        '-- Füge ein im newparent
        Try
            newparent = Uebersicht.FindNode(TempTreeControl.Nodes, TempTreeNewParentNode.Tag, TempTreeNewParentNode.Tag)
            newparent.Nodes.Add(TempTreeCurrentNode)
            newparent.Nodes.Sort()
            evh.Fire_Update_Treesearch(Me)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Starts move (1) or copy (2) mode for relationships; the grid is stored in Globals so windows
    ''' opened later share it.
    ''' </summary>
    Private Sub evh_Select_to_MoveCopy(move As Boolean, grid As Object, sourcekey As Integer) Handles evh.Select_to_MoveCopy
        If move Then
            MoveCopy = 1
        Else
            MoveCopy = 2
        End If
        movecopy_sourcekey = sourcekey
        movecopy_grid = grid
        Globals.MoveCopy_Grid = grid
    End Sub
    ''' <summary>
    ''' Reloads the relationships shown in the editor; errors are ignored.
    ''' </summary>
    Private Sub evh_Refresh_Selectednodes() Handles evh.Refresh_Selectednodes
        Try
            AllgMainObjekte1.Refresh_Beziehungen()
        Catch : End Try
    End Sub

#Region "Tools"

    ''' <summary>
    ''' Returns the tags of all descendants of parentNode as strings in pre-order, without
    ''' parentNode itself; a leaf gives an empty list.
    ''' </summary>
    Public Function GetChildren(parentNode As Node) As List(Of String)
        Dim allNodes As List(Of String) = New List(Of String)()
        GetAllChildren(parentNode, allNodes)
        Return allNodes
    End Function

    ''' <summary>
    ''' Recursion depth equals the depth of the subtree below parentNode.
    ''' </summary>
    Public Sub GetAllChildren(parentNode As Node, nodes As List(Of String))
        '--- Iteriert über alle children des nodes
        '-----------------------------------------------------
        '----- Get all children
        For Each childNode As Node In parentNode.Nodes
            nodes.Add(childNode.Tag)
            '------------ rekursiver aufruf 
            GetAllChildren(childNode, nodes)
        Next

    End Sub

    ''' <summary>
    ''' Each type maps to an even base image index, and nodes with children get the next, odd index.
    ''' Example: a Personal node with children gives 2 + 1 = 3, and a Berechtigung leaf gives 4. An
    ''' unmatched type starts at 0.
    ''' </summary>
    Private Function get_Icon(node As Node, Optional newNode As Boolean = False) As Integer
        '------- returns the index of iagelist with different icon for each main element
        Dim ireturn As Integer
        Select Case Datenklasse.Get_SelectionTypeText(Uebersicht.TreeView_GetRootNode(TreeStruktur, node))
            Case "Berechtigung"
                ireturn = 4
            Case "Plattform"
                ireturn = 6
            Case "Organisation"
                ireturn = 0
            Case "Funktionstelle"
                ireturn = 0
            Case "Personal"
                ireturn = 2
            Case "Server"
                ireturn = 8
            Case "Verwaltung durch", "VerwaltungDurch"
                ireturn = 10
            Case "Verwaltung mit", "VerwaltungMit"
                ireturn = 12
        End Select
        If node.Nodes.Count > 0 Then ireturn += 1
        Return ireturn
    End Function
#End Region
    ''' <summary>
    ''' A double-clicked relationship either selects its record in this tree or opens it in a new
    ''' window of this form.
    ''' </summary>
    Private Sub QuavoVik_FunktionDetail1_C1Bezeihungen_DoubleClicked(keyvalue As Integer, Typ As String, NewWindow As Boolean) Handles AllgMainObjekte1.Beziehungen_DoubleClicked
        If Not NewWindow Then
            '------ Nodeobject im TreeView auswählen
            TreeStruktur.SelectedNode = Uebersicht.FindNode(TreeStruktur.Nodes, keyvalue, keyvalue)

        Else
            Dim newform As New frmUebersichtRE(keyvalue)
            newform.MdiParent = Me.MdiParent
            newform.Show()
        End If
    End Sub
    ''' <summary>
    ''' Creates a relationship between the dragged node and the record in the editor. The editor
    ''' record's isequenz is read first and passed on, together with the target object and key order
    ''' chosen in DragOver.
    ''' </summary>
    Private Sub AllgMainObjekte1_DragDrop(sender As Object, e As DragEventArgs) Handles AllgMainObjekte1.DragDrop
        Dim objektname As String
        objektname = Uebersicht.Get_DBObjektname(Uebersicht.TreeView_GetRootNode(TreeStruktur, TreeStruktur.SelectedNode))
        '----- Unterobjekt aufruf
        Dim obj As New Object
        Datenklasse.CreateNew(objektname, obj)
        obj.get_data(AllgMainObjekte1.KeyValue)
        Dim targetsequenz As Integer
        targetsequenz = obj.isequenz.value
        obj.dispose()

        AllgMainObjekte1.Add_New_Beziehung(newnode.Tag, Uebersicht.TreeView_GetRootNode(TreeStruktur, newnode), newnode.Text, TargetDBObject, Change_Keys, targetsequenz)
    End Sub
    ''' <summary>
    ''' Only tree nodes may be dropped on the editor.
    ''' </summary>
    Private Sub AllgMainObjekte1_DragEnter(sender As Object, e As DragEventArgs) Handles AllgMainObjekte1.DragEnter
        If e.Data.GetDataPresent("DevComponents.AdvTree.Node", True) = True Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    ''' <summary>
    ''' Accepts a dragged tree node only if an active Objekt_Beziehung row links its type to the
    ''' editor's type. Example: dragged root id 3 and editor type id 5 need a row with Objekt1 3,
    ''' Objekt2 5 and Aktiv True; the first such row supplies TargetDBObject and Change_Keys.
    ''' </summary>
    Private Sub AllgMainObjekte1_DragOver(sender As Object, e As DragEventArgs) Handles AllgMainObjekte1.DragOver
        If e.Data.GetDataPresent("DevComponents.AdvTree.Node", True) = False Then Exit Sub
        Dim pt As Point
        Dim parent As Node
        pt = TreeStruktur.PointToClient(New Point(e.X, e.Y))
        parent = TreeStruktur.GetNodeAt(pt)
        newnode = e.Data.GetData("DevComponents.AdvTree.Node")
        Dim sourceid As Integer = Uebersicht.TreeView_GetRootNode(TreeStruktur, newnode)
        Dim targetid As Integer = Datenklasse.Get_Selectiontype(AllgMainObjekte1.Type)

        For Each dtrow As DataRow In Objekt_Beziehung.Rows
            If dtrow.Item("Objekt1") = sourceid And dtrow.Item("Objekt2") = targetid And dtrow.Item("Aktiv") = True Then
                TargetDBObject = dtrow.Item("Objektname")
                Change_Keys = dtrow.Item("Key_Umdrehen")
                e.Effect = DragDropEffects.Move
                Exit Sub
            End If
        Next
        e.Effect = DragDropEffects.None
    End Sub

    ''' <summary>
    ''' Only the window whose handle matches parentform passes its tree to
    ''' Uebersicht.Update_TreeSearch.
    ''' </summary>
    Private Sub evh_Update_TreeSearch(parentform As Object) Handles evh.Update_TreeSearch
        Try
            Dim meinhandle As IntPtr = Me.Handle
            Dim sparentform As IntPtr = parentform.handle
            If meinhandle = sparentform Then
                Uebersicht.Update_TreeSearch(0, 0, TreeStruktur)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Offers to save, then opens the separate search form over this tree with the search data and
    ''' the trimmed text from the toolbar.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click

        '-- Daten sichern 
        If AllgMainObjekte1.isDirty Then
            If MsgBox("Daten wurden verändert. Wollen Sie diese speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                OnTreeRefresh = True
                AllgMainObjekte1.Save_Data()
                OnTreeRefresh = False
            Else
                AllgMainObjekte1.isDirty = False
            End If
        End If
        Dim x As New frmSuche
        x.SuchData = treedata_for_search
        x.SuchTree = TreeStruktur
        x.MdiParent = Me.MdiParent
        x.txtSuchbegriff.Text = Trim(ToolStriptxtSuche.Text)
        x.Show()
    End Sub
    ''' <summary>
    ''' Saves the form size under id 1 and the splitter distance under id 11, in the Width field
    ''' with a height of 0.
    ''' </summary>
    Private Sub FensterGrösseSpeichernToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FensterGrösseSpeichernToolStripMenuItem.Click
        WHandler.set_Windowsize(1, Me.Width, Me.Height)
        WHandler.set_Windowsize(11, SplitContainer1.SplitterDistance, 0)
    End Sub
    Private Sub TreeStruktur_MouseDown(sender As Object, e As MouseEventArgs) Handles TreeStruktur.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            xpoint = e.X
            ypoint = e.Y
        End If
    End Sub
    Private Sub TreeStruktur_NodeMouseEnter(sender As Object, e As TreeNodeMouseEventArgs) Handles TreeStruktur.NodeMouseEnter
        contextnode = e.Node
    End Sub
    ''' <summary>
    ''' Gives live feedback while dragging: a drop is allowed only inside the dragged node's own
    ''' root, and errors, such as a missing parent, disallow it.
    ''' </summary>
    Private Sub TreeStruktur_NodeDragFeedback(sender As Object, e As TreeDragFeedbackEventArgs) Handles TreeStruktur.NodeDragFeedback
        '--------------- Consistencycheck
        '-------
        Try
            Dim parent As Node
            parent = e.ParentNode
            Dim pid As Integer
            Dim cid As Integer
            pid = Uebersicht.TreeView_GetRootNode(TreeStruktur, parent)
            cid = Uebersicht.TreeView_GetRootNode(TreeStruktur, e.DragNode)
            If pid <> cid Then
                e.AllowDrop = False
                e.Effect = DragDropEffects.None
            Else
                e.AllowDrop = True
                e.Effect = DragDropEffects.All
            End If
        Catch ex As Exception
            e.AllowDrop = False
        End Try
    End Sub


End Class
