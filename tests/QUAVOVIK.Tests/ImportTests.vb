Imports QUAVOVIK
Imports System.Reflection

''' <summary>
''' The Excel import of Extras: Personal-Excel verarbeiten and Massen-Mutationen.
''' </summary>
Public Class ImportTests
    Implements IDisposable

    ''' <summary>
    ''' The program starts once per test. Dispose clears the module-wide Bearbeiten so that one
    ''' test's form handler cannot act in the next test, then closes the main form.
    ''' </summary>
    Private ReadOnly frm As frmMain = Starten()

    Public Sub Dispose() Implements IDisposable.Dispose
        Bearbeiten = Nothing
        frm.Close()
    End Sub

    ''' <summary>
    ''' The import of one file, as Import_Excel does it once the file is chosen.
    ''' </summary>
    Private Function Laden(ByVal datei As String) As clsExcelImport
        Dim imp As New clsExcelImport
        ' FillDataTableFromText is private, so it is called through reflection with the file path.
        ' It fills the object's import data.
        GetType(clsExcelImport).GetMethod("FillDataTableFromText", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(imp, {datei})
        Return imp
    End Function

    Private Function Daten(ByVal imp As clsExcelImport) As DataTable
        ' Importdata is a private DataSet field, and its first table holds the parsed rows.
        Return CType(GetType(clsExcelImport).GetField("Importdata", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(imp), DataSet).Tables(0)
    End Function

    Private Function Csv(ParamArray zeilen() As String) As String
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".csv")
        ' Each argument becomes one line, written in the system default encoding. Callers separate
        ' the fields with semicolons.
        IO.File.WriteAllLines(datei, zeilen, System.Text.Encoding.Default)
        Return datei
    End Function

    ''' <summary>
    ''' Runs the update and gives the log of frmDatenverarbeitung.
    ''' </summary>
    Private Function Protokoll(ByVal lauf As Action) As String
        ' Mitarbeiter 1 answers any login and message boxes are closed. The log text comes from
        ' the most recently opened frmDatenverarbeitung.
        Mit_Dialogen(1, lauf)
        Return Application.OpenForms.OfType(Of frmDatenverarbeitung).Last().txtResult.Text
    End Function

    Private Function Stelle(ByVal funktionsstelle As String) As Integer
        ' Inserts an active Funktionstelle whose code is the given text and returns its key.
        Return CInt(Sql("insert into funktionstelle values (nextval('dbkey_seq'), null, 'Stelle', '', @p0, 1, true, now(), now(), 1) returning funktionstellenr", funktionsstelle))
    End Function

    <Fact>
    Public Sub A_csv_file_and_an_xlsx_workbook_give_the_same_table()
        Dim zeilen = {{"TGNummer", "Name", "Funktionsstelle", "Bezeichnung", "Mutationsart"}, {"u1", "Muster", "FS1", "Stelle", "E"}}
        ' Excel automation builds the same header and data row as the CSV below and saves them as
        ' an xlsx workbook.
        Dim excel As New Microsoft.Office.Interop.Excel.Application
        excel.Workbooks.Add()
        For r = 0 To 1
            For c = 0 To 4
                excel.Cells(r + 1, c + 1) = zeilen(r, c)
            Next
        Next
        Dim mappe = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".xlsx")
        excel.ActiveWorkbook.SaveAs(mappe)

        Dim ausCsv = Daten(Laden(Csv("TGNummer;Name;Funktionsstelle;Bezeichnung;Mutationsart", "u1;Muster;FS1;Stelle;E")))
        Dim ausXlsx = Daten(Laden(mappe))
        For Each t In {ausCsv, ausXlsx}
            ' In both files the first line becomes the column names and the second line the only
            ' data row.
            Assert.Equal({"TGNummer", "Name", "Funktionsstelle", "Bezeichnung", "Mutationsart"}, t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
            Assert.Equal({"u1", "Muster", "FS1", "Stelle", "E"}, t.Rows.Cast(Of DataRow).Single().ItemArray)
        Next
    End Sub

    <Fact>
    Public Sub A_person_row_creates_the_person_with_its_post_and_an_unknown_post_is_logged_as_error()
        ' Random suffixes keep the post code and TG number unique in the shared database across
        ' runs.
        Dim fs = "FS" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim post = Stelle(fs)
        Dim tg = "t" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The first row names the created post. The second row names a post that does not exist
        ' and should produce the NOK line.
        Dim imp = Laden(Csv("TG;Name;FS;Text;Art", tg & ";Neumann;" & fs & ";;E", tg & "x;Fehler;GIBTSNICHT;;E"))
        Dim log = Protokoll(Sub() imp.Update_Data())

        Assert.Contains("OK: " & tg & ": Funktionsstelle " & fs & " zugeordnet", log)
        Assert.Contains("NOK: " & tg & "x: Funktionsstelle GIBTSNICHT unbekannt", log)
        ' Exactly one active link from the newly created person to the post must exist.
        Assert.Equal(1L, CLng(Sql("select count(*) from personal p join personal_funktionstelle b on b.personalnr = p.personalnr " &
                                  "where p.tgnummer = @p0 and p.name = 'Neumann' and b.funktionstellenr = @p1 and b.aktiv", tg, post)))
    End Sub

    <Fact>
    Public Sub A_Multiple_result_applies_the_posts_chosen_in_frmUpdate_and_a_Mutation_renames_the_person()
        Dim alt = Stelle("FA" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Dim fsNeu = "FN" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim neu = Stelle(fsNeu)
        Dim tg = "m" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The person starts with an active link to the old post before the M row with the new post
        ' is imported.
        Dim person = CInt(Sql("insert into personal values (nextval('dbkey_seq'), null, 'Alt', '', @p0, 'Alt', 1, true, now(), now(), 1) returning personalnr", tg))
        Dim altzuordnung = CInt(Sql("insert into personal_funktionstelle values (nextval('dbkey_seq'), @p0, @p1, '', 1, true, now(), now(), 1, null) returning personal_funktionstellenr", person, alt))
        ' When frmUpdate opens, this unchecks its first list item, checks its last one and
        ' confirms with OK. The asserts expect the old post inactive and the new post as the only
        ' active link.
        Bearbeiten = Sub(f)
                         Dim auswahl = CType(f, frmUpdate).clb
                         auswahl.SetItemChecked(0, False)
                         auswahl.SetItemChecked(auswahl.Items.Count - 1, True)
                         f.DialogResult = DialogResult.OK
                     End Sub
        Dim log = Protokoll(Sub() Laden(Csv("TG;Name;FS;Text;Art", tg & ";Wechsel;" & fsNeu & ";;M")).Update_Data())

        Assert.Contains("Manueller Abgleich durchgeführt", log)
        ' concat renders the boolean as f, so the old link keeps its post but is inactive.
        Assert.Equal(alt & ":f", Sql("select concat(funktionstellenr, ':', aktiv) from personal_funktionstelle where personal_funktionstellenr = @p0", altzuordnung))
        Assert.Equal({neu}, CStr(Sql("select string_agg(funktionstellenr::text, ',') from personal_funktionstelle where personalnr = @p0 and aktiv", person)).Split(","c).Select(AddressOf Integer.Parse))
        ' Both name and bezeichnung take the imported name Wechsel.
        Assert.Equal("Wechsel Wechsel", Sql("select name || ' ' || bezeichnung from personal where personalnr = @p0", person))
    End Sub

    <Fact>
    Public Sub A_mass_mutation_changes_its_target_and_a_bad_command_is_logged_as_error()
        Dim key = Neuer_Datensatz("server", "Vorher")
        ' The first column is the command and the others its arguments. BEZEICHNUNG takes a key
        ' and a new text, and LOESCHEN is not a known command.
        Dim imp = Laden(Csv("cmd;f1;f2", "BEZEICHNUNG;" & key & ";Nachher", "LOESCHEN;" & key))
        Dim log = Protokoll(Sub() imp.Update_MassenData())

        ' The known command is applied even though a later row fails and is logged.
        Assert.Equal("Nachher", Sql("select bezeichnung from server where servernr = @p0", key))
        Assert.Contains("NOK: Befehl LOESCHEN unbekannt", log)
    End Sub
End Class
