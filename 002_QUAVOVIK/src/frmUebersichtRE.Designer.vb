<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUebersichtRE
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUebersichtRE))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSBtnQuit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsBtnSuchArt = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ApplikationSucheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStriptxtSuche = New System.Windows.Forms.ToolStripTextBox()
        Me.TSBtnSuche = New System.Windows.Forms.ToolStripButton()
        Me.TSBtnFilterAufheben = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.TSBtnFirst = New System.Windows.Forms.ToolStripButton()
        Me.TSBtnPrevious = New System.Windows.Forms.ToolStripButton()
        Me.TSBtnNext = New System.Windows.Forms.ToolStripButton()
        Me.TSBtnLast = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnReadonly = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchliessenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ctxMenuStripUebersicht = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FensterGrösseSpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenuTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InEinemNeuenFensterÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.KnotenÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KnotenSchliessenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.NeuesElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElementLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportVorbereitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Sync = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeueBeziehungErstellenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TreeStruktur = New DevComponents.AdvTree.AdvTree()
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.AllgMainObjekte1 = New _AllgMainObjekte.AllgMainObjekte()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ctxMenuStripUebersicht.SuspendLayout()
        Me.ctxMenuTree.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.TreeStruktur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBtnQuit, Me.ToolStripSeparator1, Me.TsBtnSuchArt, Me.ToolStriptxtSuche, Me.TSBtnSuche, Me.TSBtnFilterAufheben, Me.ToolStripButton1, Me.TSBtnFirst, Me.TSBtnPrevious, Me.TSBtnNext, Me.TSBtnLast, Me.tsbtnReadonly})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1034, 25)
        Me.ToolStrip1.TabIndex = 7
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TsBtnSuchArt
        '
        Me.TsBtnSuchArt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TsBtnSuchArt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApplikationSucheToolStripMenuItem})
        Me.TsBtnSuchArt.Image = CType(resources.GetObject("TsBtnSuchArt.Image"), System.Drawing.Image)
        Me.TsBtnSuchArt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsBtnSuchArt.Name = "TsBtnSuchArt"
        Me.TsBtnSuchArt.Size = New System.Drawing.Size(59, 22)
        Me.TsBtnSuchArt.Text = "Suchen"
        '
        'ApplikationSucheToolStripMenuItem
        '
        Me.ApplikationSucheToolStripMenuItem.Name = "ApplikationSucheToolStripMenuItem"
        Me.ApplikationSucheToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.ApplikationSucheToolStripMenuItem.Text = "Filtern"
        '
        'ToolStriptxtSuche
        '
        Me.ToolStriptxtSuche.Name = "ToolStriptxtSuche"
        Me.ToolStriptxtSuche.Size = New System.Drawing.Size(227, 25)
        Me.ToolStriptxtSuche.TextBox.MinimumSize = New System.Drawing.Size(227, 0)
        '
        'TSBtnSuche
        '
        Me.TSBtnSuche.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnSuche.Image = CType(resources.GetObject("TSBtnSuche.Image"), System.Drawing.Image)
        Me.TSBtnSuche.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnSuche.Name = "TSBtnSuche"
        Me.TSBtnSuche.Size = New System.Drawing.Size(23, 22)
        Me.TSBtnSuche.Text = "Suchen"
        '
        'TSBtnFilterAufheben
        '
        Me.TSBtnFilterAufheben.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnFilterAufheben.Image = CType(resources.GetObject("TSBtnFilterAufheben.Image"), System.Drawing.Image)
        Me.TSBtnFilterAufheben.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnFilterAufheben.Name = "TSBtnFilterAufheben"
        Me.TSBtnFilterAufheben.Size = New System.Drawing.Size(23, 22)
        Me.TSBtnFilterAufheben.Text = "Filter aufheben"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Suchdialog"
        '
        'TSBtnFirst
        '
        Me.TSBtnFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnFirst.Image = CType(resources.GetObject("TSBtnFirst.Image"), System.Drawing.Image)
        Me.TSBtnFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnFirst.Name = "TSBtnFirst"
        Me.TSBtnFirst.Size = New System.Drawing.Size(23, 22)
        Me.TSBtnFirst.Text = "Erster Datensatz"
        '
        'TSBtnPrevious
        '
        Me.TSBtnPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnPrevious.Image = CType(resources.GetObject("TSBtnPrevious.Image"), System.Drawing.Image)
        Me.TSBtnPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnPrevious.Name = "TSBtnPrevious"
        Me.TSBtnPrevious.Size = New System.Drawing.Size(23, 22)
        Me.TSBtnPrevious.Text = "Vorheriger Datensatz"
        '
        'TSBtnNext
        '
        Me.TSBtnNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnNext.Image = CType(resources.GetObject("TSBtnNext.Image"), System.Drawing.Image)
        Me.TSBtnNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnNext.Name = "TSBtnNext"
        Me.TSBtnNext.Size = New System.Drawing.Size(23, 22)
        Me.TSBtnNext.Text = "Nächster Datensatz"
        '
        'TSBtnLast
        '
        Me.TSBtnLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnLast.Image = CType(resources.GetObject("TSBtnLast.Image"), System.Drawing.Image)
        Me.TSBtnLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnLast.Name = "TSBtnLast"
        Me.TSBtnLast.Size = New System.Drawing.Size(23, 22)
        Me.TSBtnLast.Text = "Letzter Datensatz"
        '
        'tsbtnReadonly
        '
        Me.tsbtnReadonly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnReadonly.Image = CType(resources.GetObject("tsbtnReadonly.Image"), System.Drawing.Image)
        Me.tsbtnReadonly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnReadonly.Name = "tsbtnReadonly"
        Me.tsbtnReadonly.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnReadonly.Text = "ReadonlyButton"
        Me.tsbtnReadonly.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AllowMerge = False
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1034, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SchliessenToolStripMenuItem})
        Me.DateiToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.DateiToolStripMenuItem.Text = "&Datei"
        '
        'SchliessenToolStripMenuItem
        '
        Me.SchliessenToolStripMenuItem.Name = "SchliessenToolStripMenuItem"
        Me.SchliessenToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.SchliessenToolStripMenuItem.Text = "&Schliessen"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "chart-organisation-icon.png")
        Me.ImageList1.Images.SetKeyName(1, "chart-organisation-add-icon.png")
        Me.ImageList1.Images.SetKeyName(2, "Person-Male-Light-icon.png")
        Me.ImageList1.Images.SetKeyName(3, "Actions-user-group-new-icon.png")
        Me.ImageList1.Images.SetKeyName(4, "security-unlock-icon.png")
        Me.ImageList1.Images.SetKeyName(5, "security-unlock-icon_grp.png")
        Me.ImageList1.Images.SetKeyName(6, "rules-icon.png")
        Me.ImageList1.Images.SetKeyName(7, "rules-icon_grp.png")
        Me.ImageList1.Images.SetKeyName(8, "Home-Server-icon.png")
        Me.ImageList1.Images.SetKeyName(9, "Home-Server-icon.png")
        Me.ImageList1.Images.SetKeyName(10, "Maint_1.png")
        Me.ImageList1.Images.SetKeyName(11, "Maint_1.png")
        Me.ImageList1.Images.SetKeyName(12, "Main_2.png")
        Me.ImageList1.Images.SetKeyName(13, "Main_2.png")
        '
        'ctxMenuStripUebersicht
        '
        Me.ctxMenuStripUebersicht.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FensterGrösseSpeichernToolStripMenuItem})
        Me.ctxMenuStripUebersicht.Name = "ContextMenuStrip1"
        Me.ctxMenuStripUebersicht.Size = New System.Drawing.Size(207, 26)
        '
        'FensterGrösseSpeichernToolStripMenuItem
        '
        Me.FensterGrösseSpeichernToolStripMenuItem.Name = "FensterGrösseSpeichernToolStripMenuItem"
        Me.FensterGrösseSpeichernToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.FensterGrösseSpeichernToolStripMenuItem.Text = "Fenster-Grösse speichern"
        '
        'ctxMenuTree
        '
        Me.ctxMenuTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InEinemNeuenFensterÖffnenToolStripMenuItem, Me.ToolStripMenuItem3, Me.KnotenÖffnenToolStripMenuItem, Me.KnotenSchliessenToolStripMenuItem, Me.ToolStripMenuItem1, Me.NeuesElementToolStripMenuItem, Me.ElementLöschenToolStripMenuItem, Me.ToolStripMenuItem2, Me.ExportExcelToolStripMenuItem, Me.ExportVorbereitenToolStripMenuItem, Me.ToolStripMenuItem4, Me.Sync, Me.NeueBeziehungErstellenToolStripMenuItem})
        Me.ctxMenuTree.Name = "ctxMenuTree"
        Me.ctxMenuTree.Size = New System.Drawing.Size(321, 226)
        '
        'InEinemNeuenFensterÖffnenToolStripMenuItem
        '
        Me.InEinemNeuenFensterÖffnenToolStripMenuItem.Name = "InEinemNeuenFensterÖffnenToolStripMenuItem"
        Me.InEinemNeuenFensterÖffnenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.InEinemNeuenFensterÖffnenToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.InEinemNeuenFensterÖffnenToolStripMenuItem.Text = "In einem neuen Fenster öffnen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(317, 6)
        '
        'KnotenÖffnenToolStripMenuItem
        '
        Me.KnotenÖffnenToolStripMenuItem.Name = "KnotenÖffnenToolStripMenuItem"
        Me.KnotenÖffnenToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.KnotenÖffnenToolStripMenuItem.Text = "Knoten öffnen"
        '
        'KnotenSchliessenToolStripMenuItem
        '
        Me.KnotenSchliessenToolStripMenuItem.Name = "KnotenSchliessenToolStripMenuItem"
        Me.KnotenSchliessenToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.KnotenSchliessenToolStripMenuItem.Text = "Knoten schliessen"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(317, 6)
        '
        'NeuesElementToolStripMenuItem
        '
        Me.NeuesElementToolStripMenuItem.Name = "NeuesElementToolStripMenuItem"
        Me.NeuesElementToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NeuesElementToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.NeuesElementToolStripMenuItem.Text = "&Neues Element"
        '
        'ElementLöschenToolStripMenuItem
        '
        Me.ElementLöschenToolStripMenuItem.Name = "ElementLöschenToolStripMenuItem"
        Me.ElementLöschenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ElementLöschenToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.ElementLöschenToolStripMenuItem.Text = "&Element löschen"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(317, 6)
        '
        'ExportExcelToolStripMenuItem
        '
        Me.ExportExcelToolStripMenuItem.Name = "ExportExcelToolStripMenuItem"
        Me.ExportExcelToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.ExportExcelToolStripMenuItem.Text = "Export Excel"
        '
        'ExportVorbereitenToolStripMenuItem
        '
        Me.ExportVorbereitenToolStripMenuItem.Name = "ExportVorbereitenToolStripMenuItem"
        Me.ExportVorbereitenToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.ExportVorbereitenToolStripMenuItem.Text = "Export vorbereiten"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(317, 6)
        '
        'Sync
        '
        Me.Sync.Name = "Sync"
        Me.Sync.Size = New System.Drawing.Size(320, 22)
        Me.Sync.Text = "Sync. Verwaltung durch/mit, Dateneigentümer"
        '
        'NeueBeziehungErstellenToolStripMenuItem
        '
        Me.NeueBeziehungErstellenToolStripMenuItem.Name = "NeueBeziehungErstellenToolStripMenuItem"
        Me.NeueBeziehungErstellenToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.NeueBeziehungErstellenToolStripMenuItem.Text = "Neue Beziehung erstellen"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 49)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeStruktur)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.AllgMainObjekte1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1034, 426)
        Me.SplitContainer1.SplitterDistance = 300
        Me.SplitContainer1.TabIndex = 14
        '
        'TreeStruktur
        '
        Me.TreeStruktur.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.TreeStruktur.AllowDrop = True
        Me.TreeStruktur.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.TreeStruktur.BackgroundStyle.Class = "TreeBorderKey"
        Me.TreeStruktur.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TreeStruktur.ContextMenuStrip = Me.ctxMenuTree
        Me.TreeStruktur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeStruktur.DragDropNodeCopyEnabled = False
        Me.TreeStruktur.HotTracking = True
        Me.TreeStruktur.ImageList = Me.ImageList1
        Me.TreeStruktur.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.TreeStruktur.Location = New System.Drawing.Point(0, 0)
        Me.TreeStruktur.MultiSelect = True
        Me.TreeStruktur.Name = "TreeStruktur"
        Me.TreeStruktur.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.TreeStruktur.NodesConnector = Me.NodeConnector1
        Me.TreeStruktur.NodeStyle = Me.ElementStyle1
        Me.TreeStruktur.NodeStyleSelected = Me.ElementStyle1
        Me.TreeStruktur.PathSeparator = ";"
        Me.TreeStruktur.Size = New System.Drawing.Size(300, 426)
        Me.TreeStruktur.Styles.Add(Me.ElementStyle1)
        Me.TreeStruktur.Styles.Add(Me.ElementStyle2)
        Me.TreeStruktur.TabIndex = 14
        Me.TreeStruktur.Text = "AdvTree1"
        '
        'Node1
        '
        Me.Node1.Expanded = True
        Me.Node1.Name = "Node1"
        Me.Node1.Text = "Node1"
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'AllgMainObjekte1
        '
        Me.AllgMainObjekte1.AllowDrop = True
        Me.AllgMainObjekte1.ConnectionFilename = Nothing
        Me.AllgMainObjekte1.ConnectionString = Nothing
        Me.AllgMainObjekte1.Generic_Event_Handler = Nothing
        Me.AllgMainObjekte1.isDirty = False
        Me.AllgMainObjekte1.KeyValue = 0
        Me.AllgMainObjekte1.Location = New System.Drawing.Point(15, 23)
        Me.AllgMainObjekte1.Mitarbeiternr = 0
        Me.AllgMainObjekte1.Name = "AllgMainObjekte1"
        Me.AllgMainObjekte1.NewEntry = False
        Me.AllgMainObjekte1.Size = New System.Drawing.Size(674, 376)
        Me.AllgMainObjekte1.TabIndex = 0
        Me.AllgMainObjekte1.TargetObjekt = 0
        Me.AllgMainObjekte1.TempFilePath = Nothing
        Me.AllgMainObjekte1.TreeHandle = 0
        Me.AllgMainObjekte1.Type = Nothing
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "Hands-One-Finger-icon.png")
        '
        'ElementStyle2
        '
        Me.ElementStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ElementStyle2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(138, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ElementStyle2.BackColorGradientAngle = 90
        Me.ElementStyle2.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderBottomWidth = 1
        Me.ElementStyle2.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle2.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderLeftWidth = 1
        Me.ElementStyle2.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderRightWidth = 1
        Me.ElementStyle2.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderTopWidth = 1
        Me.ElementStyle2.CornerDiameter = 4
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Description = "Blue"
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.PaddingBottom = 1
        Me.ElementStyle2.PaddingLeft = 1
        Me.ElementStyle2.PaddingRight = 1
        Me.ElementStyle2.PaddingTop = 1
        Me.ElementStyle2.TextColor = System.Drawing.Color.Black
        '
        'frmUebersichtRE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1034, 475)
        Me.ContextMenuStrip = Me.ctxMenuStripUebersicht
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUebersichtRE"
        Me.Text = "Übersicht"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ctxMenuStripUebersicht.ResumeLayout(False)
        Me.ctxMenuTree.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.TreeStruktur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSBtnQuit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsBtnSuchArt As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ApplikationSucheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStriptxtSuche As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSBtnSuche As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnFilterAufheben As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnReadonly As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents DateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchliessenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ctxMenuTree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InEinemNeuenFensterÖffnenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KnotenÖffnenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KnotenSchliessenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NeuesElementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElementLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportVorbereitenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Sync As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeueBeziehungErstellenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxMenuStripUebersicht As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FensterGrösseSpeichernToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeStruktur As DevComponents.AdvTree.AdvTree
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents AllgMainObjekte1 As _AllgMainObjekte.AllgMainObjekte
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
End Class
