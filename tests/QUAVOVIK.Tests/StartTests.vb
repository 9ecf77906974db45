Imports QUAVOVIK

''' <summary>
''' Start, sign-in and permissions of the main window.
''' </summary>
Public Class StartTests
    Implements IDisposable

    Private frm As frmMain

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The cancel test leaves frm already disposed by Starten, so Close is only called on a
        ' live form.
        If frm IsNot Nothing AndAlso Not frm.IsDisposed Then frm.Close()
        ' The user-name test turns showlogin off, and this restores it so the next test starts
        ' with the login again.
        Sql("update applikation set showlogin = true")
    End Sub

    <Fact>
    Public Sub The_login_signs_in_the_chosen_employee_and_opens_the_overview()
        Dim nr = Neuer_Mitarbeiter("login" & Guid.NewGuid.ToString("N"))
        frm = Starten(nr)

        Assert.False(frm.IsDisposed)
        Assert.Equal(nr, Globals.clsmitarbeiter.iMitarbeiternr.Value)
        Assert.Equal("Test", Globals.clsmitarbeiter.sName.Value)
        Assert.Single(frm.MdiChildren.OfType(Of frmUebersichtRE))
        Assert.True(IO.Directory.Exists(Globals.clsapplication.sTmp_filepath.Value))
    End Sub

    <Fact>
    Public Sub Cancelling_the_login_closes_the_program_and_Neu_anmelden_cancelled_keeps_the_employee()
        ' With -1 the started window ends up disposed, which is the closed program that the test
        ' name expects after a cancelled login.
        frm = Starten(-1)
        Assert.True(frm.IsDisposed)

        Dim nr = Neuer_Mitarbeiter("alt" & Guid.NewGuid.ToString("N"))
        frm = Starten(nr)
        ' The same -1 during Neu anmelden must leave the signed-in employee unchanged, as checked
        ' on the next line.
        Mit_Dialogen(-1, Sub() frm.NeuAnmeldenToolStripMenuItem.PerformClick())
        Assert.Equal(nr, Globals.clsmitarbeiter.iMitarbeiternr.Value)
    End Sub

    <Fact>
    Public Sub Without_the_login_the_user_name_finds_the_employee_and_an_unknown_one_gets_message_2()
        ' With showlogin false, Starten has no login, so the employee must be found from the
        ' Windows user name.
        Sql("update applikation set showlogin = false")
        ' Prefixes 'x' to every tgnummer that equals the current user name, ignoring case, so that
        ' no employee matches and the first start fails with the message.
        Sql("update mitarbeiter set tgnummer = 'x' || tgnummer where lower(tgnummer) = lower(@p0)", Environment.UserName)
        ' Cleared so that the assertion sees only the messages from this start.
        Meldungen.Clear()
        frm = Starten()
        Assert.True(frm.IsDisposed)
        Assert.Equal({"Für Ihren Windows-Benutzer ist kein Mitarbeiter erfasst."}, Meldungen)

        ' The upper-cased name must still be found on the next start, so the lookup has to ignore
        ' case.
        Dim nr = Neuer_Mitarbeiter(Environment.UserName.ToUpper)
        frm = Starten()
        Assert.False(frm.IsDisposed)
        Assert.Equal(nr, Globals.clsmitarbeiter.iMitarbeiternr.Value)
        Assert.False(frm.NeuAnmeldenToolStripMenuItem.Visible)
        ' Prefixes 'x' to this employee's tgnummer, so it no longer matches the Windows user in
        ' later runs or tests.
        Sql("update mitarbeiter set tgnummer = 'x' || tgnummer where mitarbeiternr = @p0", nr)
    End Sub

    <Fact>
    Public Sub Set_Form_Security_disables_a_restricted_menu_item_only_for_that_employee()
        Dim gesperrt = Neuer_Mitarbeiter("g" & Guid.NewGuid.ToString("N"))
        Dim frei = Neuer_Mitarbeiter("f" & Guid.NewGuid.ToString("N"))
        ' The returning clause gives back the new key, which is needed both for the restriction
        ' and for the cleanup at the end.
        Dim objekt = Sql("insert into securityobject (securityobjectnr, securityform, securityobjecttype, securityobject, securityobjectitem, aktiv) " &
                         "values (nextval('dbkey_seq'), 'frmMain', 'toolstripmenuitem', 'MenuStrip1', 'TemporäreBerechtigungenToolStripMenuItem', true) returning securityobjectnr")
        Sql("insert into securityrestriction values (@p0, @p1)", gesperrt, objekt)

        frm = Starten(gesperrt)
        Assert.False(frm.TemporäreBerechtigungenToolStripMenuItem.Enabled)
        ' An item without a restriction stays enabled, so only the listed object is affected.
        Assert.True(frm.MassenMutationenToolStripMenuItem.Enabled)

        ' Signing in again as the unrestricted employee must enable the item again, so the
        ' restriction is not left over from the previous sign-in.
        Mit_Dialogen(frei, Sub() frm.NeuAnmeldenToolStripMenuItem.PerformClick())
        Assert.True(frm.TemporäreBerechtigungenToolStripMenuItem.Enabled)
        ' Restriction rows are deleted before the object they name.
        Sql("delete from securityrestriction where securityobjectnr = @p0", objekt)
        Sql("delete from securityobject where securityobjectnr = @p0", objekt)
    End Sub
End Class
