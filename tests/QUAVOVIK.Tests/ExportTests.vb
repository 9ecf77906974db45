Imports QUAVOVIK

''' <summary>
''' Export of records with their relations into the result grid (frmAuswertung) and to Excel.
''' </summary>
Public Class ExportTests
    Implements IDisposable

    ''' <summary>
    ''' Set inside each test after its rows are inserted, so the program loads them when it starts.
    ''' Dispose closes the form only if a test got that far.
    ''' </summary>
    Private frm As frmMain

    Public Sub Dispose() Implements IDisposable.Dispose
        If frm IsNot Nothing Then frm.Close()
    End Sub

    <Fact>
    Public Sub Export_Excel_of_a_person_gives_one_row_per_relation_with_the_persons_texts_and_its_Excel_button_writes_them()
        ' The tgnummer and name of this person are the texts expected in every exported row.
        Dim person = CInt(Sql("insert into personal values (nextval('dbkey_seq'), null, 'P', 'Person', 'tgexp', 'Export', 1, true, now(), now(), 1) returning personalnr"))
        Dim a = Neuer_Datensatz("plattform", "Exp-A")
        Dim b = Neuer_Datensatz("plattform", "Exp-B")
        For Each p In {a, b}
            ' Two links give two export rows, one for each linked Plattform.
            Sql("insert into personal_plattform values (nextval('dbkey_seq'), @p0, @p1, '', 1, true, now(), now(), 1, null)", person, p)
        Next
        frm = Starten()
        Dim re = Uebersicht(frm)
        re.TreeStruktur.SelectedNode = Finde(re.TreeStruktur.Nodes, person)
        ' The export opens frmAuswertung as an MDI child of the main form, where the test finds it
        ' below.
        re.ExportExcelToolStripMenuItem.PerformClick()

        Dim aus = frm.MdiChildren.OfType(Of _FRReporting.frmAuswertung).Single()
        Dim t = CType(aus.C1Daten.DataSource, DataSet).Tables(0)
        ' ID holds the linked Plattform key. Sorting makes the comparison independent of row
        ' order.
        Assert.Equal({a, b}, t.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID"))).OrderBy(Function(x) x))
        For Each r As DataRow In t.Rows
            Assert.Equal(person, CInt(r("Key")))
            Assert.Equal("tgexp", r("UserID"))
            Assert.Equal("Export", r("Name"))
            Assert.Equal("Plattform", r("Typ"))
        Next

        Dim ordner = Globals.clsapplication.sTmp_filepath.Value
        IO.Directory.CreateDirectory(ordner)
        ' Files that existed before the click are excluded, so exactly one new workbook is found
        ' afterwards.
        Dim vorher = IO.Directory.GetFiles(ordner, "*.xls")
        aus.TSBtnExcelExport.PerformClick()
        ' After writing, the result form stays visible and its cursor is back to the default.
        Assert.True(aus.Visible)
        Assert.Equal(Cursors.Default, aus.Cursor)
        Dim gelesen = New XLSLib.clsXLSLib().Get_Excel(IO.Directory.GetFiles(ordner, "*.xls").Except(vorher).Single(), True)
        Assert.Equal(t.Rows.Cast(Of DataRow).Select(Function(r) r("ID").ToString), gelesen.Rows.Cast(Of DataRow).Select(Function(r) r("ID").ToString))
    End Sub

    <Fact>
    Public Sub Spalte_loeschen_removes_the_column_from_the_workbook_the_Excel_button_writes()
        ' A unique temporary folder means the button's output is the only .xls file there.
        Dim ordner = IO.Path.Combine(IO.Path.GetTempPath(), "quavovik-test-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(ordner)
        Dim ds As New DataSet
        Dim t = ds.Tables.Add("Daten")
        t.Columns.Add("Name")
        t.Columns.Add("Geheim")
        t.Columns.Add("Anzahl", GetType(Integer))
        t.Rows.Add("Linux", "x", 3)
        t.Rows.Add("Windows", "y", 5)
        frm = Starten()
        Dim aus As New _FRReporting.frmAuswertung("Test", ds, ordner) With {.MdiParent = frm}
        aus.Show()

        ' Column 1 with row -1 is a click on the header of Geheim, which the following menu item
        ' then removes.
        Ereignis(aus.C1Daten, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(1, -1, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
        aus.SpalteLöschenToolStripMenuItem.PerformClick()
        aus.TSBtnExcelExport.PerformClick()

        Dim datei = IO.Directory.GetFiles(ordner, "*.xls").Single()
        Dim gelesen = New XLSLib.clsXLSLib().Get_Excel(datei, True)
        Assert.Equal({"Name", "Anzahl"}, gelesen.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        ' The workbook is read back as text, so the integer column compares as strings such as
        ' "3".
        Assert.Equal({"Linux", "3"}, gelesen.Rows(0).ItemArray)
        Assert.Equal({"Windows", "5"}, gelesen.Rows(1).ItemArray)
    End Sub
End Class
