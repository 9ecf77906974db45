Imports QUAVOVIK
Imports _DataClass

''' <summary>
''' Relations of the shown record in the detail pane of the overview.
''' </summary>
Public Class BeziehungenTests
    Implements IDisposable

    Private frm As frmMain
    Private re As frmUebersichtRE
    Private pane As _AllgMainObjekte.AllgMainObjekte

    Private Sub Oeffnen()
        frm = Starten()
        re = Uebersicht(frm)
        pane = re.AllgMainObjekte1
    End Sub

    ''' <summary>
    ''' Each test calls Oeffnen, so frm is set when xUnit disposes the test instance after the test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Close()
    End Sub

    ''' <summary>
    ''' Selecting the node is what makes the pane show that record, so the grid's DataTable read
    ''' right after holds that record's relations.
    ''' </summary>
    Private Function Liste(ByVal key As Integer) As DataTable
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, key)
        Return CType(pane.C1Beziehungen.DataSource, DataTable)
    End Function

    <Fact>
    Public Sub A_node_dropped_on_the_pane_makes_a_relation_listed_for_both_records()
        Dim p = Neuer_Datensatz("plattform", "Drop-Plattform")
        Dim b = Neuer_Datensatz("berechtigung", "Drop-Recht")
        Oeffnen()
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, b)
        Dim daten = Ziehen(Finde(re.TreeStruktur.Nodes, p), pane, New Point(10, 10))
        ' The drop is only accepted if drag-over first reports Move on the same data object, which
        ' is then passed to the drop.
        Ereignis(pane, "OnDragOver", daten)
        Assert.Equal(DragDropEffects.Move, daten.Effect)
        Ereignis(pane, "OnDragDrop", daten)

        ' The relation is checked from both sides: b lists only p, and p lists b with its type
        ' text.
        Assert.Equal({p}, Liste(b).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID"))))
        Dim andere = Liste(p)
        Assert.Equal(b, CInt(andere.Rows(0)("ID")))
        Assert.Equal("Berechtigung", andere.Rows(0)("Typ"))
    End Sub

    <Fact>
    Public Sub A_relation_with_Key_Umdrehen_stores_its_keys_swapped()
        Dim b = Neuer_Datensatz("berechtigung", "Umdrehen-Recht")
        Dim s = Neuer_Datensatz("server", "Umdrehen-Server")
        Oeffnen()
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, b)
        pane.Add_New_Beziehung(s, DataClass.Struktur_Selectiontype.Server, "Umdrehen-Server", "Berechtigung_Server", True, 1)

        Assert.Equal(1L, CLng(Sql("select count(*) from berechtigung_server where berechtigungnr = @p0 and servernr = @p1", b, s)))
    End Sub

    <Fact>
    Public Sub Selected_relations_are_copied_and_moved_to_another_record_of_the_same_type()
        Dim quelle = Neuer_Datensatz("plattform", "Quelle")
        Dim ziel = Neuer_Datensatz("plattform", "Ziel")
        Dim recht = Neuer_Datensatz("berechtigung", "Recht")
        Oeffnen()
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, quelle)
        pane.Add_New_Beziehung(recht, DataClass.Struktur_Selectiontype.Berechtigung, "Recht", "Plattform_Berechtigung", True, 1)

        pane.C1Beziehungen.Rows(0).Selected = True
        ' The last argument selects the mode. With 2 the source keeps its relation and the target
        ' gets a copy (source 1, target 1). With 1 the relation leaves the source (source 0,
        ' target 2).
        pane.Update_Beziehung(ziel, DataClass.Struktur_Selectiontype.Plattform, pane.C1Beziehungen, 2)
        Assert.Equal(1, Liste(quelle).Rows.Count)
        Assert.Equal(1, Liste(ziel).Rows.Count)

        ' The previous Liste(ziel) left the target shown, so the source is shown again before its
        ' first relation row is selected.
        Liste(quelle)
        pane.C1Beziehungen.Rows(0).Selected = True
        pane.Update_Beziehung(ziel, DataClass.Struktur_Selectiontype.Plattform, pane.C1Beziehungen, 1)
        Assert.Equal(0, Liste(quelle).Rows.Count)
        Assert.Equal(2, Liste(ziel).Rows.Count)
    End Sub

    <Fact>
    Public Sub Sync_hands_Verwaltung_mit_on_to_the_children()
        Dim eltern = Neuer_Datensatz("server", "Eltern-Server")
        Dim kind = Neuer_Datensatz("server", "Kind-Server", eltern)
        Dim vm = Neuer_Datensatz("verwaltung_mit", "Team A")
        Oeffnen()
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, eltern)
        pane.Add_New_Beziehung(vm, DataClass.Struktur_Selectiontype.Verwaltungmit, "Team A", "Verwaltung_Mit_Server", False, 1)
        ' The relation is added to the parent only, so the row found for the child must come from
        ' the sync.
        pane.Sync_Beziehungen(eltern, "Server", re.TreeStruktur)

        Assert.Equal(1L, CLng(Sql("select count(*) from verwaltung_mit_server where servernr = @p0 and verwaltung_mitnr = @p1 and aktiv", kind, vm)))
    End Sub

    <Fact>
    Public Sub The_new_relation_form_links_a_person_with_a_function_post()
        ' Rows are inserted with values in column order, and returning gives the new key straight
        ' from the insert.
        Dim person = CInt(Sql("insert into personal values (nextval('dbkey_seq'), null, 'P', '', 'tgneu', 'Neu', 1, true, now(), now(), 1) returning personalnr"))
        Dim stelle = CInt(Sql("insert into funktionstelle values (nextval('dbkey_seq'), null, 'Stelle', '', 'FS-Neu', 1, true, now(), now(), 1) returning funktionstellenr"))
        Oeffnen()
        Dim f As New _AllgMainObjekte.frmSetNeueBeziehung With {.Sourceid = person, .SourceBezeichnung = "tgneu Neu", .Type = 0, .Mitarbeiternr = 1, .MdiParent = frm}
        f.Show()
        f.cbZiel.SelectedValue = stelle.ToString
        f.btnErstellen.PerformClick()

        Assert.Equal(1L, CLng(Sql("select count(*) from personal_funktionstelle where personalnr = @p0 and funktionstellenr = @p1 and aktiv", person, stelle)))
        ' Besides the stored row, the form's own relation grid must show the function post as its
        ' first row.
        Assert.Equal(stelle, CInt(CType(f.C1Beziehungen.DataSource, DataTable).Rows(0)("ID")))
    End Sub
End Class
