Imports QUAVOVIK

''' <summary>
''' The detail pane (003 AllgMainObjekte) as the overview of the started program hosts it.
''' </summary>
Public Class DetailTests
    Implements IDisposable

    ''' <summary>
    ''' The fields initialise in order for each test: start the program, take its overview child,
    ''' then take that child's detail pane. Dispose closes the main form.
    ''' </summary>
    Private ReadOnly frm As frmMain = Starten()
    Private ReadOnly re As frmUebersichtRE = Uebersicht(frm)
    Private ReadOnly pane As _AllgMainObjekte.AllgMainObjekte = re.AllgMainObjekte1

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Close()
    End Sub

    ''' <summary>
    ''' Selecting the root node first gives Add_Entry the root's Tag, so the record is created under
    ''' that type. The helper returns the new key from the pane.
    ''' </summary>
    Private Function Neu_unter(ByVal wurzel As String) As Integer
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, wurzel)
        pane.Add_Entry(re.TreeStruktur.SelectedNode.Tag)
        Return pane.KeyValue
    End Function

    <Fact>
    Public Sub Add_Entry_adds_a_record_that_is_shown_changed_saved_and_read_again_for_Plattform_and_Personal()
        For Each typ In {"Plattform", "Personal"}
            Dim key = Neu_unter(typ)
            Assert.True(key > 0)
            ' The new key gets a node directly below the root of its type.
            Assert.Equal(typ, Finde(re.TreeStruktur.Nodes, key).Parent.Text)

            pane.txtBezeichnung.Text = "Neu " & typ
            ' Personal also needs TGNummer and Name. Its tree text is built from TGNummer and
            ' Name, as the assertion below expects.
            If typ = "Personal" Then
                pane.txtTGNummer.Text = "tg" & key
                pane.txtName.Text = "Meier"
            End If
            ' Editing a text box marks the pane dirty, and a successful save clears the flag.
            Assert.True(pane.isDirty)
            Assert.True(pane.Save_Data())
            Assert.False(pane.isDirty)

            ' Selecting the root empties the pane, so selecting the record again shows its values
            ' reloaded from the database.
            re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, typ)
            Assert.Equal("", pane.txtBezeichnung.Text)
            re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, key)
            Assert.Equal("Neu " & typ, pane.txtBezeichnung.Text)
            Assert.Equal(If(typ = "Personal", "tg" & key & " Meier", "Neu " & typ), Finde(re.TreeStruktur.Nodes, key).Text)
            If typ = "Personal" Then Assert.Equal("Meier", pane.txtName.Text)
        Next
    End Sub

    <Fact>
    Public Sub An_empty_Bezeichnung_is_refused_and_keeps_the_record_selected()
        Dim key = Neu_unter("Server")
        ' With Bezeichnung empty, the mandatory-field check fails and Save_Data returns False
        ' without saving.
        Assert.False(pane.Check_Zwingende_Felder())
        Assert.False(pane.Save_Data())

        ' An attempt to select another node while the record is unsaved leaves the selection on
        ' the new record, whose Tag is still its key.
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, "Berechtigung")
        Assert.Equal(key.ToString, re.TreeStruktur.SelectedNode.Tag.ToString)
        pane.txtBezeichnung.Text = "Server 1"
        Assert.True(pane.Save_Data())
    End Sub

    <Fact>
    Public Sub Delete_Entry_leaves_the_record_inactive_and_removes_its_node()
        ' The record is inserted directly in SQL, so Refresh_Tree must load and select it before
        ' the pane can delete it.
        Dim key = Neuer_Datensatz("plattform", "Weg")
        re.Refresh_Tree(key)
        pane.Delete_Entry(key, key, frm)

        ' The row still exists but is inactive, while its node is gone from the tree.
        Assert.False(CBool(Sql("select aktiv from plattform where plattformnr = @p0", key)))
        Assert.Null(Finde(re.TreeStruktur.Nodes, key))
    End Sub

    <Fact>
    Public Sub A_temporary_permission_saved_in_the_pane_is_read_back_and_listed()
        Dim key = Neuer_Datensatz("berechtigung", "Admin-Recht")
        re.Refresh_Tree(key)
        pane.txtTempBeschreibung.Text = "Befristet"
        pane.txtKontakt.Text = "Hotline"
        pane.dtpTermin.Value = New Date(2030, 5, 1)
        ' The date and its Checked state are both set, as a user does with a checkable date
        ' picker.
        pane.dtpTermin.Checked = True
        Assert.True(pane.Save_Data())

        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, "Berechtigung")
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, key)
        Assert.Equal("Befristet", pane.txtTempBeschreibung.Text)
        Assert.Equal("Hotline", pane.txtKontakt.Text)
        Assert.Equal(New Date(2030, 5, 1), pane.dtpTermin.Value.Date)
        ' Get_Temp_Berechtgungen lists temporary permissions of several data types. The filter
        ' must match exactly one row for this key with type Berechtigung.
        Dim liste = New _DataClass.DataClass().Get_Temp_Berechtgungen()
        Assert.Single(liste.Select("Funktionstellenr = " & key & " and Datatype = 'Berechtigung'"))
    End Sub
End Class
