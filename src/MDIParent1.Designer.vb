Partial Class MDIParent1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIParent1))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadNetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NetzSpeichernUnterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenfilesVerkettenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenfileReduzierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenFileFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.LF1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LF2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LF3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LF4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LF5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LF6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LF7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LF8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LF9ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LF10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenblattToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KennungenDeaktivierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalyseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParameterSetzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatenverlaufToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrossCorrelationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptimaleEingaengeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatenUnterbrechungenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TotzeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ParameterGlaettenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NetztrainingMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.LernparameterSetzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LernvorgangStartenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.InputOptimierungslaufToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataReconciliationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrognoseLernsetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrognosePatFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrognoseValidationsetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.AusreisserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinflussanalyseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinflussplotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutodokuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MischpultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptimierungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersuchsplanungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DynaSimToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.BatchdateiErzeugenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EAI_ManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiNetzAnwendungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataReconciliationAnwendungÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnlineAnwendungÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClosedLoopSimuMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.NeueMultinetzanwendungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultinetzanwendungÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.NeuesUsermoduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsermoduleÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HandbuchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ExcelToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.LoadNetToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.KennungenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.AnalyseToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ParameterSetzenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LernParameterToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.StartLernenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.TestSetToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.AusreisserToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.EinflussAnalyseToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.EinflussPlotToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.AutoDokuToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.MischPultToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OptimierungToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.VersuchsplanungToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DynaSimToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.HandbuchToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ManualToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.NetztrainingMenu, Me.ViewMenu, Me.ToolsMenu, Me.MultiNetzAnwendungenToolStripMenuItem, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip.Size = New System.Drawing.Size(1108, 31)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelToolStripMenuItem, Me.OpenToolStripMenuItem, Me.LoadNetToolStripMenuItem, Me.NetzSpeichernUnterToolStripMenuItem, Me.DatenfilesVerkettenToolStripMenuItem, Me.DatenfileReduzierenToolStripMenuItem, Me.DatenFileFilterToolStripMenuItem, Me.ToolStripSeparator3, Me.NewToolStripMenuItem, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator4, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintSetupToolStripMenuItem, Me.ToolStripSeparator5, Me.LF1ToolStripMenuItem, Me.LF2ToolStripMenuItem, Me.LF3ToolStripMenuItem, Me.LF4ToolStripMenuItem, Me.LF5ToolStripMenuItem, Me.LF6ToolStripMenuItem, Me.LF7ToolStripMenuItem, Me.LF8ToolStripMenuItem, Me.LF9ToolStripMenuItem, Me.LF10ToolStripMenuItem, Me.ToolStripSeparator19, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(62, 27)
        Me.FileMenu.Text = "&Datei"
        '
        'ExcelToolStripMenuItem
        '
        Me.ExcelToolStripMenuItem.Image = CType(resources.GetObject("ExcelToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExcelToolStripMenuItem.Name = "ExcelToolStripMenuItem"
        Me.ExcelToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.ExcelToolStripMenuItem.Text = "Datenvorverarbeitung (Excel)"
        Me.ExcelToolStripMenuItem.Visible = False
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.OpenToolStripMenuItem.Text = "&Datenfile öffnen"
        '
        'LoadNetToolStripMenuItem
        '
        Me.LoadNetToolStripMenuItem.Image = CType(resources.GetObject("LoadNetToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LoadNetToolStripMenuItem.Name = "LoadNetToolStripMenuItem"
        Me.LoadNetToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LoadNetToolStripMenuItem.Text = "Netz laden"
        '
        'NetzSpeichernUnterToolStripMenuItem
        '
        Me.NetzSpeichernUnterToolStripMenuItem.Image = CType(resources.GetObject("NetzSpeichernUnterToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NetzSpeichernUnterToolStripMenuItem.Name = "NetzSpeichernUnterToolStripMenuItem"
        Me.NetzSpeichernUnterToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.NetzSpeichernUnterToolStripMenuItem.Text = "Netz speichern unter"
        '
        'DatenfilesVerkettenToolStripMenuItem
        '
        Me.DatenfilesVerkettenToolStripMenuItem.Name = "DatenfilesVerkettenToolStripMenuItem"
        Me.DatenfilesVerkettenToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.DatenfilesVerkettenToolStripMenuItem.Text = "Datenfiles verketten"
        '
        'DatenfileReduzierenToolStripMenuItem
        '
        Me.DatenfileReduzierenToolStripMenuItem.Name = "DatenfileReduzierenToolStripMenuItem"
        Me.DatenfileReduzierenToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.DatenfileReduzierenToolStripMenuItem.Text = "Datenfile reduzieren"
        '
        'DatenFileFilterToolStripMenuItem
        '
        Me.DatenFileFilterToolStripMenuItem.Name = "DatenFileFilterToolStripMenuItem"
        Me.DatenFileFilterToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.DatenFileFilterToolStripMenuItem.Text = "Datenfile filtern"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(311, 6)
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.NewToolStripMenuItem.Text = "&Neu"
        Me.NewToolStripMenuItem.Visible = False
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.SaveToolStripMenuItem.Text = "& Netz Speichern unter"
        Me.SaveToolStripMenuItem.Visible = False
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.SaveAsToolStripMenuItem.Text = "Speichern &unter"
        Me.SaveAsToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(311, 6)
        Me.ToolStripSeparator4.Visible = False
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.PrintToolStripMenuItem.Text = "&Drucken"
        Me.PrintToolStripMenuItem.Visible = False
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.PrintPreviewToolStripMenuItem.Text = "&Seitenansicht"
        Me.PrintPreviewToolStripMenuItem.Visible = False
        '
        'PrintSetupToolStripMenuItem
        '
        Me.PrintSetupToolStripMenuItem.Name = "PrintSetupToolStripMenuItem"
        Me.PrintSetupToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.PrintSetupToolStripMenuItem.Text = "Druckeinrichtung"
        Me.PrintSetupToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(311, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'LF1ToolStripMenuItem
        '
        Me.LF1ToolStripMenuItem.Name = "LF1ToolStripMenuItem"
        Me.LF1ToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LF1ToolStripMenuItem.Text = "LF1"
        Me.LF1ToolStripMenuItem.Visible = False
        '
        'LF2ToolStripMenuItem
        '
        Me.LF2ToolStripMenuItem.Name = "LF2ToolStripMenuItem"
        Me.LF2ToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LF2ToolStripMenuItem.Text = "LF2"
        Me.LF2ToolStripMenuItem.Visible = False
        '
        'LF3ToolStripMenuItem
        '
        Me.LF3ToolStripMenuItem.Name = "LF3ToolStripMenuItem"
        Me.LF3ToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LF3ToolStripMenuItem.Text = "LF3"
        Me.LF3ToolStripMenuItem.Visible = False
        '
        'LF4ToolStripMenuItem
        '
        Me.LF4ToolStripMenuItem.Name = "LF4ToolStripMenuItem"
        Me.LF4ToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LF4ToolStripMenuItem.Text = "LF4"
        Me.LF4ToolStripMenuItem.Visible = False
        '
        'LF5ToolStripMenuItem
        '
        Me.LF5ToolStripMenuItem.Name = "LF5ToolStripMenuItem"
        Me.LF5ToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LF5ToolStripMenuItem.Text = "LF5"
        Me.LF5ToolStripMenuItem.Visible = False
        '
        'LF6ToolStripMenuItem
        '
        Me.LF6ToolStripMenuItem.Name = "LF6ToolStripMenuItem"
        Me.LF6ToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LF6ToolStripMenuItem.Text = "LF6"
        Me.LF6ToolStripMenuItem.Visible = False
        '
        'LF7ToolStripMenuItem
        '
        Me.LF7ToolStripMenuItem.Name = "LF7ToolStripMenuItem"
        Me.LF7ToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LF7ToolStripMenuItem.Text = "LF7"
        Me.LF7ToolStripMenuItem.Visible = False
        '
        'LF8ToolStripMenuItem
        '
        Me.LF8ToolStripMenuItem.Name = "LF8ToolStripMenuItem"
        Me.LF8ToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LF8ToolStripMenuItem.Text = "LF8"
        Me.LF8ToolStripMenuItem.Visible = False
        '
        'LF9ToolStripMenuItem
        '
        Me.LF9ToolStripMenuItem.Name = "LF9ToolStripMenuItem"
        Me.LF9ToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LF9ToolStripMenuItem.Text = "LF9"
        Me.LF9ToolStripMenuItem.Visible = False
        '
        'LF10ToolStripMenuItem
        '
        Me.LF10ToolStripMenuItem.Name = "LF10ToolStripMenuItem"
        Me.LF10ToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.LF10ToolStripMenuItem.Text = "LF10"
        Me.LF10ToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(311, 6)
        Me.ToolStripSeparator19.Visible = False
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(314, 28)
        Me.ExitToolStripMenuItem.Text = "&Beenden"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatenblattToolStripMenuItem, Me.KennungenDeaktivierenToolStripMenuItem, Me.AnalyseToolStripMenuItem, Me.ParameterSetzenToolStripMenuItem, Me.ToolStripSeparator6, Me.DatenverlaufToolStripMenuItem, Me.CrossCorrelationsToolStripMenuItem, Me.OptimaleEingaengeToolStripMenuItem, Me.ToolStripSeparator14, Me.DatenUnterbrechungenMenuItem, Me.TotzeitenToolStripMenuItem, Me.ToolStripSeparator18, Me.ParameterGlaettenToolStripMenuItem, Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator7, Me.SelectAllToolStripMenuItem})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(124, 27)
        Me.EditMenu.Text = "Datenanalyse"
        '
        'DatenblattToolStripMenuItem
        '
        Me.DatenblattToolStripMenuItem.Name = "DatenblattToolStripMenuItem"
        Me.DatenblattToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.DatenblattToolStripMenuItem.Text = "Datenblatt"
        '
        'KennungenDeaktivierenToolStripMenuItem
        '
        Me.KennungenDeaktivierenToolStripMenuItem.Image = CType(resources.GetObject("KennungenDeaktivierenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.KennungenDeaktivierenToolStripMenuItem.Name = "KennungenDeaktivierenToolStripMenuItem"
        Me.KennungenDeaktivierenToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.KennungenDeaktivierenToolStripMenuItem.Text = "Kennungen deaktivieren"
        '
        'AnalyseToolStripMenuItem
        '
        Me.AnalyseToolStripMenuItem.Image = CType(resources.GetObject("AnalyseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnalyseToolStripMenuItem.Name = "AnalyseToolStripMenuItem"
        Me.AnalyseToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.AnalyseToolStripMenuItem.Text = "Analyse"
        '
        'ParameterSetzenToolStripMenuItem
        '
        Me.ParameterSetzenToolStripMenuItem.Image = CType(resources.GetObject("ParameterSetzenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ParameterSetzenToolStripMenuItem.Name = "ParameterSetzenToolStripMenuItem"
        Me.ParameterSetzenToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.ParameterSetzenToolStripMenuItem.Text = "Parameter setzen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(268, 6)
        '
        'DatenverlaufToolStripMenuItem
        '
        Me.DatenverlaufToolStripMenuItem.Name = "DatenverlaufToolStripMenuItem"
        Me.DatenverlaufToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.DatenverlaufToolStripMenuItem.Text = "Datenverlauf"
        '
        'CrossCorrelationsToolStripMenuItem
        '
        Me.CrossCorrelationsToolStripMenuItem.Name = "CrossCorrelationsToolStripMenuItem"
        Me.CrossCorrelationsToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.CrossCorrelationsToolStripMenuItem.Text = "Cross-Correlations"
        '
        'OptimaleEingaengeToolStripMenuItem
        '
        Me.OptimaleEingaengeToolStripMenuItem.Name = "OptimaleEingaengeToolStripMenuItem"
        Me.OptimaleEingaengeToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.OptimaleEingaengeToolStripMenuItem.Text = "Optimale Eingänge"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(268, 6)
        '
        'DatenUnterbrechungenMenuItem
        '
        Me.DatenUnterbrechungenMenuItem.Name = "DatenUnterbrechungenMenuItem"
        Me.DatenUnterbrechungenMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.DatenUnterbrechungenMenuItem.Text = "Datenunterbrechungen"
        '
        'TotzeitenToolStripMenuItem
        '
        Me.TotzeitenToolStripMenuItem.Name = "TotzeitenToolStripMenuItem"
        Me.TotzeitenToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.TotzeitenToolStripMenuItem.Text = "Totzeiten"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(268, 6)
        '
        'ParameterGlaettenToolStripMenuItem
        '
        Me.ParameterGlaettenToolStripMenuItem.Name = "ParameterGlaettenToolStripMenuItem"
        Me.ParameterGlaettenToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.ParameterGlaettenToolStripMenuItem.Text = "Parameter glätten"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Image = CType(resources.GetObject("UndoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UndoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.UndoToolStripMenuItem.Text = "&Rückgängig"
        Me.UndoToolStripMenuItem.Visible = False
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Image = CType(resources.GetObject("RedoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RedoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.RedoToolStripMenuItem.Text = "&Wiederholen"
        Me.RedoToolStripMenuItem.Visible = False
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.CutToolStripMenuItem.Text = "&Ausschneiden"
        Me.CutToolStripMenuItem.Visible = False
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.CopyToolStripMenuItem.Text = "&Kopieren"
        Me.CopyToolStripMenuItem.Visible = False
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.PasteToolStripMenuItem.Text = "&Einfügen"
        Me.PasteToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(268, 6)
        Me.ToolStripSeparator7.Visible = False
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(271, 28)
        Me.SelectAllToolStripMenuItem.Text = "&Alle auswählen"
        Me.SelectAllToolStripMenuItem.Visible = False
        '
        'NetztrainingMenu
        '
        Me.NetztrainingMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LernparameterSetzenToolStripMenuItem, Me.LernvorgangStartenToolStripMenuItem, Me.ToolStripSeparator11, Me.InputOptimierungslaufToolStripMenuItem, Me.DataReconciliationToolStripMenuItem, Me.ToolStripSeparator17, Me.PrognoseLernsetToolStripMenuItem, Me.PrognosePatFileToolStripMenuItem, Me.PrognoseValidationsetToolStripMenuItem, Me.ToolStripSeparator23, Me.AusreisserToolStripMenuItem, Me.EinflussanalyseToolStripMenuItem, Me.EinflussplotToolStripMenuItem, Me.AutodokuToolStripMenuItem})
        Me.NetztrainingMenu.Name = "NetztrainingMenu"
        Me.NetztrainingMenu.Size = New System.Drawing.Size(117, 27)
        Me.NetztrainingMenu.Text = "Netztraining"
        '
        'LernparameterSetzenToolStripMenuItem
        '
        Me.LernparameterSetzenToolStripMenuItem.Image = CType(resources.GetObject("LernparameterSetzenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LernparameterSetzenToolStripMenuItem.Name = "LernparameterSetzenToolStripMenuItem"
        Me.LernparameterSetzenToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.LernparameterSetzenToolStripMenuItem.Text = "Lernparameter setzen"
        '
        'LernvorgangStartenToolStripMenuItem
        '
        Me.LernvorgangStartenToolStripMenuItem.Image = CType(resources.GetObject("LernvorgangStartenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LernvorgangStartenToolStripMenuItem.Name = "LernvorgangStartenToolStripMenuItem"
        Me.LernvorgangStartenToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.LernvorgangStartenToolStripMenuItem.Text = "Lernvorgang starten"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(312, 6)
        '
        'InputOptimierungslaufToolStripMenuItem
        '
        Me.InputOptimierungslaufToolStripMenuItem.Name = "InputOptimierungslaufToolStripMenuItem"
        Me.InputOptimierungslaufToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.InputOptimierungslaufToolStripMenuItem.Text = "Input-Optimierungslauf"
        '
        'DataReconciliationToolStripMenuItem
        '
        Me.DataReconciliationToolStripMenuItem.Name = "DataReconciliationToolStripMenuItem"
        Me.DataReconciliationToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.DataReconciliationToolStripMenuItem.Text = "Data Reconciliation"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(312, 6)
        '
        'PrognoseLernsetToolStripMenuItem
        '
        Me.PrognoseLernsetToolStripMenuItem.Image = CType(resources.GetObject("PrognoseLernsetToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrognoseLernsetToolStripMenuItem.Name = "PrognoseLernsetToolStripMenuItem"
        Me.PrognoseLernsetToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.PrognoseLernsetToolStripMenuItem.Text = "Prognose Lern- und Testset"
        '
        'PrognosePatFileToolStripMenuItem
        '
        Me.PrognosePatFileToolStripMenuItem.Name = "PrognosePatFileToolStripMenuItem"
        Me.PrognosePatFileToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.PrognosePatFileToolStripMenuItem.Text = "Prognose PatFile"
        '
        'PrognoseValidationsetToolStripMenuItem
        '
        Me.PrognoseValidationsetToolStripMenuItem.Name = "PrognoseValidationsetToolStripMenuItem"
        Me.PrognoseValidationsetToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.PrognoseValidationsetToolStripMenuItem.Text = "Prognose Validationset"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(312, 6)
        '
        'AusreisserToolStripMenuItem
        '
        Me.AusreisserToolStripMenuItem.Image = CType(resources.GetObject("AusreisserToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AusreisserToolStripMenuItem.Name = "AusreisserToolStripMenuItem"
        Me.AusreisserToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.AusreisserToolStripMenuItem.Text = "Ausreisserliste"
        '
        'EinflussanalyseToolStripMenuItem
        '
        Me.EinflussanalyseToolStripMenuItem.Image = CType(resources.GetObject("EinflussanalyseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EinflussanalyseToolStripMenuItem.Name = "EinflussanalyseToolStripMenuItem"
        Me.EinflussanalyseToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.EinflussanalyseToolStripMenuItem.Text = "Einflussanalyse"
        '
        'EinflussplotToolStripMenuItem
        '
        Me.EinflussplotToolStripMenuItem.Image = CType(resources.GetObject("EinflussplotToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EinflussplotToolStripMenuItem.Name = "EinflussplotToolStripMenuItem"
        Me.EinflussplotToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.EinflussplotToolStripMenuItem.Text = "Einflussplot"
        '
        'AutodokuToolStripMenuItem
        '
        Me.AutodokuToolStripMenuItem.Image = CType(resources.GetObject("AutodokuToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AutodokuToolStripMenuItem.Name = "AutodokuToolStripMenuItem"
        Me.AutodokuToolStripMenuItem.Size = New System.Drawing.Size(315, 28)
        Me.AutodokuToolStripMenuItem.Text = "Automatische Dokumentation"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem, Me.StatusBarToolStripMenuItem})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(78, 27)
        Me.ViewMenu.Text = "&Ansicht"
        '
        'ToolBarToolStripMenuItem
        '
        Me.ToolBarToolStripMenuItem.Checked = True
        Me.ToolBarToolStripMenuItem.CheckOnClick = True
        Me.ToolBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem.Name = "ToolBarToolStripMenuItem"
        Me.ToolBarToolStripMenuItem.Size = New System.Drawing.Size(181, 28)
        Me.ToolBarToolStripMenuItem.Text = "&Symbolleiste"
        '
        'StatusBarToolStripMenuItem
        '
        Me.StatusBarToolStripMenuItem.Checked = True
        Me.StatusBarToolStripMenuItem.CheckOnClick = True
        Me.StatusBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarToolStripMenuItem.Name = "StatusBarToolStripMenuItem"
        Me.StatusBarToolStripMenuItem.Size = New System.Drawing.Size(181, 28)
        Me.StatusBarToolStripMenuItem.Text = "Status&leiste"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MischpultToolStripMenuItem, Me.OptimierungToolStripMenuItem, Me.VersuchsplanungToolStripMenuItem, Me.DynaSimToolStripMenuItem, Me.ToolStripSeparator12, Me.BatchdateiErzeugenToolStripMenuItem, Me.EAI_ManagerToolStripMenuItem, Me.ToolStripSeparator22, Me.OptionsToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(67, 27)
        Me.ToolsMenu.Text = "&Extras"
        '
        'MischpultToolStripMenuItem
        '
        Me.MischpultToolStripMenuItem.Image = CType(resources.GetObject("MischpultToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MischpultToolStripMenuItem.Name = "MischpultToolStripMenuItem"
        Me.MischpultToolStripMenuItem.Size = New System.Drawing.Size(348, 28)
        Me.MischpultToolStripMenuItem.Text = "Mischpult"
        '
        'OptimierungToolStripMenuItem
        '
        Me.OptimierungToolStripMenuItem.Image = CType(resources.GetObject("OptimierungToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OptimierungToolStripMenuItem.Name = "OptimierungToolStripMenuItem"
        Me.OptimierungToolStripMenuItem.Size = New System.Drawing.Size(348, 28)
        Me.OptimierungToolStripMenuItem.Text = "Optimierung"
        '
        'VersuchsplanungToolStripMenuItem
        '
        Me.VersuchsplanungToolStripMenuItem.Image = CType(resources.GetObject("VersuchsplanungToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VersuchsplanungToolStripMenuItem.Name = "VersuchsplanungToolStripMenuItem"
        Me.VersuchsplanungToolStripMenuItem.Size = New System.Drawing.Size(348, 28)
        Me.VersuchsplanungToolStripMenuItem.Text = "Versuchsplanung"
        '
        'DynaSimToolStripMenuItem
        '
        Me.DynaSimToolStripMenuItem.Image = CType(resources.GetObject("DynaSimToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DynaSimToolStripMenuItem.Name = "DynaSimToolStripMenuItem"
        Me.DynaSimToolStripMenuItem.Size = New System.Drawing.Size(348, 28)
        Me.DynaSimToolStripMenuItem.Text = "Dynamische Simulation"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(345, 6)
        '
        'BatchdateiErzeugenToolStripMenuItem
        '
        Me.BatchdateiErzeugenToolStripMenuItem.Name = "BatchdateiErzeugenToolStripMenuItem"
        Me.BatchdateiErzeugenToolStripMenuItem.Size = New System.Drawing.Size(348, 28)
        Me.BatchdateiErzeugenToolStripMenuItem.Text = "Batchdatei erzeugen"
        '
        'EAI_ManagerToolStripMenuItem
        '
        Me.EAI_ManagerToolStripMenuItem.Image = CType(resources.GetObject("EAI_ManagerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EAI_ManagerToolStripMenuItem.Name = "EAI_ManagerToolStripMenuItem"
        Me.EAI_ManagerToolStripMenuItem.Size = New System.Drawing.Size(348, 28)
        Me.EAI_ManagerToolStripMenuItem.Text = "Excel Add-In Anwendung erstellen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(345, 6)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(348, 28)
        Me.OptionsToolStripMenuItem.Text = "&Optionen"
        '
        'MultiNetzAnwendungenToolStripMenuItem
        '
        Me.MultiNetzAnwendungenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataReconciliationAnwendungÖffnenToolStripMenuItem, Me.ToolStripSeparator20, Me.ToolStripMenuItem1, Me.OnlineAnwendungÖffnenToolStripMenuItem, Me.ClosedLoopSimuMenuItem, Me.ToolStripSeparator15, Me.NeueMultinetzanwendungToolStripMenuItem, Me.MultinetzanwendungÖffnenToolStripMenuItem, Me.ToolStripSeparator16, Me.NeuesUsermoduleToolStripMenuItem, Me.UsermoduleÖffnenToolStripMenuItem})
        Me.MultiNetzAnwendungenToolStripMenuItem.Name = "MultiNetzAnwendungenToolStripMenuItem"
        Me.MultiNetzAnwendungenToolStripMenuItem.Size = New System.Drawing.Size(222, 27)
        Me.MultiNetzAnwendungenToolStripMenuItem.Text = "Multi-Netz-Anwendungen"
        '
        'DataReconciliationAnwendungÖffnenToolStripMenuItem
        '
        Me.DataReconciliationAnwendungÖffnenToolStripMenuItem.Name = "DataReconciliationAnwendungÖffnenToolStripMenuItem"
        Me.DataReconciliationAnwendungÖffnenToolStripMenuItem.Size = New System.Drawing.Size(384, 28)
        Me.DataReconciliationAnwendungÖffnenToolStripMenuItem.Text = "Data Reconciliation Anwendung öffnen"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(381, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(384, 28)
        Me.ToolStripMenuItem1.Text = "Neue Online-Anwendung"
        '
        'OnlineAnwendungÖffnenToolStripMenuItem
        '
        Me.OnlineAnwendungÖffnenToolStripMenuItem.Name = "OnlineAnwendungÖffnenToolStripMenuItem"
        Me.OnlineAnwendungÖffnenToolStripMenuItem.Size = New System.Drawing.Size(384, 28)
        Me.OnlineAnwendungÖffnenToolStripMenuItem.Text = "Online-Anwendung öffnen"
        '
        'ClosedLoopSimuMenuItem
        '
        Me.ClosedLoopSimuMenuItem.Name = "ClosedLoopSimuMenuItem"
        Me.ClosedLoopSimuMenuItem.Size = New System.Drawing.Size(384, 28)
        Me.ClosedLoopSimuMenuItem.Text = "Closed Loop Simulation"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(381, 6)
        '
        'NeueMultinetzanwendungToolStripMenuItem
        '
        Me.NeueMultinetzanwendungToolStripMenuItem.Name = "NeueMultinetzanwendungToolStripMenuItem"
        Me.NeueMultinetzanwendungToolStripMenuItem.Size = New System.Drawing.Size(384, 28)
        Me.NeueMultinetzanwendungToolStripMenuItem.Text = "Neue Multi-Netz-Anwendung"
        '
        'MultinetzanwendungÖffnenToolStripMenuItem
        '
        Me.MultinetzanwendungÖffnenToolStripMenuItem.Name = "MultinetzanwendungÖffnenToolStripMenuItem"
        Me.MultinetzanwendungÖffnenToolStripMenuItem.Size = New System.Drawing.Size(384, 28)
        Me.MultinetzanwendungÖffnenToolStripMenuItem.Text = "Multi-Netz-Anwendung öffnen"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(381, 6)
        '
        'NeuesUsermoduleToolStripMenuItem
        '
        Me.NeuesUsermoduleToolStripMenuItem.Name = "NeuesUsermoduleToolStripMenuItem"
        Me.NeuesUsermoduleToolStripMenuItem.Size = New System.Drawing.Size(384, 28)
        Me.NeuesUsermoduleToolStripMenuItem.Text = "Neues Usermodule"
        '
        'UsermoduleÖffnenToolStripMenuItem
        '
        Me.UsermoduleÖffnenToolStripMenuItem.Name = "UsermoduleÖffnenToolStripMenuItem"
        Me.UsermoduleÖffnenToolStripMenuItem.Size = New System.Drawing.Size(384, 28)
        Me.UsermoduleÖffnenToolStripMenuItem.Text = "Usermodule öffnen"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWindowToolStripMenuItem, Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(77, 27)
        Me.WindowsMenu.Text = "&Fenster"
        '
        'NewWindowToolStripMenuItem
        '
        Me.NewWindowToolStripMenuItem.Name = "NewWindowToolStripMenuItem"
        Me.NewWindowToolStripMenuItem.Size = New System.Drawing.Size(230, 28)
        Me.NewWindowToolStripMenuItem.Text = "&Neues Fenster"
        Me.NewWindowToolStripMenuItem.Visible = False
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(230, 28)
        Me.CascadeToolStripMenuItem.Text = "Ü&berlappend"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(230, 28)
        Me.TileVerticalToolStripMenuItem.Text = "&Nebeneinander"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(230, 28)
        Me.TileHorizontalToolStripMenuItem.Text = "&Untereinander"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(230, 28)
        Me.CloseAllToolStripMenuItem.Text = "&Alle schließen"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(230, 28)
        Me.ArrangeIconsToolStripMenuItem.Text = "Symbole &anordnen"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HandbuchToolStripMenuItem, Me.ManualToolStripMenuItem, Me.ToolStripSeparator21, Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(56, 27)
        Me.HelpMenu.Text = "&Hilfe"
        '
        'HandbuchToolStripMenuItem
        '
        Me.HandbuchToolStripMenuItem.Image = CType(resources.GetObject("HandbuchToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HandbuchToolStripMenuItem.Name = "HandbuchToolStripMenuItem"
        Me.HandbuchToolStripMenuItem.Size = New System.Drawing.Size(274, 28)
        Me.HandbuchToolStripMenuItem.Text = "Handbuch deutsch (.pdf)"
        '
        'ManualToolStripMenuItem
        '
        Me.ManualToolStripMenuItem.Image = CType(resources.GetObject("ManualToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManualToolStripMenuItem.Name = "ManualToolStripMenuItem"
        Me.ManualToolStripMenuItem.Size = New System.Drawing.Size(274, 28)
        Me.ManualToolStripMenuItem.Text = "Manual English (.pdf)"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(271, 6)
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(274, 28)
        Me.ContentsToolStripMenuItem.Text = "&Inhalt"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Image = CType(resources.GetObject("IndexToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IndexToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(274, 28)
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Image = CType(resources.GetObject("SearchToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SearchToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(274, 28)
        Me.SearchToolStripMenuItem.Text = "&Suchen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(271, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(274, 28)
        Me.AboutToolStripMenuItem.Text = "&Info"
        '
        'ToolStrip
        '
        Me.ToolStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelToolStripButton, Me.OpenToolStripButton, Me.LoadNetToolStripButton, Me.ToolStripSeparator1, Me.KennungenToolStripButton, Me.AnalyseToolStripButton, Me.ParameterSetzenToolStripButton, Me.ToolStripSeparator2, Me.LernParameterToolStripButton, Me.StartLernenToolStripButton, Me.ToolStripSeparator9, Me.TestSetToolStripButton, Me.AusreisserToolStripButton1, Me.EinflussAnalyseToolStripButton, Me.EinflussPlotToolStripButton, Me.AutoDokuToolStripButton, Me.ToolStripSeparator10, Me.MischPultToolStripButton, Me.OptimierungToolStripButton1, Me.VersuchsplanungToolStripButton, Me.DynaSimToolStripButton, Me.ToolStripSeparator13, Me.HandbuchToolStripButton, Me.ManualToolStripButton, Me.HelpToolStripButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 31)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1108, 27)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'ExcelToolStripButton
        '
        Me.ExcelToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExcelToolStripButton.Image = CType(resources.GetObject("ExcelToolStripButton.Image"), System.Drawing.Image)
        Me.ExcelToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExcelToolStripButton.Name = "ExcelToolStripButton"
        Me.ExcelToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.ExcelToolStripButton.Text = "Datenvorverarbeitung Excel"
        Me.ExcelToolStripButton.Visible = False
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.OpenToolStripButton.Text = "Datenfile öffnen"
        '
        'LoadNetToolStripButton
        '
        Me.LoadNetToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LoadNetToolStripButton.Image = CType(resources.GetObject("LoadNetToolStripButton.Image"), System.Drawing.Image)
        Me.LoadNetToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LoadNetToolStripButton.Name = "LoadNetToolStripButton"
        Me.LoadNetToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.LoadNetToolStripButton.Text = "Netz laden"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'KennungenToolStripButton
        '
        Me.KennungenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.KennungenToolStripButton.Image = CType(resources.GetObject("KennungenToolStripButton.Image"), System.Drawing.Image)
        Me.KennungenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.KennungenToolStripButton.Name = "KennungenToolStripButton"
        Me.KennungenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.KennungenToolStripButton.Text = "Kennungen deaktivieren"
        '
        'AnalyseToolStripButton
        '
        Me.AnalyseToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AnalyseToolStripButton.Image = CType(resources.GetObject("AnalyseToolStripButton.Image"), System.Drawing.Image)
        Me.AnalyseToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AnalyseToolStripButton.Name = "AnalyseToolStripButton"
        Me.AnalyseToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.AnalyseToolStripButton.Text = "Analyse"
        '
        'ParameterSetzenToolStripButton
        '
        Me.ParameterSetzenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ParameterSetzenToolStripButton.Image = CType(resources.GetObject("ParameterSetzenToolStripButton.Image"), System.Drawing.Image)
        Me.ParameterSetzenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ParameterSetzenToolStripButton.Name = "ParameterSetzenToolStripButton"
        Me.ParameterSetzenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.ParameterSetzenToolStripButton.Text = "Parameter setzen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'LernParameterToolStripButton
        '
        Me.LernParameterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LernParameterToolStripButton.Image = CType(resources.GetObject("LernParameterToolStripButton.Image"), System.Drawing.Image)
        Me.LernParameterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LernParameterToolStripButton.Name = "LernParameterToolStripButton"
        Me.LernParameterToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.LernParameterToolStripButton.Text = "Lernparameter setzen"
        '
        'StartLernenToolStripButton
        '
        Me.StartLernenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StartLernenToolStripButton.Image = CType(resources.GetObject("StartLernenToolStripButton.Image"), System.Drawing.Image)
        Me.StartLernenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StartLernenToolStripButton.Name = "StartLernenToolStripButton"
        Me.StartLernenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.StartLernenToolStripButton.Text = "Lernvorgang starten"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 27)
        '
        'TestSetToolStripButton
        '
        Me.TestSetToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TestSetToolStripButton.Image = CType(resources.GetObject("TestSetToolStripButton.Image"), System.Drawing.Image)
        Me.TestSetToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TestSetToolStripButton.Name = "TestSetToolStripButton"
        Me.TestSetToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.TestSetToolStripButton.Text = "Prognose Testset"
        '
        'AusreisserToolStripButton1
        '
        Me.AusreisserToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AusreisserToolStripButton1.Image = CType(resources.GetObject("AusreisserToolStripButton1.Image"), System.Drawing.Image)
        Me.AusreisserToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AusreisserToolStripButton1.Name = "AusreisserToolStripButton1"
        Me.AusreisserToolStripButton1.Size = New System.Drawing.Size(24, 24)
        Me.AusreisserToolStripButton1.Text = "Ausreisserliste"
        '
        'EinflussAnalyseToolStripButton
        '
        Me.EinflussAnalyseToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EinflussAnalyseToolStripButton.Image = CType(resources.GetObject("EinflussAnalyseToolStripButton.Image"), System.Drawing.Image)
        Me.EinflussAnalyseToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EinflussAnalyseToolStripButton.Name = "EinflussAnalyseToolStripButton"
        Me.EinflussAnalyseToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.EinflussAnalyseToolStripButton.Text = "Einflussanalyse"
        '
        'EinflussPlotToolStripButton
        '
        Me.EinflussPlotToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EinflussPlotToolStripButton.Image = CType(resources.GetObject("EinflussPlotToolStripButton.Image"), System.Drawing.Image)
        Me.EinflussPlotToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EinflussPlotToolStripButton.Name = "EinflussPlotToolStripButton"
        Me.EinflussPlotToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.EinflussPlotToolStripButton.Text = "Einflussplot"
        '
        'AutoDokuToolStripButton
        '
        Me.AutoDokuToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AutoDokuToolStripButton.Image = CType(resources.GetObject("AutoDokuToolStripButton.Image"), System.Drawing.Image)
        Me.AutoDokuToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AutoDokuToolStripButton.Name = "AutoDokuToolStripButton"
        Me.AutoDokuToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.AutoDokuToolStripButton.Text = "Automatische Dokumentation"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 27)
        '
        'MischPultToolStripButton
        '
        Me.MischPultToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MischPultToolStripButton.Image = CType(resources.GetObject("MischPultToolStripButton.Image"), System.Drawing.Image)
        Me.MischPultToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MischPultToolStripButton.Name = "MischPultToolStripButton"
        Me.MischPultToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.MischPultToolStripButton.Text = "Mischpult"
        '
        'OptimierungToolStripButton1
        '
        Me.OptimierungToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OptimierungToolStripButton1.Image = CType(resources.GetObject("OptimierungToolStripButton1.Image"), System.Drawing.Image)
        Me.OptimierungToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OptimierungToolStripButton1.Name = "OptimierungToolStripButton1"
        Me.OptimierungToolStripButton1.Size = New System.Drawing.Size(24, 24)
        Me.OptimierungToolStripButton1.Text = "Optimierung"
        '
        'VersuchsplanungToolStripButton
        '
        Me.VersuchsplanungToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VersuchsplanungToolStripButton.Image = CType(resources.GetObject("VersuchsplanungToolStripButton.Image"), System.Drawing.Image)
        Me.VersuchsplanungToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.VersuchsplanungToolStripButton.Name = "VersuchsplanungToolStripButton"
        Me.VersuchsplanungToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.VersuchsplanungToolStripButton.Text = "Versuchsplanung"
        '
        'DynaSimToolStripButton
        '
        Me.DynaSimToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DynaSimToolStripButton.Image = CType(resources.GetObject("DynaSimToolStripButton.Image"), System.Drawing.Image)
        Me.DynaSimToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DynaSimToolStripButton.Name = "DynaSimToolStripButton"
        Me.DynaSimToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.DynaSimToolStripButton.Text = "Dynamische Simulation"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 27)
        '
        'HandbuchToolStripButton
        '
        Me.HandbuchToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HandbuchToolStripButton.Image = CType(resources.GetObject("HandbuchToolStripButton.Image"), System.Drawing.Image)
        Me.HandbuchToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HandbuchToolStripButton.Name = "HandbuchToolStripButton"
        Me.HandbuchToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.HandbuchToolStripButton.Text = "Handbuch deutsch"
        '
        'ManualToolStripButton
        '
        Me.ManualToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ManualToolStripButton.Image = CType(resources.GetObject("ManualToolStripButton.Image"), System.Drawing.Image)
        Me.ManualToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ManualToolStripButton.Name = "ManualToolStripButton"
        Me.ManualToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.ManualToolStripButton.Text = "Manual English"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.HelpToolStripButton.Text = "Hilfe"
        '
        'StatusStrip
        '
        Me.StatusStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripProgressBar1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 532)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip.Size = New System.Drawing.Size(1108, 26)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(162, 21)
        Me.ToolStripStatusLabel.Text = "ToolStripStatusLabel"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(171, 21)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(171, 21)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(230, 21)
        Me.ToolStripStatusLabel3.Text = "                                            "
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(333, 20)
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1108, 558)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "MDIParent1"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "MDIParent1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
