Imports QUAVOVIK

''' <summary>
''' Reports through the report selection that Auswertungen opens (004).
''' </summary>
Public Class ReportTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts the program. rs holds the report selection form most recently opened by
    ''' Waehlen.
    ''' </summary>
    Private ReadOnly frm As frmMain = Starten()
    Private rs As _FRReporting.FrmReportSelect

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Close()
    End Sub

    ''' <summary>
    ''' A report in the root folder with criteria rows (Bezeichnung, Paramtype, dbfeldname).
    ''' </summary>
    Private Function Neuer_Report(ByVal sql As String, ByVal typ As String, ParamArray kriterien As String()()) As Integer
        ' The report's sql text and sqltype (SQL, VIEW or SP) are stored. Every criterion row
        ' allows the same six operators.
        Dim nr = CInt(Programm.Sql("insert into auswertung (auswertungnr, bezeichnung, beschreibung, sql, sqltype, report) values (nextval('dbkey_seq'), 'Test', 'Testbericht', @p0, @p1, true) returning auswertungnr", sql, typ))
        For i = 0 To kriterien.Length - 1
            ' Each criterion array is Bezeichnung, Paramtype, dbfeldname, and sequenz is its index
            ' starting at 0.
            Programm.Sql("insert into auswertungparameter (auswertungnr, sequenz, bezeichnung, operator, paramtype, dbfeldname) values (@p0, @p1, @p2, '=;<>;<;<=;>;>=', @p3, @p4)",
                         nr, i, kriterien(i)(0), kriterien(i)(1), kriterien(i)(2))
        Next
        Return nr
    End Function

    Private Sub Waehlen(ByVal nr As Integer)
        ' Each click opens a new selection form, so the last MDI child is taken and the report's
        ' node is selected by its key.
        frm.AuswertungenToolStripMenuItem.PerformClick()
        rs = frm.MdiChildren.OfType(Of _FRReporting.FrmReportSelect).Last()
        rs.TreeAuswertungen.SelectedNode = rs.TreeAuswertungen.Nodes.Cast(Of TreeNode).Single(Function(n) n.Tag.ToString = nr.ToString)
    End Sub

    Private Sub Kriterium(ByVal zeile As Integer, ByVal param As String, ByVal op As String, ByVal wert As String)
        ' Controls are found by name plus row number, for example cbparam2 for row 2.
        Dim cb = Function(name As String) CType(rs.Controls.Find(name & zeile, True).Single(), ComboBox)
        ' From row 2 on, the link box of the previous row is set to und, so the criteria are
        ' combined with and.
        If zeile > 1 Then CType(rs.Controls.Find("cbandor" & (zeile - 1), True).Single(), ComboBox).Text = "und"
        cb("cbparam").SelectedItem = param
        cb("cbop").Text = op
        cb("cbvalue").Text = wert
    End Sub

    Private Function Tabelle() As DataTable
        ' The CSV button opens a new frmAuswertung, and the first table of its DataSet is the
        ' result.
        rs.btnAufbereitenCSV.PerformClick()
        Dim aus = frm.MdiChildren.OfType(Of _FRReporting.frmAuswertung).Last()
        Return CType(aus.C1Daten.DataSource, DataSet).Tables(0)
    End Function

    <Fact>
    Public Sub A_report_of_each_SQL_type_returns_only_the_rows_its_criteria_select()
        Dim text = "R" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim treffer = Neuer_Datensatz("plattform", text)
        Neuer_Datensatz("plattform", text & "x")
        ' For the SP case, a database function opens a cursor over plattform and adds a where
        ' clause only when sqlwhere is not empty.
        Programm.Sql("create or replace function rpt_test_plattform(sqlwhere varchar, out rs refcursor) language plpgsql as $$ begin " &
                     "open rs for execute 'select plattformnr, bezeichnung from plattform' || case when sqlwhere <> '' then ' where ' || tsql_where(sqlwhere) else '' end; end $$")
        ' The same criterion runs against a plain SQL text, a view and the function. Each must
        ' return only the exact name match, not the record with the extra x.
        For Each bericht In {({"select plattformnr, bezeichnung from plattform", "SQL"}), ({"select id, bezeichnung from objekte", "VIEW"}), ({"rpt_test_plattform", "SP"})}
            Waehlen(Neuer_Report(bericht(0), bericht(1), {"Name", "VARCHAR", "bezeichnung"}))
            Kriterium(1, "Name", "=", text)
            ' F1 on a criterion without a value list opens nothing.
            Ereignis(rs.cbvalue1, "OnKeyDown", New KeyEventArgs(Keys.F1))
            Dim t = Tabelle()
            Assert.Equal({treffer}, t.Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))))
        Next
    End Sub

    <Fact>
    Public Sub Each_date_operator_selects_the_right_days()
        Dim key = Neuer_Datensatz("plattform", "Daten")
        ' Five times around the criterion day: one second before it, its start, midday, its last
        ' second and the next day's start. So = gives 3, <> 2, < 1, <= 4, > 1 and >= 4.
        For Each termin In {"2026-03-09 23:59:59", "2026-03-10 00:00:00", "2026-03-10 12:00:00", "2026-03-10 23:59:59", "2026-03-11 00:00:00"}
            Programm.Sql("insert into tempberechtigung (keyvalue, termin, aktiv) values (@p0, @p1::timestamp, false)", key, termin)
        Next
        ' Termin compares by day and Objekt limits the rows to this record. Bis uses DATUM+1 on
        ' the same column.
        Dim nr = Neuer_Report("select nrtempberechtigung, termin from tempberechtigung", "SQL", {"Termin", "DATUM", "termin"}, {"Objekt", "INTEGER", "keyvalue"}, {"Bis", "DATUM+1", "termin"})
        Waehlen(nr)
        For Each fall In {({"=", "3"}), ({"<>", "2"}), ({"<", "1"}), ({"<=", "4"}), ({">", "1"}), ({">=", "4"})}
            ' Row 2 keeps rows of other records out of the counts.
            Kriterium(1, "Termin", fall(0), "10.03.2026")
            Kriterium(2, "Objekt", "=", key.ToString)
            Assert.Equal(CInt(fall(1)), Tabelle().Rows.Count)
        Next
        ' With DATUM+1, < the day covers that whole day: the four times before the next day's
        ' start, still limited by row 2.
        Kriterium(1, "Bis", "<", "10.03.2026")
        Assert.Equal(4, Tabelle().Rows.Count)
    End Sub

    ''' <summary>
    ''' F1 in the value box of row 1, a double click on the record's row in frmDataSelect, then
    ''' the user leaves the box.
    ''' </summary>
    Private Sub F1_Auswahl(ByVal key As Integer)
        ' The handler puts the bookmark on the grid row whose first cell is the key and
        ' double-clicks it, as a user picks that record.
        Bearbeiten = Sub(f)
                         Dim auswahl = CType(f, _FRReporting.frmDataSelect).C1Daten
                         auswahl.Bookmark = auswahl.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(0).Value.ToString = key.ToString).Index
                         Ereignis(auswahl, "OnDoubleClick", EventArgs.Empty)
                     End Sub
        ' Mit_Dialogen keeps its timer running while F1 opens the modal frmDataSelect, so
        ' Bearbeiten receives that form.
        Mit_Dialogen(1, Sub() Ereignis(rs.cbvalue1, "OnKeyDown", New KeyEventArgs(Keys.F1)))
        Bearbeiten = Nothing
        ' Leaving the box after the pick runs the box's leave handling, as a user's next action
        ' would.
        Ereignis(rs.cbvalue1, "OnLeave", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub A_value_picked_with_F1_selects_the_same_rows_as_the_same_record_picked_from_the_list()
        Dim text = "F" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim alpha = Neuer_Datensatz("plattform", text & " Alpha")
        Dim beta = Neuer_Datensatz("plattform", text & " Beta")
        Dim gamma = Neuer_Datensatz("plattform", text & " Gamma")
        Dim keys = Function() Tabelle().Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).OrderBy(Function(k) k)
        ' The parameter covers both plattformnr and bezeichnung. feldbezug SP_Plattform gives the
        ' value box the list of Plattform records that F1 and the combo pick from.
        Dim nr = Neuer_Report("select plattformnr, bezeichnung from plattform", "SQL", {"Plattform", "INTEGER;VARCHAR", "plattformnr;bezeichnung"})
        Programm.Sql("update auswertungparameter set feldbezug = 'SP_Plattform' where auswertungnr = @p0", nr)
        Waehlen(nr)
        Kriterium(1, "Plattform", "=", text & " Beta")
        rs.cbvalue1.SelectedIndex = rs.cbvalue1.FindStringExact(text & " Beta")
        ' Picking Beta from the list yields only Beta's row.
        Assert.Equal({beta}, Tabelle().Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))))
        F1_Auswahl(beta)
        Assert.Equal({beta}, Tabelle().Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))))
        ' Choosing row 2's parameter keeps an F1 pick in row 1 mapped to its record.
        Kriterium(2, "Plattform", "=", text & " Gamma")
        ' With oder the result is the union: alpha from the F1 pick in row 1 and gamma from the
        ' list pick in row 2.
        rs.cbandor1.Text = "oder"
        rs.cbvalue2.SelectedIndex = rs.cbvalue2.FindStringExact(text & " Gamma")
        F1_Auswahl(alpha)
        Assert.Equal({alpha, gamma}, keys())

        Eingabe = "F1 Satz"
        ' Save asks for a name through an InputBox, which Mit_Dialogen answers with Eingabe.
        Mit_Dialogen(1, Sub() rs.btnSave.PerformClick())
        rs.Close()
        Waehlen(nr)
        ' Loading the saved set restores both rows. A new F1 pick then replaces row 1 with beta,
        ' which gives beta and gamma.
        rs.ComboboxMAParameter.SelectedIndex = rs.ComboboxMAParameter.FindStringExact("F1 Satz")
        F1_Auswahl(beta)
        Assert.Equal({beta, gamma}, keys())
    End Sub

    <Fact>
    Public Sub A_saved_parameter_set_restores_its_rows_and_the_report_view_shows_titles_and_rows()
        Dim text = "S" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim treffer = Neuer_Datensatz("server", text)
        Dim nr = Neuer_Report("select servernr, bezeichnung from server", "SQL", {"Name", "VARCHAR", "bezeichnung"}, {"Nr", "INTEGER", "servernr"})
        Waehlen(nr)
        Kriterium(1, "Name", "=", text)
        Kriterium(2, "Nr", ">", "0")
        Eingabe = "Mein Satz"
        ' The set is saved under Mein Satz, and the form is closed so that the next Waehlen starts
        ' from a new form.
        Mit_Dialogen(1, Sub() rs.btnSave.PerformClick())
        rs.Close()

        Waehlen(nr)
        rs.ComboboxMAParameter.SelectedIndex = rs.ComboboxMAParameter.FindStringExact("Mein Satz")
        ' The restored set brings back each row's parameter, operator and value, and the und link
        ' between the rows.
        Assert.Equal({"Name", "=", text, "und", "Nr", ">", "0"}, {rs.cbparam1.Text, rs.cbop1.Text, rs.cbvalue1.Text, rs.cbandor1.Text, rs.cbparam2.Text, rs.cbop2.Text, rs.cbvalue2.Text})

        rs.txtTitel2.Text = "Zweite Zeile"
        ' The report view puts the second title line and the criteria text in its header and binds
        ' the same rows the criteria select.
        rs.BtnAufbereitenCR.PerformClick()
        Dim bericht = frm.MdiChildren.OfType(Of _FRReporting.frmcrreporting).Last()
        Assert.Contains("Zweite Zeile", bericht.PreviewControl1.Header.Text)
        Assert.Contains("Name = " & text, bericht.PreviewControl1.Header.Text)
        Assert.Equal({treffer}, CType(bericht.PreviewControl1.Rows.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))))
    End Sub
End Class
