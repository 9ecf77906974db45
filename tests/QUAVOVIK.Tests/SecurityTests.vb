Imports QUAVOVIK

''' <summary>
''' Security objects: the Objekt-Lister of the main window and the restrictions they carry.
''' </summary>
Public Class SecurityTests
    Implements IDisposable

    Private frm As frmMain

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Bearbeiten was set in the test to a handler that picks frmMain in the frmFormSelector,
        ' and clearing it here stops that handler from carrying over into later tests.
        Bearbeiten = Nothing
        frm.Close()
    End Sub

    <Fact>
    Public Sub The_Objekt_Lister_registers_each_control_once_and_a_restriction_on_one_then_takes_effect()
        Dim nr = Neuer_Mitarbeiter("s" & Guid.NewGuid.ToString("N"))
        frm = Starten()
        Eingabe = "341211"
        Bearbeiten = Sub(f)
                         CType(f, frmFormSelector).ListForms.SelectedItem = "frmMain"
                         f.DialogResult = DialogResult.OK
                     End Sub
        ' Counts the security objects registered for frmMain, and is evaluated after each
        ' Objekt-Lister run.
        Dim anzahl = Function() CLng(Sql("select count(*) from securityobject where securityform = 'frmMain'"))
        Mit_Dialogen(1, Sub() frm.ObjektListerToolStripMenuItem.PerformClick())
        Dim erste = anzahl()
        Mit_Dialogen(1, Sub() frm.ObjektListerToolStripMenuItem.PerformClick())
        Assert.True(erste > 20)
        Assert.Equal(erste, anzahl())
        ' The Objekt-Lister run leaves frmMain.png in the temp folder, which must match the window
        ' size and show more than one colour along its middle row.
        Using bild As New Bitmap(IO.Path.Combine(IO.Path.GetTempPath(), "frmMain.png"))
            Assert.Equal(frm.Size, bild.Size)
            Assert.True(Enumerable.Range(0, bild.Width).Select(Function(x) bild.GetPixel(x, bild.Height \ 2)).Distinct().Count() > 1)
        End Using

        ' Restricts the new employee nr on the ÜberToolStripMenuItem object, using the
        ' securityobjectnr that the Objekt-Lister stored, and then signs in again as nr.
        Sql("insert into securityrestriction select @p0, securityobjectnr from securityobject where securityform = 'frmMain' and securityobjectitem = 'ÜberToolStripMenuItem'", nr)
        Mit_Dialogen(nr, Sub() frm.NeuAnmeldenToolStripMenuItem.PerformClick())
        Assert.False(frm.ÜberToolStripMenuItem.Enabled)
        Assert.True(frm.BeendenToolStripMenuItem.Enabled)
    End Sub
End Class
