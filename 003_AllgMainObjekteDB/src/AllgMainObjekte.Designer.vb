Namespace Global._AllgMainObjekte
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class AllgMainObjekte

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.pnlFelder = New System.Windows.Forms.TableLayoutPanel()
            Me.txtBezeichnung = New System.Windows.Forms.TextBox()
            Me.txtBeschreibung = New System.Windows.Forms.TextBox()
            Me.numSequenz = New System.Windows.Forms.NumericUpDown()
            Me.chkAktiv = New System.Windows.Forms.CheckBox()
            Me.lblTGNummer = New System.Windows.Forms.Label()
            Me.txtTGNummer = New System.Windows.Forms.TextBox()
            Me.lblName = New System.Windows.Forms.Label()
            Me.txtName = New System.Windows.Forms.TextBox()
            Me.lblFunktionsstelle = New System.Windows.Forms.Label()
            Me.txtFunktionsstelle = New System.Windows.Forms.TextBox()
            Me.txtTempBeschreibung = New System.Windows.Forms.TextBox()
            Me.txtUnterlagen = New System.Windows.Forms.TextBox()
            Me.txtBearbeiter = New System.Windows.Forms.TextBox()
            Me.txtKontakt = New System.Windows.Forms.TextBox()
            Me.dtpTermin = New System.Windows.Forms.DateTimePicker()
            Me.btnSpeichern = New System.Windows.Forms.Button()
            Me.lblMutierer = New System.Windows.Forms.Label()
            Me.C1Beziehungen = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
            Me.ctxBeziehungen = New System.Windows.Forms.ContextMenuStrip()
            Me.mnuAnzeigen = New System.Windows.Forms.ToolStripMenuItem("Anzeigen")
            Me.mnuNeuesFenster = New System.Windows.Forms.ToolStripMenuItem("In neuem Fenster anzeigen")
            Me.mnuVerschieben = New System.Windows.Forms.ToolStripMenuItem("Beziehungen verschieben")
            Me.mnuKopieren = New System.Windows.Forms.ToolStripMenuItem("Beziehungen kopieren")
            Me.SuspendLayout()
            '
            'pnlFelder: a label and its field in each row
            '
            Me.pnlFelder.ColumnCount = 2
            Me.pnlFelder.AutoSize = True
            Me.pnlFelder.Dock = System.Windows.Forms.DockStyle.Top
            Me.pnlFelder.Name = "pnlFelder"
            Me.lblTGNummer.Text = "TG-Nummer"
            Me.lblName.Text = "Name"
            Me.lblFunktionsstelle.Text = "Funktionsstelle"
            Me.txtBeschreibung.Multiline = True
            Me.txtBeschreibung.Height = 48
            Me.txtTempBeschreibung.Multiline = True
            Me.txtTempBeschreibung.Height = 36
            Me.numSequenz.Maximum = 100000
            Me.chkAktiv.Text = "Aktiv"
            Me.dtpTermin.ShowCheckBox = True
            Me.dtpTermin.Format = System.Windows.Forms.DateTimePickerFormat.Short
            Me.btnSpeichern.Text = "Speichern"
            Me.btnSpeichern.Name = "btnSpeichern"
            Me.lblMutierer.AutoSize = True
            Me.txtBezeichnung.Name = "txtBezeichnung"
            Dim zeilen As Object(,) = {{"Bezeichnung", Me.txtBezeichnung}, {"Beschreibung", Me.txtBeschreibung}, {"Sequenz", Me.numSequenz},
                {"", Me.chkAktiv}, {Me.lblTGNummer, Me.txtTGNummer}, {Me.lblName, Me.txtName}, {Me.lblFunktionsstelle, Me.txtFunktionsstelle},
                {"Temporäre Berechtigung", Me.txtTempBeschreibung}, {"Unterlagen", Me.txtUnterlagen}, {"Bearbeiter", Me.txtBearbeiter},
                {"Kontakt", Me.txtKontakt}, {"Termin", Me.dtpTermin}, {Me.btnSpeichern, Me.lblMutierer}}
            For i As Integer = 0 To zeilen.GetUpperBound(0)
                Dim beschriftung As System.Windows.Forms.Control = TryCast(zeilen(i, 0), System.Windows.Forms.Control)
                If beschriftung Is Nothing Then beschriftung = New System.Windows.Forms.Label With {.Text = zeilen(i, 0), .AutoSize = True}
                beschriftung.Anchor = System.Windows.Forms.AnchorStyles.Left
                Dim feld As System.Windows.Forms.Control = zeilen(i, 1)
                If Not TypeOf feld Is System.Windows.Forms.Label Then feld.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
                Me.pnlFelder.Controls.Add(beschriftung, 0, i)
                Me.pnlFelder.Controls.Add(feld, 1, i)
            Next
            Me.pnlFelder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150))
            Me.pnlFelder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100))
            '
            'C1Beziehungen
            '
            Me.ctxBeziehungen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAnzeigen, Me.mnuNeuesFenster, Me.mnuVerschieben, Me.mnuKopieren})
            Me.C1Beziehungen.AllowUpdate = False
            Me.C1Beziehungen.AllowDrop = True
            Me.C1Beziehungen.ContextMenuStrip = Me.ctxBeziehungen
            Me.C1Beziehungen.Dock = System.Windows.Forms.DockStyle.Fill
            Me.C1Beziehungen.Name = "C1Beziehungen"
            '
            'AllgMainObjekte
            '
            Me.Controls.Add(Me.C1Beziehungen)
            Me.Controls.Add(Me.pnlFelder)
            Me.Name = "AllgMainObjekte"
            Me.Size = New System.Drawing.Size(674, 376)
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Sub

        Friend WithEvents pnlFelder As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents txtBezeichnung As System.Windows.Forms.TextBox
        Friend WithEvents txtBeschreibung As System.Windows.Forms.TextBox
        Friend WithEvents numSequenz As System.Windows.Forms.NumericUpDown
        Friend WithEvents chkAktiv As System.Windows.Forms.CheckBox
        Friend WithEvents lblTGNummer As System.Windows.Forms.Label
        Friend WithEvents txtTGNummer As System.Windows.Forms.TextBox
        Friend WithEvents lblName As System.Windows.Forms.Label
        Friend WithEvents txtName As System.Windows.Forms.TextBox
        Friend WithEvents lblFunktionsstelle As System.Windows.Forms.Label
        Friend WithEvents txtFunktionsstelle As System.Windows.Forms.TextBox
        Friend WithEvents txtTempBeschreibung As System.Windows.Forms.TextBox
        Friend WithEvents txtUnterlagen As System.Windows.Forms.TextBox
        Friend WithEvents txtBearbeiter As System.Windows.Forms.TextBox
        Friend WithEvents txtKontakt As System.Windows.Forms.TextBox
        Friend WithEvents dtpTermin As System.Windows.Forms.DateTimePicker
        Friend WithEvents btnSpeichern As System.Windows.Forms.Button
        Friend WithEvents lblMutierer As System.Windows.Forms.Label
        Friend WithEvents C1Beziehungen As C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Friend WithEvents ctxBeziehungen As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents mnuAnzeigen As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuNeuesFenster As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuVerschieben As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuKopieren As System.Windows.Forms.ToolStripMenuItem
    End Class
End Namespace
