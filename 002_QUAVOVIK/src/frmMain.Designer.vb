<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeuAnmeldenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÜbersichtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuswertungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FensterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KaskadierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VertikalTeilenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HorizontalTeilenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExtrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersonalExcelVerarbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MassenMutationenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TemporäreBerechtigungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SystemAdministrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObjektListerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ÜberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSBtnQuit = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.ToolStripMenuItem3, Me.ÜbersichtToolStripMenuItem, Me.AuswertungenToolStripMenuItem, Me.ExtrasToolStripMenuItem, Me.FensterToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.MdiWindowListItem = Me.FensterToolStripMenuItem
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(990, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BeendenToolStripMenuItem, Me.NeuAnmeldenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.DateiToolStripMenuItem.Text = "&Datei"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.BeendenToolStripMenuItem.Text = "&Beenden"
        '
        'NeuAnmeldenToolStripMenuItem
        '
        Me.NeuAnmeldenToolStripMenuItem.Name = "NeuAnmeldenToolStripMenuItem"
        Me.NeuAnmeldenToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.NeuAnmeldenToolStripMenuItem.Text = "&Neu anmelden"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(69, 20)
        Me.ToolStripMenuItem3.Text = "&Übersicht"
        '
        'ÜbersichtToolStripMenuItem
        '
        Me.ÜbersichtToolStripMenuItem.Name = "ÜbersichtToolStripMenuItem"
        Me.ÜbersichtToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.ÜbersichtToolStripMenuItem.Text = "&Übersicht"
        Me.ÜbersichtToolStripMenuItem.Visible = False
        '
        'AuswertungenToolStripMenuItem
        '
        Me.AuswertungenToolStripMenuItem.Name = "AuswertungenToolStripMenuItem"
        Me.AuswertungenToolStripMenuItem.Size = New System.Drawing.Size(96, 20)
        Me.AuswertungenToolStripMenuItem.Text = "&Auswertungen"
        '
        'FensterToolStripMenuItem
        '
        Me.FensterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KaskadierenToolStripMenuItem, Me.VertikalTeilenToolStripMenuItem, Me.HorizontalTeilenToolStripMenuItem, Me.ToolStripSeparator1})
        Me.FensterToolStripMenuItem.Name = "FensterToolStripMenuItem"
        Me.FensterToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.FensterToolStripMenuItem.Tag = ""
        Me.FensterToolStripMenuItem.Text = "&Fenster"
        '
        'KaskadierenToolStripMenuItem
        '
        Me.KaskadierenToolStripMenuItem.Name = "KaskadierenToolStripMenuItem"
        Me.KaskadierenToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.KaskadierenToolStripMenuItem.Tag = ""
        Me.KaskadierenToolStripMenuItem.Text = "&Kaskadieren"
        '
        'VertikalTeilenToolStripMenuItem
        '
        Me.VertikalTeilenToolStripMenuItem.Name = "VertikalTeilenToolStripMenuItem"
        Me.VertikalTeilenToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.VertikalTeilenToolStripMenuItem.Tag = ""
        Me.VertikalTeilenToolStripMenuItem.Text = "&Vertikal teilen"
        '
        'HorizontalTeilenToolStripMenuItem
        '
        Me.HorizontalTeilenToolStripMenuItem.Name = "HorizontalTeilenToolStripMenuItem"
        Me.HorizontalTeilenToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.HorizontalTeilenToolStripMenuItem.Tag = ""
        Me.HorizontalTeilenToolStripMenuItem.Text = "&Horizontal teilen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(158, 6)
        '
        'ExtrasToolStripMenuItem
        '
        Me.ExtrasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PersonalExcelVerarbeitenToolStripMenuItem, Me.MassenMutationenToolStripMenuItem, Me.ToolStripMenuItem1, Me.TemporäreBerechtigungenToolStripMenuItem, Me.SystemAdministrationToolStripMenuItem, Me.ObjektListerToolStripMenuItem, Me.ToolStripMenuItem2, Me.ÜberToolStripMenuItem})
        Me.ExtrasToolStripMenuItem.Name = "ExtrasToolStripMenuItem"
        Me.ExtrasToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.ExtrasToolStripMenuItem.Text = "&Extras"
        '
        'PersonalExcelVerarbeitenToolStripMenuItem
        '
        Me.PersonalExcelVerarbeitenToolStripMenuItem.Name = "PersonalExcelVerarbeitenToolStripMenuItem"
        Me.PersonalExcelVerarbeitenToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.PersonalExcelVerarbeitenToolStripMenuItem.Text = "Personal-Excel verarbeiten"
        '
        'MassenMutationenToolStripMenuItem
        '
        Me.MassenMutationenToolStripMenuItem.Name = "MassenMutationenToolStripMenuItem"
        Me.MassenMutationenToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.MassenMutationenToolStripMenuItem.Text = "&Massen-Mutationen"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(214, 6)
        '
        'TemporäreBerechtigungenToolStripMenuItem
        '
        Me.TemporäreBerechtigungenToolStripMenuItem.Name = "TemporäreBerechtigungenToolStripMenuItem"
        Me.TemporäreBerechtigungenToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.TemporäreBerechtigungenToolStripMenuItem.Text = "Temporäre Berechtigungen"
        '
        'SystemAdministrationToolStripMenuItem
        '
        Me.SystemAdministrationToolStripMenuItem.Name = "SystemAdministrationToolStripMenuItem"
        Me.SystemAdministrationToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SystemAdministrationToolStripMenuItem.Text = "&System-Administration"
        '
        'ObjektListerToolStripMenuItem
        '
        Me.ObjektListerToolStripMenuItem.Name = "ObjektListerToolStripMenuItem"
        Me.ObjektListerToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ObjektListerToolStripMenuItem.Text = "Objekt-Lister"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(214, 6)
        '
        'ÜberToolStripMenuItem
        '
        Me.ÜberToolStripMenuItem.Name = "ÜberToolStripMenuItem"
        Me.ÜberToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ÜberToolStripMenuItem.Text = "Über..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBtnQuit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(990, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TSBtnQuit
        '
        Me.TSBtnQuit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnQuit.Image = CType(resources.GetObject("TSBtnQuit.Image"), System.Drawing.Image)
        Me.TSBtnQuit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnQuit.Name = "TSBtnQuit"
        Me.TSBtnQuit.Size = New System.Drawing.Size(23, 22)
        Me.TSBtnQuit.Text = "ToolStripButton1"
        Me.TSBtnQuit.ToolTipText = "Anwendung beenden"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 518)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "QUAVOVIK"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents DateiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ÜbersichtToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AuswertungenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExtrasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SystemAdministrationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSBtnQuit As ToolStripButton
    Friend WithEvents BeendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NeuAnmeldenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ObjektListerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ÜberToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PersonalExcelVerarbeitenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents FensterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents KaskadierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VertikalTeilenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HorizontalTeilenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TemporäreBerechtigungenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MassenMutationenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
End Class
