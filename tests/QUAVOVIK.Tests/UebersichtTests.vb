Imports QUAVOVIK

''' <summary>
''' The overview window: tree, search, delete, move and further windows.
''' </summary>
Public Class UebersichtTests
    Implements IDisposable

    Private frm As frmMain
    Private re As frmUebersichtRE

    ''' <summary>
    ''' Each test starts its own main window and takes the overview from it.
    ''' </summary>
    Private Sub Oeffnen()
        frm = Starten()
        re = Uebersicht(frm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Close()
    End Sub

    <Fact>
    Public Sub The_tree_shows_inserted_records_under_their_parents_and_a_drop_saves_the_new_parent()
        Dim a = Neuer_Datensatz("plattform", "A-Plattform")
        Dim b = Neuer_Datensatz("plattform", "B-Plattform", a)
        Dim c = Neuer_Datensatz("plattform", "C-Plattform")
        Dim beschreibung = "B" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' A random description on a makes the later search match only this record.
        Sql("update plattform set beschreibung = @p0 where plattformnr = @p1", beschreibung, a)
        Oeffnen()
        Assert.Equal(a.ToString, Finde(re.TreeStruktur.Nodes, b).Parent.Tag.ToString)
        ' A record without a parent sits under its type root node, whose text is "Plattform".
        Assert.Equal("Plattform", Finde(re.TreeStruktur.Nodes, a).Parent.Text)

        Dim ziel = Finde(re.TreeStruktur.Nodes, c)
        ziel.EnsureVisible()
        ' The drop point is 5 px into c's node and at half its height; for example, bounds with Y
        ' 40 and height 16 give Y 48.
        Dim mitte = New Point(ziel.Bounds.X + 5, ziel.Bounds.Y + ziel.Bounds.Height \ 2)
        ' The drop is raised on the tree with arguments for moving b's node to that point, so no
        ' real mouse drag is needed.
        Ereignis(re.TreeStruktur, "OnDragDrop", Ziehen(Finde(re.TreeStruktur.Nodes, b), re.TreeStruktur, mitte))

        ' The drop must save c as b's parentid in the database and also move b's node under c in
        ' the tree.
        Assert.Equal(c, CInt(Sql("select parentid from plattform where plattformnr = @p0", b)))
        Assert.Equal(c.ToString, Finde(re.TreeStruktur.Nodes, b).Parent.Tag.ToString)
        ' After the move the search still finds a record by its description.
        re.ToolStriptxtSuche.Text = beschreibung
        ' Pressing Enter in the search box runs the search.
        Ereignis(re.ToolStriptxtSuche.TextBox, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(a.ToString, re.TreeStruktur.SelectedNode.Tag.ToString)
    End Sub

    <Fact>
    Public Sub The_search_steps_through_the_matches_and_wraps_and_the_dialog_lists_their_type()
        ' The random text makes sure that only the two records made here match.
        Dim text = "Such" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim erster = Neuer_Datensatz("server", text & " eins")
        Dim zweiter = Neuer_Datensatz("server", text & " zwei")
        Oeffnen()
        ' The search box must be at least 227 px wide, with the search button placed to its right.
        Assert.True(re.ToolStriptxtSuche.Bounds.Width >= 227 AndAlso re.TSBtnSuche.Bounds.Left >= re.ToolStriptxtSuche.Bounds.Right)
        re.ToolStriptxtSuche.Text = text
        Ereignis(re.ToolStriptxtSuche.TextBox, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(erster.ToString, re.TreeStruktur.SelectedNode.Tag.ToString)
        re.TSBtnNext.PerformClick()
        Assert.Equal(zweiter.ToString, re.TreeStruktur.SelectedNode.Tag.ToString)
        ' After the last match, Next wraps around to the first one.
        re.TSBtnNext.PerformClick()
        Assert.Equal(erster.ToString, re.TreeStruktur.SelectedNode.Tag.ToString)

        Dim suche As New frmSuche With {.SuchData = treedata_for_search, .SuchTree = re.TreeStruktur, .MdiParent = frm}
        suche.Show()
        suche.txtSuchbegriff.Text = text
        suche.btnSuche.PerformClick()
        Dim dt = CType(suche.C1Suchresultat.DataSource, DataTable)
        Assert.Equal(2, dt.Rows.Count)
        ' Column 1 of the result holds the record type, here "Server".
        Assert.Equal("Server", dt.Rows(0)(1))
        ' A mouse-down below the rows keeps the current row.
        suche.C1Suchresultat.Bookmark = 1
        ' The point at Height - 3 lies below the two result rows, so the current row must stay at
        ' 1 and the dialog must stay open.
        Ereignis(suche.C1Suchresultat, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, suche.C1Suchresultat.Height - 3, 0))
        Assert.Equal(1, suche.C1Suchresultat.Bookmark)
        Assert.True(suche.Visible)
        suche.Dispose()
    End Sub

    <Fact>
    Public Sub The_context_menu_offers_delete_on_a_record_but_not_on_its_type_root()
        Dim key = Neuer_Datensatz("server", "Kontext")
        Oeffnen()
        ' Before the mouse has entered a node, the menu acts on the selected node.
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, key)
        Ereignis(re.ctxMenuTree, "OnOpening", New ComponentModel.CancelEventArgs)
        Assert.Equal(key.ToString, re.TreeStruktur.SelectedNode.Tag.ToString)
        Assert.True(re.ElementLöschenToolStripMenuItem.Enabled)
        ' One case is the type root, found by its text "Server", and the other is the record,
        ' found by its key; delete must be enabled only for the record.
        For Each fall In {New With {.Knoten = CObj("Server"), .Loeschen = False}, New With {.Knoten = CObj(key), .Loeschen = True}}
            Dim node = Finde(re.TreeStruktur.Nodes, fall.Knoten)
            node.EnsureVisible()
            ' Moving the mouse over the node makes the menu act on that node rather than on the
            ' selected one.
            Ereignis(re.TreeStruktur, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, node.Bounds.X + 5, node.Bounds.Y + node.Bounds.Height \ 2, 0))
            Ereignis(re.ctxMenuTree, "OnOpening", New ComponentModel.CancelEventArgs)
            Assert.True(re.NeuesElementToolStripMenuItem.Enabled)
            Assert.Equal(fall.Loeschen, re.ElementLöschenToolStripMenuItem.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub Delete_removes_the_record_and_its_children()
        Dim a = Neuer_Datensatz("berechtigung", "Weg-A")
        Dim b = Neuer_Datensatz("berechtigung", "Weg-B", a)
        Oeffnen()
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, a)
        ' Called directly, it deletes the selected node's record together with its child b.
        re.Delete_Entries()

        ' The count includes only aktiv rows, so it is zero whether the rows were removed or only
        ' made inactive.
        Assert.Equal(0L, CLng(Sql("select count(*) from berechtigung where berechtigungnr in (@p0, @p1) and aktiv", a, b)))
        Assert.Null(Finde(re.TreeStruktur.Nodes, a))
        Assert.Null(Finde(re.TreeStruktur.Nodes, b))
    End Sub

    <Fact>
    Public Sub A_second_window_opens_on_the_requested_record_with_the_saved_size()
        Dim key = Neuer_Datensatz("server", "Zweites Fenster")
        Oeffnen()
        ' These values are stored by the save-size menu item, and the second window must read them
        ' back.
        re.Width = 900
        re.SplitContainer1.SplitterDistance = 260
        re.FensterGrösseSpeichernToolStripMenuItem.PerformClick()

        ' The constructor that takes a key opens the window with that record already selected.
        Dim zweites As New frmUebersichtRE(key) With {.MdiParent = frm}
        zweites.Show()
        Assert.Equal(key.ToString, zweites.TreeStruktur.SelectedNode.Tag.ToString)
        Assert.Equal(900, zweites.Width)
        Assert.Equal(260, zweites.SplitContainer1.SplitterDistance)
    End Sub
End Class
