Imports QUAVOVIK

''' <summary>
''' The temporary-permissions screen that Extras opens.
''' </summary>
Public Class TempBerechtigungTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test gets its own freshly started main
    ''' window.
    ''' </summary>
    Private ReadOnly frm As frmMain = Starten()
    Private tb As frmTempBerechtigung

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Close()
    End Sub

    ''' <summary>
    ''' Termin is now plus tage days, so a negative value gives a date in the past; for example, -2
    ''' gives two days ago.
    ''' </summary>
    Private Function Mit_Termin(ByVal tage As Integer) As Integer
        Dim key = Neuer_Datensatz("plattform", "Temp " & tage)
        Sql("insert into tempberechtigung (keyvalue, beschreibung, termin) values (@p0, 'befristet', now() + make_interval(days => @p1))", key, tage)
        Return key
    End Function

    Private Sub Oeffnen()
        frm.TemporäreBerechtigungenToolStripMenuItem.PerformClick()
        ' Last picks the most recently opened window if an earlier one is still open.
        tb = frm.MdiChildren.OfType(Of frmTempBerechtigung).Last()
    End Sub

    Private Function Zeile(ByVal key As Integer) As DataGridViewRow
        ' Compares the Funktionstellenr cell as text. It returns Nothing when the row is filtered
        ' out or removed, which the tests check with Assert.Null.
        Return tb.C1Daten.Rows.Cast(Of DataGridViewRow).SingleOrDefault(Function(r) r.Cells("Funktionstellenr").Value.ToString = key.ToString)
    End Function

    ''' <summary>
    ''' Types into the filter bar above this column, then lets the grid paint its rows.
    ''' </summary>
    Private Sub Filtern(ByVal spalte As String, ByVal text As String)
        ' The filter box for a column is the TextBox whose Tag holds that column's name, and
        ' Single fails if there is not exactly one.
        tb.C1Daten.Controls.OfType(Of TextBox).Single(Function(t) CStr(t.Tag) = spalte).Text = text
        tb.C1Daten.Refresh()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Rows_are_coloured_by_their_Termin_also_after_a_filter_and_Inaktivieren_removes_one()
        ' The termins of +30, +3 and -2 days are meant to give the valid, soon-expiring and
        ' expired colours from the settings.
        Dim gueltig = Mit_Termin(30), bald = Mit_Termin(3), abgelaufen = Mit_Termin(-2)
        Oeffnen()
        ' Clearing the filter first shows and paints all rows before their colours are read.
        Filtern("Funktionstellenr", "")
        Dim s = Global.QUAVOVIK.My.MySettings.Default
        Assert.Equal(ColorTranslator.FromHtml(s.Foreground_gueltig), Zeile(gueltig).DefaultCellStyle.ForeColor)
        Assert.Equal({ColorTranslator.FromHtml(s.Foreground_vor_ablauf), ColorTranslator.FromHtml(s.Background_vor_ablauf)},
                     {Zeile(bald).DefaultCellStyle.ForeColor, Zeile(bald).DefaultCellStyle.BackColor})
        Assert.Equal({ColorTranslator.FromHtml(s.Foreground_abgelaufen), ColorTranslator.FromHtml(s.Background_abgelaufen)},
                     {Zeile(abgelaufen).DefaultCellStyle.ForeColor, Zeile(abgelaufen).DefaultCellStyle.BackColor})
        Assert.Equal("Objekt-Nr.", tb.C1Daten.Columns("Funktionstellenr").Caption)
        ' With the filter down to the expired row alone, the row must still keep its expired
        ' colours.
        Filtern("Funktionstellenr", abgelaufen.ToString)
        Assert.Equal({ColorTranslator.FromHtml(s.Foreground_abgelaufen), ColorTranslator.FromHtml(s.Background_abgelaufen)},
                     {Zeile(abgelaufen).DefaultCellStyle.ForeColor, Zeile(abgelaufen).DefaultCellStyle.BackColor})
        Filtern("Funktionstellenr", "")

        ' Setting Bookmark to the row index makes the expired row the current one, which
        ' Inaktivieren then acts on.
        tb.C1Daten.Bookmark = Zeile(abgelaufen).Index
        ' Antwort Yes answers the confirmation that Inaktivieren asks.
        Antwort = DialogResult.Yes
        Mit_Dialogen(1, Sub() tb.InaktivierenToolStripMenuItem.PerformClick())
        Assert.Null(Zeile(abgelaufen))
        Assert.NotNull(Zeile(bald))
    End Sub

    <Fact>
    Public Sub The_export_writes_the_rows_the_filter_leaves_to_a_workbook_or_else_to_a_delimited_file()
        Dim sichtbar = Mit_Termin(10), versteckt = Mit_Termin(11)
        Oeffnen()
        Filtern("Funktionstellenr", sichtbar.ToString)
        Assert.Null(Zeile(versteckt))
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        ' The same export button is used both times, and only the file extension chosen in
        ' SaveFileDialog1 decides whether a workbook or a delimited file is written.
        For Each endung In {".xlsx", ".csv"}
            tb.SaveFileDialog1.FileName = datei & endung
            Mit_Dialogen(1, Sub() tb.ToolStripButton1.PerformClick())
        Next

        Dim mappe = New XLSLib.clsXLSLib().Get_Excel(datei & ".xlsx", True)
        Dim keys = mappe.Rows.Cast(Of DataRow).Select(Function(r) r("Funktionstellenr").ToString).ToList()
        Assert.Contains(sichtbar.ToString, keys)
        Assert.DoesNotContain(versteckt.ToString, keys)
        Dim zeilen = IO.File.ReadAllLines(datei & ".csv")
        ' The header line starts with the caption "Nr.", followed by a semicolon as the delimiter.
        Assert.StartsWith("Nr.;", zeilen(0))
        ' The key must appear with a semicolon on both sides, so it has to be an inner field of a
        ' row.
        Assert.Contains(zeilen, Function(z) z.Contains(";" & sichtbar & ";"))

        ' Cancel in the save dialog writes nothing, also where a file was chosen before.
        IO.File.Delete(datei & ".csv")
        ' Cancel is the answer to the save dialog, even though FileName still holds the earlier
        ' path; Antwort is set back to Yes before the assertion.
        Antwort = DialogResult.Cancel
        Mit_Dialogen(1, Sub() tb.ToolStripButton1.PerformClick())
        Antwort = DialogResult.Yes
        Assert.False(IO.File.Exists(datei & ".csv"))
    End Sub
End Class
