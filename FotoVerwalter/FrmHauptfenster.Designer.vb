Partial Class FrmHauptfenster
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.TS1 = New System.Windows.Forms.ToolStrip()
        Me.TSBLaden = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UmbenennenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KonvertierungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportierenTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.FotobuchTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnsehenTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.DoppeltelöschenTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InAnderemVerzeichnisToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.TSSTabelleAnzeigen = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBTabelleAnzeigen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TutorialErsteSchritteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DasBasisfensterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModulUmbenennungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModulImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModulKonvertierungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModulFotobuchPlanenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.TSBtnEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GbxFilter = New System.Windows.Forms.GroupBox()
        Me.RdbtnAufnahmetag = New System.Windows.Forms.RadioButton()
        Me.DtpAufnahmetag = New System.Windows.Forms.DateTimePicker()
        Me.RdbtnSpeichertag = New System.Windows.Forms.RadioButton()
        Me.DtpSpeichertag = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CbxGruppe1 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CbxGruppe2 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CbxName = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CbxJahr = New System.Windows.Forms.ComboBox()
        Me.BtnFilter = New System.Windows.Forms.Button()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.GbxSuche = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CbxSuchfeld = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TbxSuchtext = New System.Windows.Forms.TextBox()
        Me.Pbx0 = New System.Windows.Forms.PictureBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.OvalShapeHoch = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.OvalShapeRunter = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.GbxMetadaten = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblF1 = New System.Windows.Forms.Label()
        Me.LblF2 = New System.Windows.Forms.Label()
        Me.LblF3 = New System.Windows.Forms.Label()
        Me.LblF4 = New System.Windows.Forms.Label()
        Me.LblF5 = New System.Windows.Forms.Label()
        Me.LblF6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LblAus1 = New System.Windows.Forms.Label()
        Me.LblAus2 = New System.Windows.Forms.Label()
        Me.LblAus3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LblDT1 = New System.Windows.Forms.Label()
        Me.LblDT2 = New System.Windows.Forms.Label()
        Me.LblDT3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.LblAuf1 = New System.Windows.Forms.Label()
        Me.LblAuf2 = New System.Windows.Forms.Label()
        Me.LblAuf3 = New System.Windows.Forms.Label()
        Me.LblAuf4 = New System.Windows.Forms.Label()
        Me.LblAuf5 = New System.Windows.Forms.Label()
        Me.LblAuf6 = New System.Windows.Forms.Label()
        Me.LblAuf7 = New System.Windows.Forms.Label()
        Me.LblAuf8 = New System.Windows.Forms.Label()
        Me.LblAuf9 = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.PbxLaufbilder = New System.Windows.Forms.PictureBox()
        Me.TSUnten = New System.Windows.Forms.ToolStrip()
        Me.TSLAnzahlGruppe1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSLAnzahlGruppe2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSLAnzahlFotos = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSLLadezeit = New System.Windows.Forms.ToolStripLabel()
        Me.KontextMenüDgv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FotoLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterSetzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenüNeugruppierung = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NeueGruppierungTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenüThumpnails = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DruckvorschauToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FixierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FotoExportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BmpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GifToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JpgToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PngToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WmfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenüExport = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExportTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportBeendenTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.TmrLaufbilder = New System.Windows.Forms.Timer(Me.components)
        Me.TmrSlideshow = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PrintImage = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.TS1.SuspendLayout()
        Me.GbxFilter.SuspendLayout()
        Me.GbxSuche.SuspendLayout()
        CType(Me.Pbx0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbxMetadaten.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PbxLaufbilder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TSUnten.SuspendLayout()
        Me.KontextMenüDgv.SuspendLayout()
        Me.KontextMenüNeugruppierung.SuspendLayout()
        Me.KontextMenüThumpnails.SuspendLayout()
        Me.KontextMenüExport.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.TS1)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer5)
        Me.SplitContainer3.Size = New System.Drawing.Size(1000, 700)
        Me.SplitContainer3.SplitterDistance = 40
        Me.SplitContainer3.SplitterWidth = 1
        Me.SplitContainer3.TabIndex = 0
        '
        'TS1
        '
        Me.TS1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TS1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBLaden, Me.ToolStripSeparator1, Me.ToolStripDropDownButton1, Me.ToolStripSeparator2, Me.ToolStripDropDownButton2, Me.ToolStripSeparator3, Me.ToolStripDropDownButton3, Me.ToolStripSeparator4, Me.ToolStripButton2, Me.ToolStripSeparator6, Me.ToolStripButton3, Me.TSSTabelleAnzeigen, Me.TSBTabelleAnzeigen, Me.ToolStripSeparator7, Me.ToolStripButton7, Me.ToolStripSeparator11, Me.ToolStripDropDownButton4, Me.ToolStripSeparator12, Me.ToolStripButton6, Me.ToolStripSeparator13, Me.ToolStripButton5, Me.TSBtnEnde, Me.ToolStripLabel1})
        Me.TS1.Location = New System.Drawing.Point(0, 0)
        Me.TS1.Name = "TS1"
        Me.TS1.Size = New System.Drawing.Size(1000, 40)
        Me.TS1.TabIndex = 0
        Me.TS1.Text = "TS1"
        '
        'TSBLaden
        '
        Me.TSBLaden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSBLaden.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBLaden.Name = "TSBLaden"
        Me.TSBLaden.Size = New System.Drawing.Size(42, 37)
        Me.TSBLaden.Text = "&Laden"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpeichernToolStripMenuItem, Me.UmbenennenToolStripMenuItem, Me.KonvertierungToolStripMenuItem, Me.ExportierenTSMI, Me.FotobuchTSMI, Me.AnsehenTSMI, Me.DoppeltelöschenTSMI})
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(48, 37)
        Me.ToolStripDropDownButton1.Text = "&Fotos"
        '
        'SpeichernToolStripMenuItem
        '
        Me.SpeichernToolStripMenuItem.Name = "SpeichernToolStripMenuItem"
        Me.SpeichernToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SpeichernToolStripMenuItem.Text = "&Importieren"
        '
        'UmbenennenToolStripMenuItem
        '
        Me.UmbenennenToolStripMenuItem.Name = "UmbenennenToolStripMenuItem"
        Me.UmbenennenToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.UmbenennenToolStripMenuItem.Text = "&Umbenennen"
        '
        'KonvertierungToolStripMenuItem
        '
        Me.KonvertierungToolStripMenuItem.Name = "KonvertierungToolStripMenuItem"
        Me.KonvertierungToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.KonvertierungToolStripMenuItem.Text = "&Konvertierung"
        '
        'ExportierenTSMI
        '
        Me.ExportierenTSMI.Name = "ExportierenTSMI"
        Me.ExportierenTSMI.Size = New System.Drawing.Size(180, 22)
        Me.ExportierenTSMI.Text = "&Export"
        '
        'FotobuchTSMI
        '
        Me.FotobuchTSMI.Name = "FotobuchTSMI"
        Me.FotobuchTSMI.Size = New System.Drawing.Size(180, 22)
        Me.FotobuchTSMI.Text = "&Fotobuch planen"
        '
        'AnsehenTSMI
        '
        Me.AnsehenTSMI.Visible = False
        Me.AnsehenTSMI.Name = "AnsehenTSMI"
        Me.AnsehenTSMI.Size = New System.Drawing.Size(180, 22)
        Me.AnsehenTSMI.Text = "Fotobuch &ansehen"
        '
        'DoppeltelöschenTSMI
        '
        Me.DoppeltelöschenTSMI.Name = "DoppeltelöschenTSMI"
        Me.DoppeltelöschenTSMI.Size = New System.Drawing.Size(180, 22)
        Me.DoppeltelöschenTSMI.Text = "doppelte löschen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.InAnderemVerzeichnisToolStripMenuItem1})
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(99, 37)
        Me.ToolStripDropDownButton2.Text = "&Datensicherung"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(202, 22)
        Me.ToolStripMenuItem3.Text = "im &Standardverzeichnis"
        '
        'InAnderemVerzeichnisToolStripMenuItem1
        '
        Me.InAnderemVerzeichnisToolStripMenuItem1.Name = "InAnderemVerzeichnisToolStripMenuItem1"
        Me.InAnderemVerzeichnisToolStripMenuItem1.Size = New System.Drawing.Size(202, 22)
        Me.InAnderemVerzeichnisToolStripMenuItem1.Text = "in &anderem Verzeichnis"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripDropDownButton3
        '
        Me.ToolStripDropDownButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnToolStripMenuItem, Me.InfoToolStripMenuItem1})
        Me.ToolStripDropDownButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton3.Name = "ToolStripDropDownButton3"
        Me.ToolStripDropDownButton3.Size = New System.Drawing.Size(73, 37)
        Me.ToolStripDropDownButton3.Text = "Lauf&bilder"
        '
        'AnToolStripMenuItem
        '
        Me.AnToolStripMenuItem.Name = "AnToolStripMenuItem"
        Me.AnToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.AnToolStripMenuItem.Text = "&aus"
        '
        'InfoToolStripMenuItem1
        '
        Me.InfoToolStripMenuItem1.Name = "InfoToolStripMenuItem1"
        Me.InfoToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.InfoToolStripMenuItem1.Text = "&Info"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(87, 37)
        Me.ToolStripButton2.Text = "Duplikat&suche"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(56, 37)
        Me.ToolStripButton3.Text = "E&xplorer"
        '
        'TSSTabelleAnzeigen
        '
        Me.TSSTabelleAnzeigen.Visible = False
        Me.TSSTabelleAnzeigen.Name = "TSSTabelleAnzeigen"
        Me.TSSTabelleAnzeigen.Size = New System.Drawing.Size(6, 40)
        '
        'TSBTabelleAnzeigen
        '
        Me.TSBTabelleAnzeigen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSBTabelleAnzeigen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBTabelleAnzeigen.Visible = False
        Me.TSBTabelleAnzeigen.Name = "TSBTabelleAnzeigen"
        Me.TSBTabelleAnzeigen.Size = New System.Drawing.Size(104, 37)
        Me.TSBTabelleAnzeigen.Text = "&Tabelle verbergen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(75, 37)
        Me.ToolStripButton7.Text = "Fern&wartung"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripDropDownButton4
        '
        Me.ToolStripDropDownButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TutorialErsteSchritteToolStripMenuItem, Me.DasBasisfensterToolStripMenuItem, Me.ModulUmbenennungToolStripMenuItem, Me.ModulImportToolStripMenuItem, Me.ModulKonvertierungToolStripMenuItem, Me.ExportToolStripMenuItem, Me.ModulFotobuchPlanenToolStripMenuItem1})
        Me.ToolStripDropDownButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton4.Name = "ToolStripDropDownButton4"
        Me.ToolStripDropDownButton4.Size = New System.Drawing.Size(67, 37)
        Me.ToolStripDropDownButton4.Text = "T&utorials"
        '
        'TutorialErsteSchritteToolStripMenuItem
        '
        Me.TutorialErsteSchritteToolStripMenuItem.Name = "TutorialErsteSchritteToolStripMenuItem"
        Me.TutorialErsteSchritteToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.TutorialErsteSchritteToolStripMenuItem.Text = "&Erste Schritte"
        '
        'DasBasisfensterToolStripMenuItem
        '
        Me.DasBasisfensterToolStripMenuItem.Name = "DasBasisfensterToolStripMenuItem"
        Me.DasBasisfensterToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.DasBasisfensterToolStripMenuItem.Text = "Das &Basisfenster"
        '
        'ModulUmbenennungToolStripMenuItem
        '
        Me.ModulUmbenennungToolStripMenuItem.Name = "ModulUmbenennungToolStripMenuItem"
        Me.ModulUmbenennungToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ModulUmbenennungToolStripMenuItem.Text = "Modul &Umbenennung"
        '
        'ModulImportToolStripMenuItem
        '
        Me.ModulImportToolStripMenuItem.Name = "ModulImportToolStripMenuItem"
        Me.ModulImportToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ModulImportToolStripMenuItem.Text = "Modul &Import"
        '
        'ModulKonvertierungToolStripMenuItem
        '
        Me.ModulKonvertierungToolStripMenuItem.Name = "ModulKonvertierungToolStripMenuItem"
        Me.ModulKonvertierungToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ModulKonvertierungToolStripMenuItem.Text = "Modul &Konvertierung"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ExportToolStripMenuItem.Text = "E&xport"
        '
        'ModulFotobuchPlanenToolStripMenuItem1
        '
        Me.ModulFotobuchPlanenToolStripMenuItem1.Name = "ModulFotobuchPlanenToolStripMenuItem1"
        Me.ModulFotobuchPlanenToolStripMenuItem1.Size = New System.Drawing.Size(206, 22)
        Me.ModulFotobuchPlanenToolStripMenuItem1.Text = "Modul &Fotobuch planen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(74, 37)
        Me.ToolStripButton6.Text = "&Information"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(64, 37)
        Me.ToolStripButton5.Text = "Ent&wickler"
        '
        'TSBtnEnde
        '
        Me.TSBtnEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSBtnEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnEnde.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSBtnEnde.Name = "TSBtnEnde"
        Me.TSBtnEnde.Size = New System.Drawing.Size(56, 37)
        Me.TSBtnEnde.Text = "&Beenden"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(45, 37)
        Me.ToolStripLabel1.Text = "Version"
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer5.IsSplitterFixed = True
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.TSUnten)
        Me.SplitContainer5.Size = New System.Drawing.Size(1000, 659)
        Me.SplitContainer5.SplitterDistance = 631
        Me.SplitContainer5.SplitterWidth = 1
        Me.SplitContainer5.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GbxMetadaten)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Dgv)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PbxLaufbilder)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 631)
        Me.SplitContainer1.SplitterDistance = 300
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GbxFilter)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer2.Size = New System.Drawing.Size(300, 631)
        Me.SplitContainer2.SplitterDistance = 330
        Me.SplitContainer2.TabIndex = 0
        '
        'GbxFilter
        '
        Me.GbxFilter.Controls.Add(Me.RdbtnAufnahmetag)
        Me.GbxFilter.Controls.Add(Me.DtpAufnahmetag)
        Me.GbxFilter.Controls.Add(Me.RdbtnSpeichertag)
        Me.GbxFilter.Controls.Add(Me.DtpSpeichertag)
        Me.GbxFilter.Controls.Add(Me.Label4)
        Me.GbxFilter.Controls.Add(Me.CbxGruppe1)
        Me.GbxFilter.Controls.Add(Me.Label5)
        Me.GbxFilter.Controls.Add(Me.CbxGruppe2)
        Me.GbxFilter.Controls.Add(Me.Label6)
        Me.GbxFilter.Controls.Add(Me.CbxName)
        Me.GbxFilter.Controls.Add(Me.Label7)
        Me.GbxFilter.Controls.Add(Me.CbxJahr)
        Me.GbxFilter.Controls.Add(Me.BtnFilter)
        Me.GbxFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GbxFilter.Location = New System.Drawing.Point(0, 0)
        Me.GbxFilter.Name = "GbxFilter"
        Me.GbxFilter.Size = New System.Drawing.Size(300, 330)
        Me.GbxFilter.TabIndex = 0
        Me.GbxFilter.TabStop = False
        Me.GbxFilter.Text = "Filter"
        '
        'RdbtnAufnahmetag
        '
        Me.RdbtnAufnahmetag.AutoSize = True
        Me.RdbtnAufnahmetag.Location = New System.Drawing.Point(12, 24)
        Me.RdbtnAufnahmetag.Name = "RdbtnAufnahmetag"
        Me.RdbtnAufnahmetag.Size = New System.Drawing.Size(90, 17)
        Me.RdbtnAufnahmetag.TabIndex = 0
        Me.RdbtnAufnahmetag.Text = "Aufnahmetag"
        Me.RdbtnAufnahmetag.UseVisualStyleBackColor = True
        '
        'DtpAufnahmetag
        '
        Me.DtpAufnahmetag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtpAufnahmetag.Enabled = False
        Me.DtpAufnahmetag.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DtpAufnahmetag.Location = New System.Drawing.Point(130, 22)
        Me.DtpAufnahmetag.Name = "DtpAufnahmetag"
        Me.DtpAufnahmetag.Size = New System.Drawing.Size(155, 20)
        Me.DtpAufnahmetag.TabIndex = 1
        '
        'RdbtnSpeichertag
        '
        Me.RdbtnSpeichertag.AutoSize = True
        Me.RdbtnSpeichertag.Location = New System.Drawing.Point(12, 52)
        Me.RdbtnSpeichertag.Name = "RdbtnSpeichertag"
        Me.RdbtnSpeichertag.Size = New System.Drawing.Size(90, 17)
        Me.RdbtnSpeichertag.TabIndex = 2
        Me.RdbtnSpeichertag.Text = "Speichertag"
        Me.RdbtnSpeichertag.UseVisualStyleBackColor = True
        '
        'DtpSpeichertag
        '
        Me.DtpSpeichertag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtpSpeichertag.Enabled = False
        Me.DtpSpeichertag.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DtpSpeichertag.Location = New System.Drawing.Point(130, 50)
        Me.DtpSpeichertag.Name = "DtpSpeichertag"
        Me.DtpSpeichertag.Size = New System.Drawing.Size(155, 20)
        Me.DtpSpeichertag.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Kategorie"
        '
        'CbxGruppe1
        '
        Me.CbxGruppe1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbxGruppe1.FormattingEnabled = True
        Me.CbxGruppe1.Location = New System.Drawing.Point(12, 104)
        Me.CbxGruppe1.Name = "CbxGruppe1"
        Me.CbxGruppe1.Size = New System.Drawing.Size(273, 21)
        Me.CbxGruppe1.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 134)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Gruppe"
        '
        'CbxGruppe2
        '
        Me.CbxGruppe2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbxGruppe2.FormattingEnabled = True
        Me.CbxGruppe2.Location = New System.Drawing.Point(12, 150)
        Me.CbxGruppe2.Name = "CbxGruppe2"
        Me.CbxGruppe2.Size = New System.Drawing.Size(273, 21)
        Me.CbxGruppe2.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Fotoname"
        '
        'CbxName
        '
        Me.CbxName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbxName.FormattingEnabled = True
        Me.CbxName.Location = New System.Drawing.Point(12, 196)
        Me.CbxName.Name = "CbxName"
        Me.CbxName.Size = New System.Drawing.Size(273, 21)
        Me.CbxName.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 226)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Jahr"
        '
        'CbxJahr
        '
        Me.CbxJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbxJahr.FormattingEnabled = True
        Me.CbxJahr.Location = New System.Drawing.Point(12, 242)
        Me.CbxJahr.Name = "CbxJahr"
        Me.CbxJahr.Size = New System.Drawing.Size(273, 21)
        Me.CbxJahr.TabIndex = 11
        '
        'BtnFilter
        '
        Me.BtnFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFilter.Location = New System.Drawing.Point(12, 284)
        Me.BtnFilter.Name = "BtnFilter"
        Me.BtnFilter.Size = New System.Drawing.Size(273, 30)
        Me.BtnFilter.TabIndex = 12
        Me.BtnFilter.Text = "Filter setzen"
        Me.BtnFilter.UseVisualStyleBackColor = True
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.GbxSuche)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.Pbx0)
        Me.SplitContainer4.Size = New System.Drawing.Size(300, 297)
        Me.SplitContainer4.SplitterDistance = 90
        Me.SplitContainer4.TabIndex = 0
        '
        'GbxSuche
        '
        Me.GbxSuche.Controls.Add(Me.Label2)
        Me.GbxSuche.Controls.Add(Me.CbxSuchfeld)
        Me.GbxSuche.Controls.Add(Me.Label3)
        Me.GbxSuche.Controls.Add(Me.TbxSuchtext)
        Me.GbxSuche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GbxSuche.Location = New System.Drawing.Point(0, 0)
        Me.GbxSuche.Name = "GbxSuche"
        Me.GbxSuche.Size = New System.Drawing.Size(300, 90)
        Me.GbxSuche.TabIndex = 0
        Me.GbxSuche.TabStop = False
        Me.GbxSuche.Text = "Suche"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Suchen in"
        '
        'CbxSuchfeld
        '
        Me.CbxSuchfeld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbxSuchfeld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbxSuchfeld.Enabled = False
        Me.CbxSuchfeld.Items.AddRange(New Object() {"alle Felder", "Kategorie", "Gruppe", "Fotoname", "Jahr", "Beschreibung"})
        Me.CbxSuchfeld.FormattingEnabled = True
        Me.CbxSuchfeld.Location = New System.Drawing.Point(80, 21)
        Me.CbxSuchfeld.Name = "CbxSuchfeld"
        Me.CbxSuchfeld.Size = New System.Drawing.Size(205, 21)
        Me.CbxSuchfeld.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Suchtext"
        '
        'TbxSuchtext
        '
        Me.TbxSuchtext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbxSuchtext.Enabled = False
        Me.TbxSuchtext.Location = New System.Drawing.Point(80, 53)
        Me.TbxSuchtext.Name = "TbxSuchtext"
        Me.TbxSuchtext.Size = New System.Drawing.Size(205, 20)
        Me.TbxSuchtext.TabIndex = 3
        '
        'Pbx0
        '
        Me.Pbx0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pbx0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Pbx0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pbx0.Controls.Add(Me.ShapeContainer1)
        Me.Pbx0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Pbx0.Location = New System.Drawing.Point(2, 0)
        Me.Pbx0.Name = "Pbx0"
        Me.Pbx0.Size = New System.Drawing.Size(296, 200)
        Me.Pbx0.TabIndex = 0
        Me.Pbx0.TabStop = False
        Me.Pbx0.Visible = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.OvalShapeRunter, Me.OvalShapeHoch})
        Me.ShapeContainer1.TabIndex = 1
        Me.ShapeContainer1.TabStop = False
        '
        'OvalShapeHoch
        '
        Me.OvalShapeHoch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OvalShapeHoch.BackgroundImage = Global.FotoVerwalter.My.Resources.Resources.arrow
        Me.OvalShapeHoch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.OvalShapeHoch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OvalShapeHoch.Location = New System.Drawing.Point(240, 4)
        Me.OvalShapeHoch.Name = "OvalShapeHoch"
        Me.OvalShapeHoch.Size = New System.Drawing.Size(48, 48)
        '
        'OvalShapeRunter
        '
        Me.OvalShapeRunter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OvalShapeRunter.BackgroundImage = Global.FotoVerwalter.My.Resources.Resources.arrow
        Me.OvalShapeRunter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.OvalShapeRunter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OvalShapeRunter.Location = New System.Drawing.Point(240, 144)
        Me.OvalShapeRunter.Name = "OvalShapeRunter"
        Me.OvalShapeRunter.Size = New System.Drawing.Size(48, 48)
        '
        'GbxMetadaten
        '
        Me.GbxMetadaten.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GbxMetadaten.Controls.Add(Me.Label1)
        Me.GbxMetadaten.Controls.Add(Me.LblF1)
        Me.GbxMetadaten.Controls.Add(Me.LblF2)
        Me.GbxMetadaten.Controls.Add(Me.LblF3)
        Me.GbxMetadaten.Controls.Add(Me.LblF4)
        Me.GbxMetadaten.Controls.Add(Me.LblF5)
        Me.GbxMetadaten.Controls.Add(Me.LblF6)
        Me.GbxMetadaten.Controls.Add(Me.Label8)
        Me.GbxMetadaten.Controls.Add(Me.LblAus1)
        Me.GbxMetadaten.Controls.Add(Me.LblAus2)
        Me.GbxMetadaten.Controls.Add(Me.LblAus3)
        Me.GbxMetadaten.Controls.Add(Me.Label12)
        Me.GbxMetadaten.Controls.Add(Me.LblDT1)
        Me.GbxMetadaten.Controls.Add(Me.LblDT2)
        Me.GbxMetadaten.Controls.Add(Me.LblDT3)
        Me.GbxMetadaten.Controls.Add(Me.Label16)
        Me.GbxMetadaten.Controls.Add(Me.LblAuf1)
        Me.GbxMetadaten.Controls.Add(Me.LblAuf2)
        Me.GbxMetadaten.Controls.Add(Me.LblAuf3)
        Me.GbxMetadaten.Controls.Add(Me.LblAuf4)
        Me.GbxMetadaten.Controls.Add(Me.LblAuf5)
        Me.GbxMetadaten.Controls.Add(Me.LblAuf6)
        Me.GbxMetadaten.Controls.Add(Me.LblAuf7)
        Me.GbxMetadaten.Controls.Add(Me.LblAuf8)
        Me.GbxMetadaten.Controls.Add(Me.LblAuf9)
        Me.GbxMetadaten.Location = New System.Drawing.Point(390, 0)
        Me.GbxMetadaten.Name = "GbxMetadaten"
        Me.GbxMetadaten.Size = New System.Drawing.Size(300, 550)
        Me.GbxMetadaten.TabIndex = 2
        Me.GbxMetadaten.TabStop = False
        Me.GbxMetadaten.Text = "Metadaten"
        Me.GbxMetadaten.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Datei"
        '
        'LblF1
        '
        Me.LblF1.AutoSize = True
        Me.LblF1.Location = New System.Drawing.Point(18, 42)
        Me.LblF1.Name = "LblF1"
        Me.LblF1.Size = New System.Drawing.Size(70, 13)
        Me.LblF1.TabIndex = 1
        Me.LblF1.Text = "Bildgröße:"
        '
        'LblF2
        '
        Me.LblF2.AutoSize = True
        Me.LblF2.Location = New System.Drawing.Point(18, 62)
        Me.LblF2.Name = "LblF2"
        Me.LblF2.Size = New System.Drawing.Size(70, 13)
        Me.LblF2.TabIndex = 2
        Me.LblF2.Text = "Auflösung:"
        '
        'LblF3
        '
        Me.LblF3.AutoSize = True
        Me.LblF3.Location = New System.Drawing.Point(18, 82)
        Me.LblF3.Name = "LblF3"
        Me.LblF3.Size = New System.Drawing.Size(91, 13)
        Me.LblF3.TabIndex = 3
        Me.LblF3.Text = "Orientierung:"
        '
        'LblF4
        '
        Me.LblF4.AutoSize = True
        Me.LblF4.Location = New System.Drawing.Point(18, 102)
        Me.LblF4.Name = "LblF4"
        Me.LblF4.Size = New System.Drawing.Size(42, 13)
        Me.LblF4.TabIndex = 4
        Me.LblF4.Text = "Titel:"
        '
        'LblF5
        '
        Me.LblF5.AutoSize = True
        Me.LblF5.Location = New System.Drawing.Point(18, 122)
        Me.LblF5.Name = "LblF5"
        Me.LblF5.Size = New System.Drawing.Size(70, 13)
        Me.LblF5.TabIndex = 5
        Me.LblF5.Text = "Copyright:"
        '
        'LblF6
        '
        Me.LblF6.AutoSize = True
        Me.LblF6.Location = New System.Drawing.Point(18, 142)
        Me.LblF6.Name = "LblF6"
        Me.LblF6.Size = New System.Drawing.Size(91, 13)
        Me.LblF6.TabIndex = 6
        Me.LblF6.Text = "Beschreibung:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Ausrüstung"
        '
        'LblAus1
        '
        Me.LblAus1.AutoSize = True
        Me.LblAus1.Location = New System.Drawing.Point(18, 188)
        Me.LblAus1.Name = "LblAus1"
        Me.LblAus1.Size = New System.Drawing.Size(77, 13)
        Me.LblAus1.TabIndex = 8
        Me.LblAus1.Text = "Hersteller:"
        '
        'LblAus2
        '
        Me.LblAus2.AutoSize = True
        Me.LblAus2.Location = New System.Drawing.Point(18, 208)
        Me.LblAus2.Name = "LblAus2"
        Me.LblAus2.Size = New System.Drawing.Size(42, 13)
        Me.LblAus2.TabIndex = 9
        Me.LblAus2.Text = "Gerät:"
        '
        'LblAus3
        '
        Me.LblAus3.AutoSize = True
        Me.LblAus3.Location = New System.Drawing.Point(18, 228)
        Me.LblAus3.Name = "LblAus3"
        Me.LblAus3.Size = New System.Drawing.Size(63, 13)
        Me.LblAus3.TabIndex = 10
        Me.LblAus3.Text = "Software:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(8, 254)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Datum / Zeit"
        '
        'LblDT1
        '
        Me.LblDT1.AutoSize = True
        Me.LblDT1.Location = New System.Drawing.Point(18, 274)
        Me.LblDT1.Name = "LblDT1"
        Me.LblDT1.Size = New System.Drawing.Size(112, 13)
        Me.LblDT1.TabIndex = 12
        Me.LblDT1.Text = "Letzte Änderung:"
        '
        'LblDT2
        '
        Me.LblDT2.AutoSize = True
        Me.LblDT2.Location = New System.Drawing.Point(18, 294)
        Me.LblDT2.Name = "LblDT2"
        Me.LblDT2.Size = New System.Drawing.Size(63, 13)
        Me.LblDT2.TabIndex = 13
        Me.LblDT2.Text = "Original:"
        '
        'LblDT3
        '
        Me.LblDT3.AutoSize = True
        Me.LblDT3.Location = New System.Drawing.Point(18, 314)
        Me.LblDT3.Name = "LblDT3"
        Me.LblDT3.Size = New System.Drawing.Size(98, 13)
        Me.LblDT3.TabIndex = 14
        Me.LblDT3.Text = "Digitalisiert:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(8, 340)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "Aufnahme"
        '
        'LblAuf1
        '
        Me.LblAuf1.AutoSize = True
        Me.LblAuf1.Location = New System.Drawing.Point(18, 360)
        Me.LblAuf1.Name = "LblAuf1"
        Me.LblAuf1.Size = New System.Drawing.Size(112, 13)
        Me.LblAuf1.TabIndex = 16
        Me.LblAuf1.Text = "Belichtungszeit:"
        '
        'LblAuf2
        '
        Me.LblAuf2.AutoSize = True
        Me.LblAuf2.Location = New System.Drawing.Point(18, 380)
        Me.LblAuf2.Name = "LblAuf2"
        Me.LblAuf2.Size = New System.Drawing.Size(140, 13)
        Me.LblAuf2.TabIndex = 17
        Me.LblAuf2.Text = "Belichtungsprogramm:"
        '
        'LblAuf3
        '
        Me.LblAuf3.AutoSize = True
        Me.LblAuf3.Location = New System.Drawing.Point(18, 400)
        Me.LblAuf3.Name = "LblAuf3"
        Me.LblAuf3.Size = New System.Drawing.Size(119, 13)
        Me.LblAuf3.TabIndex = 18
        Me.LblAuf3.Text = "Belichtungsmodus:"
        '
        'LblAuf4
        '
        Me.LblAuf4.AutoSize = True
        Me.LblAuf4.Location = New System.Drawing.Point(18, 420)
        Me.LblAuf4.Name = "LblAuf4"
        Me.LblAuf4.Size = New System.Drawing.Size(49, 13)
        Me.LblAuf4.TabIndex = 19
        Me.LblAuf4.Text = "Blende:"
        '
        'LblAuf5
        '
        Me.LblAuf5.AutoSize = True
        Me.LblAuf5.Location = New System.Drawing.Point(18, 440)
        Me.LblAuf5.Name = "LblAuf5"
        Me.LblAuf5.Size = New System.Drawing.Size(140, 13)
        Me.LblAuf5.TabIndex = 20
        Me.LblAuf5.Text = "ISO Empfindlichkeit:"
        '
        'LblAuf6
        '
        Me.LblAuf6.AutoSize = True
        Me.LblAuf6.Location = New System.Drawing.Point(18, 460)
        Me.LblAuf6.Name = "LblAuf6"
        Me.LblAuf6.Size = New System.Drawing.Size(105, 13)
        Me.LblAuf6.TabIndex = 21
        Me.LblAuf6.Text = "Subjektabstand:"
        '
        'LblAuf7
        '
        Me.LblAuf7.AutoSize = True
        Me.LblAuf7.Location = New System.Drawing.Point(18, 480)
        Me.LblAuf7.Name = "LblAuf7"
        Me.LblAuf7.Size = New System.Drawing.Size(77, 13)
        Me.LblAuf7.TabIndex = 22
        Me.LblAuf7.Text = "Brennweite:"
        '
        'LblAuf8
        '
        Me.LblAuf8.AutoSize = True
        Me.LblAuf8.Location = New System.Drawing.Point(18, 500)
        Me.LblAuf8.Name = "LblAuf8"
        Me.LblAuf8.Size = New System.Drawing.Size(42, 13)
        Me.LblAuf8.TabIndex = 23
        Me.LblAuf8.Text = "Blitz:"
        '
        'LblAuf9
        '
        Me.LblAuf9.AutoSize = True
        Me.LblAuf9.Location = New System.Drawing.Point(18, 520)
        Me.LblAuf9.Name = "LblAuf9"
        Me.LblAuf9.Size = New System.Drawing.Size(84, 13)
        Me.LblAuf9.TabIndex = 24
        Me.LblAuf9.Text = "Lichtquelle:"
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 0)
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.RowHeadersVisible = False
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(696, 631)
        Me.Dgv.TabIndex = 1
        Me.Dgv.Visible = False
        '
        'PbxLaufbilder
        '
        Me.PbxLaufbilder.Location = New System.Drawing.Point(0, 10)
        Me.PbxLaufbilder.Name = "PbxLaufbilder"
        Me.PbxLaufbilder.Size = New System.Drawing.Size(271, 271)
        Me.PbxLaufbilder.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PbxLaufbilder.TabIndex = 0
        Me.PbxLaufbilder.TabStop = False
        Me.PbxLaufbilder.Visible = False
        '
        'TSUnten
        '
        Me.TSUnten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TSUnten.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TSUnten.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSLAnzahlGruppe1, Me.ToolStripSeparator8, Me.TSLAnzahlGruppe2, Me.ToolStripSeparator9, Me.TSLAnzahlFotos, Me.ToolStripSeparator10, Me.TSLLadezeit})
        Me.TSUnten.Location = New System.Drawing.Point(0, 0)
        Me.TSUnten.Name = "TSUnten"
        Me.TSUnten.Size = New System.Drawing.Size(1000, 27)
        Me.TSUnten.TabIndex = 0
        Me.TSUnten.Text = "TSUnten"
        '
        'TSLAnzahlGruppe1
        '
        Me.TSLAnzahlGruppe1.Name = "TSLAnzahlGruppe1"
        Me.TSLAnzahlGruppe1.Size = New System.Drawing.Size(58, 24)
        Me.TSLAnzahlGruppe1.Text = "0 Gruppen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 27)
        '
        'TSLAnzahlGruppe2
        '
        Me.TSLAnzahlGruppe2.Name = "TSLAnzahlGruppe2"
        Me.TSLAnzahlGruppe2.Size = New System.Drawing.Size(94, 24)
        Me.TSLAnzahlGruppe2.Text = "0 Unter-Gruppen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 27)
        '
        'TSLAnzahlFotos
        '
        Me.TSLAnzahlFotos.Name = "TSLAnzahlFotos"
        Me.TSLAnzahlFotos.Size = New System.Drawing.Size(46, 24)
        Me.TSLAnzahlFotos.Text = "0 Fotos"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 27)
        '
        'TSLLadezeit
        '
        Me.TSLLadezeit.Name = "TSLLadezeit"
        Me.TSLLadezeit.Size = New System.Drawing.Size(88, 24)
        Me.TSLLadezeit.Text = "Ladezeit: 0 mS"
        '
        'KontextMenüDgv
        '
        Me.KontextMenüDgv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FotoLöschenToolStripMenuItem, Me.BearbeitenToolStripMenuItem, Me.FilterSetzenToolStripMenuItem})
        Me.KontextMenüDgv.Name = "KontextMenüDgv"
        Me.KontextMenüDgv.Size = New System.Drawing.Size(147, 70)
        '
        'FotoLöschenToolStripMenuItem
        '
        Me.FotoLöschenToolStripMenuItem.Name = "FotoLöschenToolStripMenuItem"
        Me.FotoLöschenToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.FotoLöschenToolStripMenuItem.Text = "Foto &löschen"
        '
        'BearbeitenToolStripMenuItem
        '
        Me.BearbeitenToolStripMenuItem.Name = "BearbeitenToolStripMenuItem"
        Me.BearbeitenToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.BearbeitenToolStripMenuItem.Text = "&Bearbeiten"
        '
        'FilterSetzenToolStripMenuItem
        '
        Me.FilterSetzenToolStripMenuItem.Name = "FilterSetzenToolStripMenuItem"
        Me.FilterSetzenToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.FilterSetzenToolStripMenuItem.Text = "Filter setzen"
        '
        'KontextMenüNeugruppierung
        '
        Me.KontextMenüNeugruppierung.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NeueGruppierungTSMI})
        Me.KontextMenüNeugruppierung.Name = "KontextMenüNeugruppierung"
        Me.KontextMenüNeugruppierung.Size = New System.Drawing.Size(172, 26)
        '
        'NeueGruppierungTSMI
        '
        Me.NeueGruppierungTSMI.Name = "NeueGruppierungTSMI"
        Me.NeueGruppierungTSMI.Size = New System.Drawing.Size(171, 22)
        Me.NeueGruppierungTSMI.Text = "&Neue Gruppierung"
        '
        'KontextMenüThumpnails
        '
        Me.KontextMenüThumpnails.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DruckvorschauToolStripMenuItem, Me.DruckenToolStripMenuItem, Me.FixierenToolStripMenuItem, Me.FotoExportierenToolStripMenuItem})
        Me.KontextMenüThumpnails.Name = "KontextMenüThumpnails"
        Me.KontextMenüThumpnails.Size = New System.Drawing.Size(165, 92)
        '
        'DruckvorschauToolStripMenuItem
        '
        Me.DruckvorschauToolStripMenuItem.Name = "DruckvorschauToolStripMenuItem"
        Me.DruckvorschauToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.DruckvorschauToolStripMenuItem.Text = "Druck&vorschau"
        '
        'DruckenToolStripMenuItem
        '
        Me.DruckenToolStripMenuItem.Name = "DruckenToolStripMenuItem"
        Me.DruckenToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.DruckenToolStripMenuItem.Text = "&Drucken"
        '
        'FixierenToolStripMenuItem
        '
        Me.FixierenToolStripMenuItem.Name = "FixierenToolStripMenuItem"
        Me.FixierenToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.FixierenToolStripMenuItem.Text = "&Fixieren"
        '
        'FotoExportierenToolStripMenuItem
        '
        Me.FotoExportierenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BmpToolStripMenuItem, Me.GifToolStripMenuItem, Me.JpgToolStripMenuItem, Me.PngToolStripMenuItem, Me.TiffToolStripMenuItem, Me.WmfToolStripMenuItem})
        Me.FotoExportierenToolStripMenuItem.Name = "FotoExportierenToolStripMenuItem"
        Me.FotoExportierenToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.FotoExportierenToolStripMenuItem.Text = "Foto &exportieren"
        '
        'BmpToolStripMenuItem
        '
        Me.BmpToolStripMenuItem.Name = "BmpToolStripMenuItem"
        Me.BmpToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.BmpToolStripMenuItem.Text = "als &bmp"
        '
        'GifToolStripMenuItem
        '
        Me.GifToolStripMenuItem.Name = "GifToolStripMenuItem"
        Me.GifToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.GifToolStripMenuItem.Text = "als &gif"
        '
        'JpgToolStripMenuItem
        '
        Me.JpgToolStripMenuItem.Name = "JpgToolStripMenuItem"
        Me.JpgToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.JpgToolStripMenuItem.Text = "als &jpg"
        '
        'PngToolStripMenuItem
        '
        Me.PngToolStripMenuItem.Name = "PngToolStripMenuItem"
        Me.PngToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.PngToolStripMenuItem.Text = "als &png"
        '
        'TiffToolStripMenuItem
        '
        Me.TiffToolStripMenuItem.Name = "TiffToolStripMenuItem"
        Me.TiffToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.TiffToolStripMenuItem.Text = "als &tif"
        '
        'WmfToolStripMenuItem
        '
        Me.WmfToolStripMenuItem.Name = "WmfToolStripMenuItem"
        Me.WmfToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.WmfToolStripMenuItem.Text = "als &wmf"
        '
        'KontextMenüExport
        '
        Me.KontextMenüExport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportTSMI, Me.ExportBeendenTSMI})
        Me.KontextMenüExport.Name = "KontextMenüExport"
        Me.KontextMenüExport.Size = New System.Drawing.Size(153, 48)
        '
        'ExportTSMI
        '
        Me.ExportTSMI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI1, Me.TSMI2, Me.TSMI3, Me.TSMI4, Me.TSMI5, Me.TSMI6})
        Me.ExportTSMI.Name = "ExportTSMI"
        Me.ExportTSMI.Size = New System.Drawing.Size(152, 22)
        Me.ExportTSMI.Text = "&Export"
        '
        'TSMI1
        '
        Me.TSMI1.Visible = False
        Me.TSMI1.Name = "TSMI1"
        Me.TSMI1.Size = New System.Drawing.Size(120, 22)
        Me.TSMI1.Text = "als bmp"
        '
        'TSMI2
        '
        Me.TSMI2.Visible = False
        Me.TSMI2.Name = "TSMI2"
        Me.TSMI2.Size = New System.Drawing.Size(120, 22)
        Me.TSMI2.Text = "als gif"
        '
        'TSMI3
        '
        Me.TSMI3.Visible = False
        Me.TSMI3.Name = "TSMI3"
        Me.TSMI3.Size = New System.Drawing.Size(120, 22)
        Me.TSMI3.Text = "als jpg"
        '
        'TSMI4
        '
        Me.TSMI4.Visible = False
        Me.TSMI4.Name = "TSMI4"
        Me.TSMI4.Size = New System.Drawing.Size(120, 22)
        Me.TSMI4.Text = "als png"
        '
        'TSMI5
        '
        Me.TSMI5.Visible = False
        Me.TSMI5.Name = "TSMI5"
        Me.TSMI5.Size = New System.Drawing.Size(120, 22)
        Me.TSMI5.Text = "als tif"
        '
        'TSMI6
        '
        Me.TSMI6.Visible = False
        Me.TSMI6.Name = "TSMI6"
        Me.TSMI6.Size = New System.Drawing.Size(120, 22)
        Me.TSMI6.Text = "als wmf"
        '
        'ExportBeendenTSMI
        '
        Me.ExportBeendenTSMI.Name = "ExportBeendenTSMI"
        Me.ExportBeendenTSMI.Size = New System.Drawing.Size(152, 22)
        Me.ExportBeendenTSMI.Text = "Export &beenden"
        '
        'TmrLaufbilder
        '
        Me.TmrLaufbilder.Enabled = True
        Me.TmrLaufbilder.Interval = 10
        '
        'TmrSlideshow
        '
        Me.TmrSlideshow.Interval = 4000
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(128, 64)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.Add(Global.FotoVerwalter.My.Resources.Resources.NorsaniaLogoNeu)
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'FrmHauptfenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.SplitContainer3)
        Me.Name = "FrmHauptfenster"
        Me.Text = "FotoVerwalter"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.KontextMenüExport.ResumeLayout(False)
        Me.KontextMenüThumpnails.ResumeLayout(False)
        Me.KontextMenüNeugruppierung.ResumeLayout(False)
        Me.KontextMenüDgv.ResumeLayout(False)
        Me.TSUnten.ResumeLayout(False)
        Me.TSUnten.PerformLayout()
        CType(Me.PbxLaufbilder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbxMetadaten.ResumeLayout(False)
        Me.GbxMetadaten.PerformLayout()
        CType(Me.Pbx0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbxSuche.ResumeLayout(False)
        Me.GbxSuche.PerformLayout()
        Me.GbxFilter.ResumeLayout(False)
        Me.GbxFilter.PerformLayout()
        Me.TS1.ResumeLayout(False)
        Me.TS1.PerformLayout()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.Panel2.PerformLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Dgv As DataGridView
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents Pbx0 As PictureBox
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents SplitContainer4 As SplitContainer
    Friend WithEvents GbxFilter As GroupBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents PrintImage As Printing.PrintDocument
    Friend WithEvents PbxLaufbilder As PictureBox
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents TmrLaufbilder As Timer
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents KontextMenüDgv As ContextMenuStrip
    Friend WithEvents FotoLöschenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GbxMetadaten As GroupBox
    Friend WithEvents LblAus1 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents LblF6 As Label
    Friend WithEvents LblF5 As Label
    Friend WithEvents LblF4 As Label
    Friend WithEvents LblF3 As Label
    Friend WithEvents LblF2 As Label
    Friend WithEvents LblF1 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LblAus3 As Label
    Friend WithEvents LblAus2 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents LblDT3 As Label
    Friend WithEvents LblDT2 As Label
    Friend WithEvents LblDT1 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents LblAuf9 As Label
    Friend WithEvents LblAuf8 As Label
    Friend WithEvents LblAuf7 As Label
    Friend WithEvents LblAuf6 As Label
    Friend WithEvents LblAuf5 As Label
    Friend WithEvents LblAuf4 As Label
    Friend WithEvents LblAuf3 As Label
    Friend WithEvents LblAuf2 As Label
    Friend WithEvents LblAuf1 As Label
    Friend WithEvents DtpAufnahmetag As DateTimePicker
    Friend WithEvents CbxJahr As ComboBox
    Friend WithEvents CbxName As ComboBox
    Friend WithEvents CbxGruppe1 As ComboBox
    Friend WithEvents RdbtnAufnahmetag As RadioButton
    Friend WithEvents CbxGruppe2 As ComboBox
    Friend WithEvents GbxSuche As GroupBox
    Friend WithEvents CbxSuchfeld As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TbxSuchtext As TextBox
    Friend WithEvents TS1 As ToolStrip
    Friend WithEvents TSBtnEnde As ToolStripButton
    Friend WithEvents ToolStripDropDownButton1 As ToolStripDropDownButton
    Friend WithEvents TSBLaden As ToolStripButton
    Friend WithEvents ToolStripDropDownButton2 As ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents InAnderemVerzeichnisToolStripMenuItem1 As ToolStripMenuItem
End Class
