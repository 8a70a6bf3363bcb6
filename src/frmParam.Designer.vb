Partial Class frmParam
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParam))
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ContextMenuDessin = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SupprimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemplacerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Choix1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Choix2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Choix3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Choix4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FichierToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NouveauToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OuvrirToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnregistrerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnregistrersousToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImprimerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AperçuavantimpressionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuitterToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnulerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RétablirToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.CouperToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopierToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SélectionnertoutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutilsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersonnaliserToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiseÀJourBibliothèqueToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DemanderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuTéléchargerMaj = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParamètresParDéfautToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RéférencesClientToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImporterToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EffacerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AideToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SommaireToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechercherToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ÀproposdeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModèleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CôtéToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DessusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DInitialeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotationLibreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiseEnPlanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterPDFVue3DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterModeleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RafraichirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FichierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NouveauToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OuvrirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.EnregistrerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnregistrersousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImprimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AperçuavantimpressionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuitterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnulerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RétablirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CouperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SélectionnertoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutilsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersonnaliserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiseÀJourBibliothèqueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParamètresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParDéfautToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RéférencesClientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EffacerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImporterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SommaireToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechercherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ÀproposdeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuModele = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuMod_Vue = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuVueFace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuVueCote = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuVueDessus = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuVueInit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuVueRotLib = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuVueRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuModModifier = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuModExporter = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.TabToursLimons = New System.Windows.Forms.TabPage()
        Me.rtfLIMONS = New System.Windows.Forms.RichTextBox()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.chkPot3mLIMON = New System.Windows.Forms.CheckBox()
        Me.cbMailleBaseLIMON = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cbPlateauxLIMON = New System.Windows.Forms.ComboBox()
        Me.cbModeleLIMON = New System.Windows.Forms.ComboBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.chkAfficheCotesLIMON = New System.Windows.Forms.CheckBox()
        Me.ChoixDepart = New System.Windows.Forms.CheckBox()
        Me.btnComposeTLIMON = New System.Windows.Forms.Button()
        Me.TxtHauteurLimon = New System.Windows.Forms.TextBox()
        Me.CbConfigTourLimon = New System.Windows.Forms.ComboBox()
        Me.CbLPalierLimon = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TxtLongueurLimon = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.CbLVoleeLimon = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.tabTourEscalier = New System.Windows.Forms.TabPage()
        Me.rtfTESCALU = New System.Windows.Forms.RichTextBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.chkCotesModeleTESCALU = New System.Windows.Forms.CheckBox()
        Me.cbConfigTourEsca = New System.Windows.Forms.ComboBox()
        Me.btnModeliserTESCALU = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.CbLargeurEsca = New System.Windows.Forms.ComboBox()
        Me.TxtHauteuresca = New System.Windows.Forms.TextBox()
        Me.TxtLongueurEsca = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.chk3mTESCAL = New System.Windows.Forms.CheckBox()
        Me.cbMailleBaseTESCAL = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cbPlateauxTESCAL = New System.Windows.Forms.ComboBox()
        Me.CbModèleTESCAL = New System.Windows.Forms.ComboBox()
        Me.tabTarif = New System.Windows.Forms.TabPage()
        Me.btnSaveBIB = New System.Windows.Forms.Button()
        Me.GridTarif = New System.Windows.Forms.DataGridView()
        Me.RéférenceDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RefClient2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DésignationDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrixUDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PoidsUDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FamilleDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClassementDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TarifBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MultiDECDataSet = New Global.MultiDEC.MultiDECDataSet()
        Me.tabDecompte = New System.Windows.Forms.TabPage()
        Me.GridDecompte = New System.Windows.Forms.DataGridView()
        Me.Référence = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TarifBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.RefClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Désignation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantité = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrixTarif = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrixU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Montant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PoidsU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PoidsT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Famille = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Classement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RefModule = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.btnExportPDF3D = New System.Windows.Forms.Button()
        Me.btnExportCSV = New System.Windows.Forms.Button()
        Me.chkRefClient = New System.Windows.Forms.CheckBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.btnExportPDF = New System.Windows.Forms.Button()
        Me.btnDecompte = New System.Windows.Forms.Button()
        Me.btnExportExcel = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtPoidsTotal = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtMontantTotal = New System.Windows.Forms.TextBox()
        Me.tabStructure = New System.Windows.Forms.TabPage()
        Me.FondModèle3D = New vdScrollableControl.vdScrollableControl()
        Me.TabPlateforme = New System.Windows.Forms.TabPage()
        Me.TabRefDevis = New System.Windows.Forms.TabPage()
        Me.rtfGENERAL = New System.Windows.Forms.RichTextBox()
        Me.grpInfoDevis = New System.Windows.Forms.GroupBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtRefDecompte = New System.Windows.Forms.TextBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.btnNumAuto = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtChantier = New System.Windows.Forms.TextBox()
        Me.txtClient = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnSafeAccess = New System.Windows.Forms.Button()
        Me.btnTourLimon = New System.Windows.Forms.Button()
        Me.btnTourAlu = New System.Windows.Forms.Button()
        Me.btnFacade = New System.Windows.Forms.Button()
        Me.tabcontrol2 = New System.Windows.Forms.TabControl()
        Me.TabFacade2020 = New System.Windows.Forms.TabPage()
        Me.GroupBox27 = New System.Windows.Forms.GroupBox()
        Me.PictureBox14 = New System.Windows.Forms.PictureBox()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.TabSafeAccess = New System.Windows.Forms.TabPage()
        Me.PictureBoxIllustration = New System.Windows.Forms.PictureBox()
        Me.PictureBoxLogoMultiDEC = New System.Windows.Forms.PictureBox()
        Me.PictureBoxLogoBrinetro = New System.Windows.Forms.PictureBox()
        Me.GroupBoxCaracteristiques = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.btnUncheckCotesSA = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnUncheckedDetail = New System.Windows.Forms.Button()
        Me.groupeConfig2 = New System.Windows.Forms.GroupBox()
        Me.btnUncheckedL02 = New System.Windows.Forms.Button()
        Me.btnUncheckedDA02 = New System.Windows.Forms.Button()
        Me.btnUncheckedSC02 = New System.Windows.Forms.Button()
        Me.btnUncheckedRM02 = New System.Windows.Forms.Button()
        Me.btnUncheckedFD02 = New System.Windows.Forms.Button()
        Me.cbLongUtile02 = New System.Windows.Forms.ComboBox()
        Me.lblLevage = New System.Windows.Forms.Label()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.btnUncheckedL = New System.Windows.Forms.Button()
        Me.btnUncheckedSC = New System.Windows.Forms.Button()
        Me.btnUncheckedDA = New System.Windows.Forms.Button()
        Me.btnUncheckedRM = New System.Windows.Forms.Button()
        Me.btnUncheckedFD = New System.Windows.Forms.Button()
        Me.btnUncheckedPL = New System.Windows.Forms.Button()
        Me.cbLongUtile = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblDoubleAccess = New System.Windows.Forms.Label()
        Me.btnEssaiSafeAccess = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LblRoues = New System.Windows.Forms.Label()
        Me.LblLongueurUtile = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.ContextMenuDessin.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.TabToursLimons.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox22.SuspendLayout()
        Me.tabTourEscalier.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.tabTarif.SuspendLayout()
        CType(Me.GridTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TarifBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MultiDECDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDecompte.SuspendLayout()
        CType(Me.GridDecompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TarifBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox12.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStructure.SuspendLayout()
        Me.TabRefDevis.SuspendLayout()
        Me.grpInfoDevis.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.tabcontrol2.SuspendLayout()
        Me.TabFacade2020.SuspendLayout()
        Me.GroupBox27.SuspendLayout()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSafeAccess.SuspendLayout()
        CType(Me.PictureBoxIllustration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxLogoMultiDEC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxLogoBrinetro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxCaracteristiques.SuspendLayout()
        Me.groupeConfig2.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuDessin
        '
        Me.ContextMenuDessin.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuDessin.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupprimerToolStripMenuItem, Me.RemplacerToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.ContextMenuDessin.Name = "ContextMenuDessin"
        Me.ContextMenuDessin.Size = New System.Drawing.Size(151, 70)
        '
        'SupprimerToolStripMenuItem
        '
        Me.SupprimerToolStripMenuItem.Name = "SupprimerToolStripMenuItem"
        Me.SupprimerToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.SupprimerToolStripMenuItem.Text = "Supprimer"
        '
        'RemplacerToolStripMenuItem
        '
        Me.RemplacerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Choix1ToolStripMenuItem, Me.Choix2ToolStripMenuItem, Me.Choix3ToolStripMenuItem, Me.Choix4ToolStripMenuItem})
        Me.RemplacerToolStripMenuItem.Name = "RemplacerToolStripMenuItem"
        Me.RemplacerToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.RemplacerToolStripMenuItem.Text = "Remplacer par"
        '
        'Choix1ToolStripMenuItem
        '
        Me.Choix1ToolStripMenuItem.Name = "Choix1ToolStripMenuItem"
        Me.Choix1ToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.Choix1ToolStripMenuItem.Text = "Choix1"
        '
        'Choix2ToolStripMenuItem
        '
        Me.Choix2ToolStripMenuItem.Name = "Choix2ToolStripMenuItem"
        Me.Choix2ToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.Choix2ToolStripMenuItem.Text = "Choix2"
        '
        'Choix3ToolStripMenuItem
        '
        Me.Choix3ToolStripMenuItem.Name = "Choix3ToolStripMenuItem"
        Me.Choix3ToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.Choix3ToolStripMenuItem.Text = "Choix3"
        '
        'Choix4ToolStripMenuItem
        '
        Me.Choix4ToolStripMenuItem.Name = "Choix4ToolStripMenuItem"
        Me.Choix4ToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.Choix4ToolStripMenuItem.Text = "Choix4"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(150, 22)
        Me.ToolStripMenuItem1.Text = "Annuler"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FichierToolStripMenuItem1, Me.EditionToolStripMenuItem1, Me.OutilsToolStripMenuItem1, Me.AideToolStripMenuItem1, Me.ModèleToolStripMenuItem})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1211, 23)
        Me.MenuStrip1.TabIndex = 26
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FichierToolStripMenuItem1
        '
        Me.FichierToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NouveauToolStripMenuItem1, Me.OuvrirToolStripMenuItem1, Me.toolStripSeparator6, Me.EnregistrerToolStripMenuItem1, Me.EnregistrersousToolStripMenuItem1, Me.toolStripSeparator7, Me.ImprimerToolStripMenuItem1, Me.AperçuavantimpressionToolStripMenuItem1, Me.toolStripSeparator8, Me.QuitterToolStripMenuItem1})
        Me.FichierToolStripMenuItem1.Name = "FichierToolStripMenuItem1"
        Me.FichierToolStripMenuItem1.Size = New System.Drawing.Size(54, 19)
        Me.FichierToolStripMenuItem1.Text = "&Fichier"
        '
        'NouveauToolStripMenuItem1
        '
        Me.NouveauToolStripMenuItem1.Image = CType(resources.GetObject("NouveauToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.NouveauToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NouveauToolStripMenuItem1.Name = "NouveauToolStripMenuItem1"
        Me.NouveauToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.NouveauToolStripMenuItem1.Text = "&Nouveau"
        '
        'OuvrirToolStripMenuItem1
        '
        Me.OuvrirToolStripMenuItem1.Image = CType(resources.GetObject("OuvrirToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.OuvrirToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OuvrirToolStripMenuItem1.Name = "OuvrirToolStripMenuItem1"
        Me.OuvrirToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.OuvrirToolStripMenuItem1.Text = "&Ouvrir"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(202, 6)
        '
        'EnregistrerToolStripMenuItem1
        '
        Me.EnregistrerToolStripMenuItem1.Image = CType(resources.GetObject("EnregistrerToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.EnregistrerToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EnregistrerToolStripMenuItem1.Name = "EnregistrerToolStripMenuItem1"
        Me.EnregistrerToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.EnregistrerToolStripMenuItem1.Text = "&Enregistrer"
        '
        'EnregistrersousToolStripMenuItem1
        '
        Me.EnregistrersousToolStripMenuItem1.Name = "EnregistrersousToolStripMenuItem1"
        Me.EnregistrersousToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.EnregistrersousToolStripMenuItem1.Text = "Enregistrer &sous"
        '
        'toolStripSeparator7
        '
        Me.toolStripSeparator7.Name = "toolStripSeparator7"
        Me.toolStripSeparator7.Size = New System.Drawing.Size(202, 6)
        '
        'ImprimerToolStripMenuItem1
        '
        Me.ImprimerToolStripMenuItem1.Enabled = False
        Me.ImprimerToolStripMenuItem1.Image = CType(resources.GetObject("ImprimerToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ImprimerToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimerToolStripMenuItem1.Name = "ImprimerToolStripMenuItem1"
        Me.ImprimerToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.ImprimerToolStripMenuItem1.Text = "&Imprimer"
        '
        'AperçuavantimpressionToolStripMenuItem1
        '
        Me.AperçuavantimpressionToolStripMenuItem1.Enabled = False
        Me.AperçuavantimpressionToolStripMenuItem1.Image = CType(resources.GetObject("AperçuavantimpressionToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.AperçuavantimpressionToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AperçuavantimpressionToolStripMenuItem1.Name = "AperçuavantimpressionToolStripMenuItem1"
        Me.AperçuavantimpressionToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.AperçuavantimpressionToolStripMenuItem1.Text = "Aperçu a&vant impression"
        '
        'toolStripSeparator8
        '
        Me.toolStripSeparator8.Name = "toolStripSeparator8"
        Me.toolStripSeparator8.Size = New System.Drawing.Size(202, 6)
        '
        'QuitterToolStripMenuItem1
        '
        Me.QuitterToolStripMenuItem1.Name = "QuitterToolStripMenuItem1"
        Me.QuitterToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.QuitterToolStripMenuItem1.Text = "&Quitter"
        '
        'EditionToolStripMenuItem1
        '
        Me.EditionToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnnulerToolStripMenuItem1, Me.RétablirToolStripMenuItem1, Me.toolStripSeparator9, Me.CouperToolStripMenuItem1, Me.CopierToolStripMenuItem1, Me.CollerToolStripMenuItem1, Me.toolStripSeparator10, Me.SélectionnertoutToolStripMenuItem1})
        Me.EditionToolStripMenuItem1.Name = "EditionToolStripMenuItem1"
        Me.EditionToolStripMenuItem1.Size = New System.Drawing.Size(56, 19)
        Me.EditionToolStripMenuItem1.Text = "&Edition"
        '
        'AnnulerToolStripMenuItem1
        '
        Me.AnnulerToolStripMenuItem1.Image = My.Resources.Resources.Undo
        Me.AnnulerToolStripMenuItem1.Name = "AnnulerToolStripMenuItem1"
        Me.AnnulerToolStripMenuItem1.Size = New System.Drawing.Size(164, 22)
        Me.AnnulerToolStripMenuItem1.Text = "&Annuler"
        '
        'RétablirToolStripMenuItem1
        '
        Me.RétablirToolStripMenuItem1.Image = My.Resources.Resources.Redo
        Me.RétablirToolStripMenuItem1.Name = "RétablirToolStripMenuItem1"
        Me.RétablirToolStripMenuItem1.Size = New System.Drawing.Size(164, 22)
        Me.RétablirToolStripMenuItem1.Text = "&Rétablir"
        '
        'toolStripSeparator9
        '
        Me.toolStripSeparator9.Name = "toolStripSeparator9"
        Me.toolStripSeparator9.Size = New System.Drawing.Size(161, 6)
        '
        'CouperToolStripMenuItem1
        '
        Me.CouperToolStripMenuItem1.Enabled = False
        Me.CouperToolStripMenuItem1.Image = CType(resources.GetObject("CouperToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.CouperToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CouperToolStripMenuItem1.Name = "CouperToolStripMenuItem1"
        Me.CouperToolStripMenuItem1.Size = New System.Drawing.Size(164, 22)
        Me.CouperToolStripMenuItem1.Text = "&Couper"
        '
        'CopierToolStripMenuItem1
        '
        Me.CopierToolStripMenuItem1.Enabled = False
        Me.CopierToolStripMenuItem1.Image = CType(resources.GetObject("CopierToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.CopierToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopierToolStripMenuItem1.Name = "CopierToolStripMenuItem1"
        Me.CopierToolStripMenuItem1.Size = New System.Drawing.Size(164, 22)
        Me.CopierToolStripMenuItem1.Text = "Co&pier"
        '
        'CollerToolStripMenuItem1
        '
        Me.CollerToolStripMenuItem1.Enabled = False
        Me.CollerToolStripMenuItem1.Image = CType(resources.GetObject("CollerToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.CollerToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CollerToolStripMenuItem1.Name = "CollerToolStripMenuItem1"
        Me.CollerToolStripMenuItem1.Size = New System.Drawing.Size(164, 22)
        Me.CollerToolStripMenuItem1.Text = "Co&ller"
        '
        'toolStripSeparator10
        '
        Me.toolStripSeparator10.Name = "toolStripSeparator10"
        Me.toolStripSeparator10.Size = New System.Drawing.Size(161, 6)
        '
        'SélectionnertoutToolStripMenuItem1
        '
        Me.SélectionnertoutToolStripMenuItem1.Enabled = False
        Me.SélectionnertoutToolStripMenuItem1.Name = "SélectionnertoutToolStripMenuItem1"
        Me.SélectionnertoutToolStripMenuItem1.Size = New System.Drawing.Size(164, 22)
        Me.SélectionnertoutToolStripMenuItem1.Text = "Sélectio&nner tout"
        '
        'OutilsToolStripMenuItem1
        '
        Me.OutilsToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PersonnaliserToolStripMenuItem1, Me.OptionsToolStripMenuItem1, Me.MiseÀJourBibliothèqueToolStripMenuItem1, Me.ParamètresParDéfautToolStripMenuItem, Me.RéférencesClientToolStripMenuItem1})
        Me.OutilsToolStripMenuItem1.Name = "OutilsToolStripMenuItem1"
        Me.OutilsToolStripMenuItem1.Size = New System.Drawing.Size(50, 19)
        Me.OutilsToolStripMenuItem1.Text = "&Outils"
        '
        'PersonnaliserToolStripMenuItem1
        '
        Me.PersonnaliserToolStripMenuItem1.Enabled = False
        Me.PersonnaliserToolStripMenuItem1.Name = "PersonnaliserToolStripMenuItem1"
        Me.PersonnaliserToolStripMenuItem1.Size = New System.Drawing.Size(202, 22)
        Me.PersonnaliserToolStripMenuItem1.Text = "&Personnaliser"
        '
        'OptionsToolStripMenuItem1
        '
        Me.OptionsToolStripMenuItem1.Enabled = False
        Me.OptionsToolStripMenuItem1.Name = "OptionsToolStripMenuItem1"
        Me.OptionsToolStripMenuItem1.Size = New System.Drawing.Size(202, 22)
        Me.OptionsToolStripMenuItem1.Text = "&Options"
        '
        'MiseÀJourBibliothèqueToolStripMenuItem1
        '
        Me.MiseÀJourBibliothèqueToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstallerToolStripMenuItem, Me.DemanderToolStripMenuItem, Me.ToolStripMenuItem2, Me.ToolStripMenuTéléchargerMaj})
        Me.MiseÀJourBibliothèqueToolStripMenuItem1.Name = "MiseÀJourBibliothèqueToolStripMenuItem1"
        Me.MiseÀJourBibliothèqueToolStripMenuItem1.Size = New System.Drawing.Size(202, 22)
        Me.MiseÀJourBibliothèqueToolStripMenuItem1.Text = "Mise à jour bibliothèque"
        '
        'InstallerToolStripMenuItem
        '
        Me.InstallerToolStripMenuItem.Name = "InstallerToolStripMenuItem"
        Me.InstallerToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.InstallerToolStripMenuItem.Text = "Installer"
        '
        'DemanderToolStripMenuItem
        '
        Me.DemanderToolStripMenuItem.Name = "DemanderToolStripMenuItem"
        Me.DemanderToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.DemanderToolStripMenuItem.Text = "Demander"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(132, 6)
        '
        'ToolStripMenuTéléchargerMaj
        '
        Me.ToolStripMenuTéléchargerMaj.Name = "ToolStripMenuTéléchargerMaj"
        Me.ToolStripMenuTéléchargerMaj.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuTéléchargerMaj.Text = "Télécharger"
        '
        'ParamètresParDéfautToolStripMenuItem
        '
        Me.ParamètresParDéfautToolStripMenuItem.Name = "ParamètresParDéfautToolStripMenuItem"
        Me.ParamètresParDéfautToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ParamètresParDéfautToolStripMenuItem.Text = "Paramètres par défaut"
        '
        'RéférencesClientToolStripMenuItem1
        '
        Me.RéférencesClientToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImporterToolStripMenuItem1, Me.ExporterToolStripMenuItem1, Me.EffacerToolStripMenuItem1})
        Me.RéférencesClientToolStripMenuItem1.Name = "RéférencesClientToolStripMenuItem1"
        Me.RéférencesClientToolStripMenuItem1.Size = New System.Drawing.Size(202, 22)
        Me.RéférencesClientToolStripMenuItem1.Text = "Références client"
        '
        'ImporterToolStripMenuItem1
        '
        Me.ImporterToolStripMenuItem1.Name = "ImporterToolStripMenuItem1"
        Me.ImporterToolStripMenuItem1.Size = New System.Drawing.Size(120, 22)
        Me.ImporterToolStripMenuItem1.Text = "Importer"
        '
        'ExporterToolStripMenuItem1
        '
        Me.ExporterToolStripMenuItem1.Name = "ExporterToolStripMenuItem1"
        Me.ExporterToolStripMenuItem1.Size = New System.Drawing.Size(120, 22)
        Me.ExporterToolStripMenuItem1.Text = "Exporter"
        '
        'EffacerToolStripMenuItem1
        '
        Me.EffacerToolStripMenuItem1.Name = "EffacerToolStripMenuItem1"
        Me.EffacerToolStripMenuItem1.Size = New System.Drawing.Size(120, 22)
        Me.EffacerToolStripMenuItem1.Text = "Effacer"
        '
        'AideToolStripMenuItem1
        '
        Me.AideToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SommaireToolStripMenuItem1, Me.IndexToolStripMenuItem1, Me.RechercherToolStripMenuItem1, Me.toolStripSeparator11, Me.ÀproposdeToolStripMenuItem1})
        Me.AideToolStripMenuItem1.Name = "AideToolStripMenuItem1"
        Me.AideToolStripMenuItem1.Size = New System.Drawing.Size(43, 19)
        Me.AideToolStripMenuItem1.Text = "&Aide"
        '
        'SommaireToolStripMenuItem1
        '
        Me.SommaireToolStripMenuItem1.Enabled = False
        Me.SommaireToolStripMenuItem1.Name = "SommaireToolStripMenuItem1"
        Me.SommaireToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
        Me.SommaireToolStripMenuItem1.Text = "&Sommaire"
        '
        'IndexToolStripMenuItem1
        '
        Me.IndexToolStripMenuItem1.Enabled = False
        Me.IndexToolStripMenuItem1.Name = "IndexToolStripMenuItem1"
        Me.IndexToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
        Me.IndexToolStripMenuItem1.Text = "&Index"
        '
        'RechercherToolStripMenuItem1
        '
        Me.RechercherToolStripMenuItem1.Enabled = False
        Me.RechercherToolStripMenuItem1.Name = "RechercherToolStripMenuItem1"
        Me.RechercherToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
        Me.RechercherToolStripMenuItem1.Text = "&Rechercher"
        '
        'toolStripSeparator11
        '
        Me.toolStripSeparator11.Name = "toolStripSeparator11"
        Me.toolStripSeparator11.Size = New System.Drawing.Size(144, 6)
        '
        'ÀproposdeToolStripMenuItem1
        '
        Me.ÀproposdeToolStripMenuItem1.Name = "ÀproposdeToolStripMenuItem1"
        Me.ÀproposdeToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
        Me.ÀproposdeToolStripMenuItem1.Text = "À &propos de..."
        '
        'ModèleToolStripMenuItem
        '
        Me.ModèleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VueToolStripMenuItem, Me.MiseEnPlanToolStripMenuItem, Me.ExporterModeleToolStripMenuItem, Me.RafraichirToolStripMenuItem})
        Me.ModèleToolStripMenuItem.Enabled = False
        Me.ModèleToolStripMenuItem.Name = "ModèleToolStripMenuItem"
        Me.ModèleToolStripMenuItem.Size = New System.Drawing.Size(59, 19)
        Me.ModèleToolStripMenuItem.Text = "Modèle"
        '
        'VueToolStripMenuItem
        '
        Me.VueToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FaceToolStripMenuItem, Me.CôtéToolStripMenuItem, Me.DessusToolStripMenuItem, Me.DInitialeToolStripMenuItem, Me.RotationLibreToolStripMenuItem})
        Me.VueToolStripMenuItem.Image = My.Resources.Resources.box
        Me.VueToolStripMenuItem.Name = "VueToolStripMenuItem"
        Me.VueToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.VueToolStripMenuItem.Text = "Vue"
        '
        'FaceToolStripMenuItem
        '
        Me.FaceToolStripMenuItem.Image = My.Resources.Resources._3DVFRONT
        Me.FaceToolStripMenuItem.Name = "FaceToolStripMenuItem"
        Me.FaceToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.FaceToolStripMenuItem.Text = "Face"
        '
        'CôtéToolStripMenuItem
        '
        Me.CôtéToolStripMenuItem.Image = My.Resources.Resources._3DVLEFT
        Me.CôtéToolStripMenuItem.Name = "CôtéToolStripMenuItem"
        Me.CôtéToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.CôtéToolStripMenuItem.Text = "Côté"
        '
        'DessusToolStripMenuItem
        '
        Me.DessusToolStripMenuItem.Image = My.Resources.Resources._3DVTOP
        Me.DessusToolStripMenuItem.Name = "DessusToolStripMenuItem"
        Me.DessusToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.DessusToolStripMenuItem.Text = "Dessus"
        '
        'DInitialeToolStripMenuItem
        '
        Me.DInitialeToolStripMenuItem.Image = My.Resources.Resources._3D_wcs
        Me.DInitialeToolStripMenuItem.Name = "DInitialeToolStripMenuItem"
        Me.DInitialeToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.DInitialeToolStripMenuItem.Text = "3D initiale"
        '
        'RotationLibreToolStripMenuItem
        '
        Me.RotationLibreToolStripMenuItem.Image = My.Resources.Resources.Rotate3D
        Me.RotationLibreToolStripMenuItem.Name = "RotationLibreToolStripMenuItem"
        Me.RotationLibreToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.RotationLibreToolStripMenuItem.Text = "Rotation Libre"
        '
        'MiseEnPlanToolStripMenuItem
        '
        Me.MiseEnPlanToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExporterToolStripMenuItem2, Me.ExporterPDFVue3DToolStripMenuItem})
        Me.MiseEnPlanToolStripMenuItem.Image = My.Resources.Resources.layouts
        Me.MiseEnPlanToolStripMenuItem.Name = "MiseEnPlanToolStripMenuItem"
        Me.MiseEnPlanToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.MiseEnPlanToolStripMenuItem.Text = "Mise en plan"
        '
        'ExporterToolStripMenuItem2
        '
        Me.ExporterToolStripMenuItem2.Image = My.Resources.Resources.acro
        Me.ExporterToolStripMenuItem2.Name = "ExporterToolStripMenuItem2"
        Me.ExporterToolStripMenuItem2.Size = New System.Drawing.Size(180, 22)
        Me.ExporterToolStripMenuItem2.Text = "Exporter PDF 3 vues"
        '
        'ExporterPDFVue3DToolStripMenuItem
        '
        Me.ExporterPDFVue3DToolStripMenuItem.Image = My.Resources.Resources.acro
        Me.ExporterPDFVue3DToolStripMenuItem.Name = "ExporterPDFVue3DToolStripMenuItem"
        Me.ExporterPDFVue3DToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ExporterPDFVue3DToolStripMenuItem.Text = "Exporter PDF vue 3D"
        '
        'ExporterModeleToolStripMenuItem
        '
        Me.ExporterModeleToolStripMenuItem.Image = My.Resources.Resources.SaveAs
        Me.ExporterModeleToolStripMenuItem.Name = "ExporterModeleToolStripMenuItem"
        Me.ExporterModeleToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.ExporterModeleToolStripMenuItem.Text = "Exporter"
        '
        'RafraichirToolStripMenuItem
        '
        Me.RafraichirToolStripMenuItem.Name = "RafraichirToolStripMenuItem"
        Me.RafraichirToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.RafraichirToolStripMenuItem.Text = "Rafraichir"
        '
        'FichierToolStripMenuItem
        '
        Me.FichierToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NouveauToolStripMenuItem, Me.OuvrirToolStripMenuItem, Me.toolStripSeparator, Me.EnregistrerToolStripMenuItem, Me.EnregistrersousToolStripMenuItem, Me.toolStripSeparator1, Me.ImprimerToolStripMenuItem, Me.AperçuavantimpressionToolStripMenuItem, Me.toolStripSeparator2, Me.QuitterToolStripMenuItem})
        Me.FichierToolStripMenuItem.Name = "FichierToolStripMenuItem"
        Me.FichierToolStripMenuItem.Size = New System.Drawing.Size(54, 19)
        Me.FichierToolStripMenuItem.Text = "&Fichier"
        '
        'NouveauToolStripMenuItem
        '
        Me.NouveauToolStripMenuItem.Image = CType(resources.GetObject("NouveauToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NouveauToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NouveauToolStripMenuItem.Name = "NouveauToolStripMenuItem"
        Me.NouveauToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NouveauToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.NouveauToolStripMenuItem.Text = "&Nouveau"
        '
        'OuvrirToolStripMenuItem
        '
        Me.OuvrirToolStripMenuItem.Image = CType(resources.GetObject("OuvrirToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OuvrirToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OuvrirToolStripMenuItem.Name = "OuvrirToolStripMenuItem"
        Me.OuvrirToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OuvrirToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.OuvrirToolStripMenuItem.Text = "&Ouvrir"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(202, 6)
        '
        'EnregistrerToolStripMenuItem
        '
        Me.EnregistrerToolStripMenuItem.Image = CType(resources.GetObject("EnregistrerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EnregistrerToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EnregistrerToolStripMenuItem.Name = "EnregistrerToolStripMenuItem"
        Me.EnregistrerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.EnregistrerToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.EnregistrerToolStripMenuItem.Text = "&Enregistrer"
        '
        'EnregistrersousToolStripMenuItem
        '
        Me.EnregistrersousToolStripMenuItem.Name = "EnregistrersousToolStripMenuItem"
        Me.EnregistrersousToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.EnregistrersousToolStripMenuItem.Text = "Enregistrer &sous"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(202, 6)
        '
        'ImprimerToolStripMenuItem
        '
        Me.ImprimerToolStripMenuItem.Enabled = False
        Me.ImprimerToolStripMenuItem.Image = CType(resources.GetObject("ImprimerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImprimerToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimerToolStripMenuItem.Name = "ImprimerToolStripMenuItem"
        Me.ImprimerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ImprimerToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ImprimerToolStripMenuItem.Text = "&Imprimer"
        '
        'AperçuavantimpressionToolStripMenuItem
        '
        Me.AperçuavantimpressionToolStripMenuItem.Enabled = False
        Me.AperçuavantimpressionToolStripMenuItem.Image = CType(resources.GetObject("AperçuavantimpressionToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AperçuavantimpressionToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AperçuavantimpressionToolStripMenuItem.Name = "AperçuavantimpressionToolStripMenuItem"
        Me.AperçuavantimpressionToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.AperçuavantimpressionToolStripMenuItem.Text = "Aperçu a&vant impression"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(202, 6)
        '
        'QuitterToolStripMenuItem
        '
        Me.QuitterToolStripMenuItem.Name = "QuitterToolStripMenuItem"
        Me.QuitterToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.QuitterToolStripMenuItem.Text = "&Quitter"
        '
        'EditionToolStripMenuItem
        '
        Me.EditionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnnulerToolStripMenuItem, Me.RétablirToolStripMenuItem, Me.toolStripSeparator3, Me.CouperToolStripMenuItem, Me.CopierToolStripMenuItem, Me.CollerToolStripMenuItem, Me.toolStripSeparator4, Me.SélectionnertoutToolStripMenuItem})
        Me.EditionToolStripMenuItem.Enabled = False
        Me.EditionToolStripMenuItem.Name = "EditionToolStripMenuItem"
        Me.EditionToolStripMenuItem.Size = New System.Drawing.Size(56, 19)
        Me.EditionToolStripMenuItem.Text = "&Edition"
        '
        'AnnulerToolStripMenuItem
        '
        Me.AnnulerToolStripMenuItem.Name = "AnnulerToolStripMenuItem"
        Me.AnnulerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.AnnulerToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.AnnulerToolStripMenuItem.Text = "&Annuler"
        '
        'RétablirToolStripMenuItem
        '
        Me.RétablirToolStripMenuItem.Name = "RétablirToolStripMenuItem"
        Me.RétablirToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RétablirToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.RétablirToolStripMenuItem.Text = "&Rétablir"
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        Me.toolStripSeparator3.Size = New System.Drawing.Size(161, 6)
        '
        'CouperToolStripMenuItem
        '
        Me.CouperToolStripMenuItem.Image = CType(resources.GetObject("CouperToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CouperToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CouperToolStripMenuItem.Name = "CouperToolStripMenuItem"
        Me.CouperToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CouperToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.CouperToolStripMenuItem.Text = "&Couper"
        '
        'CopierToolStripMenuItem
        '
        Me.CopierToolStripMenuItem.Image = CType(resources.GetObject("CopierToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopierToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopierToolStripMenuItem.Name = "CopierToolStripMenuItem"
        Me.CopierToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopierToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.CopierToolStripMenuItem.Text = "Co&pier"
        '
        'CollerToolStripMenuItem
        '
        Me.CollerToolStripMenuItem.Image = CType(resources.GetObject("CollerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CollerToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CollerToolStripMenuItem.Name = "CollerToolStripMenuItem"
        Me.CollerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.CollerToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.CollerToolStripMenuItem.Text = "Co&ller"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(161, 6)
        '
        'SélectionnertoutToolStripMenuItem
        '
        Me.SélectionnertoutToolStripMenuItem.Name = "SélectionnertoutToolStripMenuItem"
        Me.SélectionnertoutToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SélectionnertoutToolStripMenuItem.Text = "Sélectio&nner tout"
        '
        'OutilsToolStripMenuItem
        '
        Me.OutilsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PersonnaliserToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.MiseÀJourBibliothèqueToolStripMenuItem, Me.ParamètresToolStripMenuItem, Me.RéférencesClientToolStripMenuItem})
        Me.OutilsToolStripMenuItem.Name = "OutilsToolStripMenuItem"
        Me.OutilsToolStripMenuItem.Size = New System.Drawing.Size(50, 19)
        Me.OutilsToolStripMenuItem.Text = "&Outils"
        '
        'PersonnaliserToolStripMenuItem
        '
        Me.PersonnaliserToolStripMenuItem.Enabled = False
        Me.PersonnaliserToolStripMenuItem.Name = "PersonnaliserToolStripMenuItem"
        Me.PersonnaliserToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.PersonnaliserToolStripMenuItem.Text = "&Personnaliser"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Enabled = False
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'MiseÀJourBibliothèqueToolStripMenuItem
        '
        Me.MiseÀJourBibliothèqueToolStripMenuItem.Name = "MiseÀJourBibliothèqueToolStripMenuItem"
        Me.MiseÀJourBibliothèqueToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MiseÀJourBibliothèqueToolStripMenuItem.Text = "Mise à jour &Bibliothèque"
        '
        'ParamètresToolStripMenuItem
        '
        Me.ParamètresToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParDéfautToolStripMenuItem})
        Me.ParamètresToolStripMenuItem.Name = "ParamètresToolStripMenuItem"
        Me.ParamètresToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ParamètresToolStripMenuItem.Text = "&Paramètres"
        '
        'ParDéfautToolStripMenuItem
        '
        Me.ParDéfautToolStripMenuItem.Name = "ParDéfautToolStripMenuItem"
        Me.ParDéfautToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.ParDéfautToolStripMenuItem.Text = "Par &défaut"
        '
        'RéférencesClientToolStripMenuItem
        '
        Me.RéférencesClientToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EffacerToolStripMenuItem, Me.ImporterToolStripMenuItem, Me.ExporterToolStripMenuItem})
        Me.RéférencesClientToolStripMenuItem.Name = "RéférencesClientToolStripMenuItem"
        Me.RéférencesClientToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.RéférencesClientToolStripMenuItem.Text = "&Références client"
        '
        'EffacerToolStripMenuItem
        '
        Me.EffacerToolStripMenuItem.Name = "EffacerToolStripMenuItem"
        Me.EffacerToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.EffacerToolStripMenuItem.Text = "E&ffacer"
        '
        'ImporterToolStripMenuItem
        '
        Me.ImporterToolStripMenuItem.Name = "ImporterToolStripMenuItem"
        Me.ImporterToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.ImporterToolStripMenuItem.Text = "&Importer"
        '
        'ExporterToolStripMenuItem
        '
        Me.ExporterToolStripMenuItem.Name = "ExporterToolStripMenuItem"
        Me.ExporterToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.ExporterToolStripMenuItem.Text = "&Exporter"
        '
        'AideToolStripMenuItem
        '
        Me.AideToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SommaireToolStripMenuItem, Me.IndexToolStripMenuItem, Me.RechercherToolStripMenuItem, Me.toolStripSeparator5, Me.ÀproposdeToolStripMenuItem})
        Me.AideToolStripMenuItem.Name = "AideToolStripMenuItem"
        Me.AideToolStripMenuItem.Size = New System.Drawing.Size(43, 19)
        Me.AideToolStripMenuItem.Text = "&Aide"
        '
        'SommaireToolStripMenuItem
        '
        Me.SommaireToolStripMenuItem.Enabled = False
        Me.SommaireToolStripMenuItem.Name = "SommaireToolStripMenuItem"
        Me.SommaireToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.SommaireToolStripMenuItem.Text = "&Sommaire"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Enabled = False
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'RechercherToolStripMenuItem
        '
        Me.RechercherToolStripMenuItem.Enabled = False
        Me.RechercherToolStripMenuItem.Name = "RechercherToolStripMenuItem"
        Me.RechercherToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.RechercherToolStripMenuItem.Text = "&Rechercher"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(144, 6)
        '
        'ÀproposdeToolStripMenuItem
        '
        Me.ÀproposdeToolStripMenuItem.Name = "ÀproposdeToolStripMenuItem"
        Me.ÀproposdeToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.ÀproposdeToolStripMenuItem.Text = "À &propos de..."
        '
        'ToolStripMenuModele
        '
        Me.ToolStripMenuModele.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuMod_Vue, Me.ToolStripMenuItem9, Me.ToolStripMenuItem13, Me.ToolStripMenuModModifier, Me.ToolStripMenuModExporter})
        Me.ToolStripMenuModele.Name = "ToolStripMenuModele"
        Me.ToolStripMenuModele.Size = New System.Drawing.Size(59, 19)
        Me.ToolStripMenuModele.Text = "Modèle"
        '
        'ToolStripMenuMod_Vue
        '
        Me.ToolStripMenuMod_Vue.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuVueFace, Me.ToolStripMenuVueCote, Me.ToolStripMenuVueDessus, Me.ToolStripMenuVueInit, Me.ToolStripMenuVueRotLib, Me.ToolStripMenuVueRefresh})
        Me.ToolStripMenuMod_Vue.Name = "ToolStripMenuMod_Vue"
        Me.ToolStripMenuMod_Vue.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuMod_Vue.Text = "Vue"
        '
        'ToolStripMenuVueFace
        '
        Me.ToolStripMenuVueFace.Image = CType(resources.GetObject("ToolStripMenuVueFace.Image"), System.Drawing.Image)
        Me.ToolStripMenuVueFace.Name = "ToolStripMenuVueFace"
        Me.ToolStripMenuVueFace.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuVueFace.Text = "Face"
        '
        'ToolStripMenuVueCote
        '
        Me.ToolStripMenuVueCote.Image = CType(resources.GetObject("ToolStripMenuVueCote.Image"), System.Drawing.Image)
        Me.ToolStripMenuVueCote.Name = "ToolStripMenuVueCote"
        Me.ToolStripMenuVueCote.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuVueCote.Text = "Côté"
        '
        'ToolStripMenuVueDessus
        '
        Me.ToolStripMenuVueDessus.Image = CType(resources.GetObject("ToolStripMenuVueDessus.Image"), System.Drawing.Image)
        Me.ToolStripMenuVueDessus.Name = "ToolStripMenuVueDessus"
        Me.ToolStripMenuVueDessus.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuVueDessus.Text = "Dessus"
        '
        'ToolStripMenuVueInit
        '
        Me.ToolStripMenuVueInit.Image = CType(resources.GetObject("ToolStripMenuVueInit.Image"), System.Drawing.Image)
        Me.ToolStripMenuVueInit.Name = "ToolStripMenuVueInit"
        Me.ToolStripMenuVueInit.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuVueInit.Text = "Initiale 3D"
        '
        'ToolStripMenuVueRotLib
        '
        Me.ToolStripMenuVueRotLib.Image = CType(resources.GetObject("ToolStripMenuVueRotLib.Image"), System.Drawing.Image)
        Me.ToolStripMenuVueRotLib.Name = "ToolStripMenuVueRotLib"
        Me.ToolStripMenuVueRotLib.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuVueRotLib.Text = "Rotation Libre"
        '
        'ToolStripMenuVueRefresh
        '
        Me.ToolStripMenuVueRefresh.Enabled = False
        Me.ToolStripMenuVueRefresh.Image = CType(resources.GetObject("ToolStripMenuVueRefresh.Image"), System.Drawing.Image)
        Me.ToolStripMenuVueRefresh.Name = "ToolStripMenuVueRefresh"
        Me.ToolStripMenuVueRefresh.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuVueRefresh.Text = "Refresh"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem10, Me.ToolStripMenuItem11, Me.ToolStripMenuItem12})
        Me.ToolStripMenuItem9.Enabled = False
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem9.Text = "Mise en plan"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem10.Text = "Voir"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem11.Text = "Exporter PDF"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem12.Text = "Exporter DXF"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Enabled = False
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem13.Text = "Imprimer"
        '
        'ToolStripMenuModModifier
        '
        Me.ToolStripMenuModModifier.Name = "ToolStripMenuModModifier"
        Me.ToolStripMenuModModifier.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuModModifier.Text = "Modifier"
        '
        'ToolStripMenuModExporter
        '
        Me.ToolStripMenuModExporter.Name = "ToolStripMenuModExporter"
        Me.ToolStripMenuModExporter.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuModExporter.Text = "Exporter..."
        '
        'TabToursLimons
        '
        Me.TabToursLimons.BackColor = System.Drawing.Color.DarkGreen
        Me.TabToursLimons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabToursLimons.Controls.Add(Me.rtfLIMONS)
        Me.TabToursLimons.Controls.Add(Me.GroupBox19)
        Me.TabToursLimons.Controls.Add(Me.GroupBox15)
        Me.TabToursLimons.Controls.Add(Me.GroupBox22)
        Me.TabToursLimons.Location = New System.Drawing.Point(4, 22)
        Me.TabToursLimons.Name = "TabToursLimons"
        Me.TabToursLimons.Padding = New System.Windows.Forms.Padding(3)
        Me.TabToursLimons.Size = New System.Drawing.Size(1203, 700)
        Me.TabToursLimons.TabIndex = 13
        Me.TabToursLimons.Text = "Tours Limons"
        '
        'rtfLIMONS
        '
        Me.rtfLIMONS.Location = New System.Drawing.Point(405, 6)
        Me.rtfLIMONS.Name = "rtfLIMONS"
        Me.rtfLIMONS.ReadOnly = True
        Me.rtfLIMONS.Size = New System.Drawing.Size(627, 445)
        Me.rtfLIMONS.TabIndex = 52
        Me.rtfLIMONS.Text = ""
        '
        'GroupBox19
        '
        Me.GroupBox19.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox19.Controls.Add(Me.chkPot3mLIMON)
        Me.GroupBox19.Controls.Add(Me.cbMailleBaseLIMON)
        Me.GroupBox19.Controls.Add(Me.Label28)
        Me.GroupBox19.Controls.Add(Me.Label29)
        Me.GroupBox19.Controls.Add(Me.cbPlateauxLIMON)
        Me.GroupBox19.Controls.Add(Me.cbModeleLIMON)
        Me.GroupBox19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox19.ForeColor = System.Drawing.SystemColors.Window
        Me.GroupBox19.Location = New System.Drawing.Point(2, 2)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(397, 154)
        Me.GroupBox19.TabIndex = 51
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Modèle de matériel"
        '
        'chkPot3mLIMON
        '
        Me.chkPot3mLIMON.AutoSize = True
        Me.chkPot3mLIMON.Location = New System.Drawing.Point(142, 115)
        Me.chkPot3mLIMON.Name = "chkPot3mLIMON"
        Me.chkPot3mLIMON.Size = New System.Drawing.Size(169, 17)
        Me.chkPot3mLIMON.TabIndex = 6
        Me.chkPot3mLIMON.Text = "Départ en poteaux de 3m"
        Me.chkPot3mLIMON.UseVisualStyleBackColor = True
        '
        'cbMailleBaseLIMON
        '
        Me.cbMailleBaseLIMON.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMailleBaseLIMON.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMailleBaseLIMON.FormattingEnabled = True
        Me.cbMailleBaseLIMON.Items.AddRange(New Object() {"Multi SYSTEM", "Multi BRINETRO"})
        Me.cbMailleBaseLIMON.Location = New System.Drawing.Point(142, 83)
        Me.cbMailleBaseLIMON.Name = "cbMailleBaseLIMON"
        Me.cbMailleBaseLIMON.Size = New System.Drawing.Size(249, 26)
        Me.cbMailleBaseLIMON.TabIndex = 5
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(13, 91)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(122, 13)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "Votre maille de base"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(13, 60)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(56, 13)
        Me.Label29.TabIndex = 3
        Me.Label29.Text = "Plateaux"
        '
        'cbPlateauxLIMON
        '
        Me.cbPlateauxLIMON.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPlateauxLIMON.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPlateauxLIMON.FormattingEnabled = True
        Me.cbPlateauxLIMON.Items.AddRange(New Object() {"Multi SYSTEM", "Multi BRINETRO"})
        Me.cbPlateauxLIMON.Location = New System.Drawing.Point(142, 51)
        Me.cbPlateauxLIMON.Name = "cbPlateauxLIMON"
        Me.cbPlateauxLIMON.Size = New System.Drawing.Size(249, 26)
        Me.cbPlateauxLIMON.TabIndex = 2
        '
        'cbModeleLIMON
        '
        Me.cbModeleLIMON.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbModeleLIMON.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbModeleLIMON.FormattingEnabled = True
        Me.cbModeleLIMON.Items.AddRange(New Object() {"Multi SYSTEM", "Multi BRINETRO"})
        Me.cbModeleLIMON.Location = New System.Drawing.Point(10, 19)
        Me.cbModeleLIMON.Name = "cbModeleLIMON"
        Me.cbModeleLIMON.Size = New System.Drawing.Size(381, 26)
        Me.cbModeleLIMON.TabIndex = 1
        '
        'GroupBox15
        '
        Me.GroupBox15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox15.BackColor = System.Drawing.Color.White
        Me.GroupBox15.Controls.Add(Me.PictureBox1)
        Me.GroupBox15.Controls.Add(Me.PictureBox12)
        Me.GroupBox15.Location = New System.Drawing.Point(7, 543)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(198, 148)
        Me.GroupBox15.TabIndex = 48
        Me.GroupBox15.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(4, 99)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(189, 46)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 45
        Me.PictureBox1.TabStop = False
        '
        'PictureBox12
        '
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(4, 8)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(189, 91)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox12.TabIndex = 44
        Me.PictureBox12.TabStop = False
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.chkAfficheCotesLIMON)
        Me.GroupBox22.Controls.Add(Me.ChoixDepart)
        Me.GroupBox22.Controls.Add(Me.btnComposeTLIMON)
        Me.GroupBox22.Controls.Add(Me.TxtHauteurLimon)
        Me.GroupBox22.Controls.Add(Me.CbConfigTourLimon)
        Me.GroupBox22.Controls.Add(Me.CbLPalierLimon)
        Me.GroupBox22.Controls.Add(Me.Label53)
        Me.GroupBox22.Controls.Add(Me.Label49)
        Me.GroupBox22.Controls.Add(Me.TxtLongueurLimon)
        Me.GroupBox22.Controls.Add(Me.Label50)
        Me.GroupBox22.Controls.Add(Me.Label51)
        Me.GroupBox22.Controls.Add(Me.CbLVoleeLimon)
        Me.GroupBox22.Controls.Add(Me.Label52)
        Me.GroupBox22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox22.ForeColor = System.Drawing.Color.Honeydew
        Me.GroupBox22.Location = New System.Drawing.Point(2, 162)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(397, 289)
        Me.GroupBox22.TabIndex = 4
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Caractéristiques"
        '
        'chkAfficheCotesLIMON
        '
        Me.chkAfficheCotesLIMON.Location = New System.Drawing.Point(12, 252)
        Me.chkAfficheCotesLIMON.Name = "chkAfficheCotesLIMON"
        Me.chkAfficheCotesLIMON.Size = New System.Drawing.Size(307, 31)
        Me.chkAfficheCotesLIMON.TabIndex = 51
        Me.chkAfficheCotesLIMON.Text = "Afficher les côtes sur le modèle 3D "
        Me.chkAfficheCotesLIMON.UseVisualStyleBackColor = True
        '
        'ChoixDepart
        '
        Me.ChoixDepart.AutoSize = True
        Me.ChoixDepart.BackColor = System.Drawing.Color.Green
        Me.ChoixDepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChoixDepart.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ChoixDepart.Location = New System.Drawing.Point(110, 46)
        Me.ChoixDepart.Name = "ChoixDepart"
        Me.ChoixDepart.Size = New System.Drawing.Size(244, 22)
        Me.ChoixDepart.TabIndex = 6
        Me.ChoixDepart.Text = "Forcer départ en escalier 2m"
        Me.ChoixDepart.UseVisualStyleBackColor = False
        '
        'btnComposeTLIMON
        '
        Me.btnComposeTLIMON.BackColor = System.Drawing.Color.Transparent
        Me.btnComposeTLIMON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnComposeTLIMON.Image = CType(resources.GetObject("btnComposeTLIMON.Image"), System.Drawing.Image)
        Me.btnComposeTLIMON.Location = New System.Drawing.Point(230, 74)
        Me.btnComposeTLIMON.Name = "btnComposeTLIMON"
        Me.btnComposeTLIMON.Size = New System.Drawing.Size(161, 161)
        Me.btnComposeTLIMON.TabIndex = 50
        Me.btnComposeTLIMON.Text = "Modéliser"
        Me.btnComposeTLIMON.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnComposeTLIMON.UseVisualStyleBackColor = False
        '
        'TxtHauteurLimon
        '
        Me.TxtHauteurLimon.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHauteurLimon.Location = New System.Drawing.Point(138, 198)
        Me.TxtHauteurLimon.Name = "TxtHauteurLimon"
        Me.TxtHauteurLimon.Size = New System.Drawing.Size(83, 24)
        Me.TxtHauteurLimon.TabIndex = 13
        Me.TxtHauteurLimon.WordWrap = False
        '
        'CbConfigTourLimon
        '
        Me.CbConfigTourLimon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbConfigTourLimon.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbConfigTourLimon.FormattingEnabled = True
        Me.CbConfigTourLimon.Items.AddRange(New Object() {"Classique (étages courants 2m)", "Etages alternés 1m/2m"})
        Me.CbConfigTourLimon.Location = New System.Drawing.Point(110, 14)
        Me.CbConfigTourLimon.Name = "CbConfigTourLimon"
        Me.CbConfigTourLimon.Size = New System.Drawing.Size(281, 26)
        Me.CbConfigTourLimon.TabIndex = 17
        '
        'CbLPalierLimon
        '
        Me.CbLPalierLimon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CbLPalierLimon.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CbLPalierLimon.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CbLPalierLimon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbLPalierLimon.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbLPalierLimon.FormattingEnabled = True
        Me.CbLPalierLimon.Items.AddRange(New Object() {"0m70", "1m00", "1m50", "2m00", "2m50", "3m00"})
        Me.CbLPalierLimon.Location = New System.Drawing.Point(139, 156)
        Me.CbLPalierLimon.Name = "CbLPalierLimon"
        Me.CbLPalierLimon.Size = New System.Drawing.Size(83, 26)
        Me.CbLPalierLimon.TabIndex = 15
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label53.Location = New System.Drawing.Point(8, 21)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(114, 26)
        Me.Label53.TabIndex = 16
        Me.Label53.Text = " Type de Tour"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label49.Location = New System.Drawing.Point(8, 163)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(75, 13)
        Me.Label49.TabIndex = 7
        Me.Label49.Text = "Largeur Palier "
        '
        'TxtLongueurLimon
        '
        Me.TxtLongueurLimon.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLongueurLimon.Location = New System.Drawing.Point(138, 74)
        Me.TxtLongueurLimon.Name = "TxtLongueurLimon"
        Me.TxtLongueurLimon.ReadOnly = True
        Me.TxtLongueurLimon.Size = New System.Drawing.Size(84, 24)
        Me.TxtLongueurLimon.TabIndex = 9
        Me.TxtLongueurLimon.Text = "2m50"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label50.Location = New System.Drawing.Point(7, 205)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(108, 13)
        Me.Label50.TabIndex = 8
        Me.Label50.Text = "Hauteur dernier palier"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label51.Location = New System.Drawing.Point(8, 118)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(76, 13)
        Me.Label51.TabIndex = 6
        Me.Label51.Text = "Largeur Volée "
        '
        'CbLVoleeLimon
        '
        Me.CbLVoleeLimon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CbLVoleeLimon.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CbLVoleeLimon.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CbLVoleeLimon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbLVoleeLimon.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbLVoleeLimon.FormattingEnabled = True
        Me.CbLVoleeLimon.Items.AddRange(New Object() {"0m70", "1m00", "1m50"})
        Me.CbLVoleeLimon.Location = New System.Drawing.Point(139, 111)
        Me.CbLVoleeLimon.Name = "CbLVoleeLimon"
        Me.CbLVoleeLimon.Size = New System.Drawing.Size(83, 26)
        Me.CbLVoleeLimon.TabIndex = 14
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label52.Location = New System.Drawing.Point(8, 78)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(124, 13)
        Me.Label52.TabIndex = 5
        Me.Label52.Text = "Longueur module central"
        '
        'tabTourEscalier
        '
        Me.tabTourEscalier.BackColor = System.Drawing.Color.DarkCyan
        Me.tabTourEscalier.Controls.Add(Me.rtfTESCALU)
        Me.tabTourEscalier.Controls.Add(Me.GroupBox13)
        Me.tabTourEscalier.Controls.Add(Me.GroupBox18)
        Me.tabTourEscalier.Controls.Add(Me.GroupBox16)
        Me.tabTourEscalier.Location = New System.Drawing.Point(4, 22)
        Me.tabTourEscalier.Name = "tabTourEscalier"
        Me.tabTourEscalier.Size = New System.Drawing.Size(1203, 700)
        Me.tabTourEscalier.TabIndex = 12
        Me.tabTourEscalier.Text = "Tours Escalier"
        '
        'rtfTESCALU
        '
        Me.rtfTESCALU.Location = New System.Drawing.Point(411, 11)
        Me.rtfTESCALU.Name = "rtfTESCALU"
        Me.rtfTESCALU.ReadOnly = True
        Me.rtfTESCALU.Size = New System.Drawing.Size(627, 434)
        Me.rtfTESCALU.TabIndex = 53
        Me.rtfTESCALU.Text = ""
        '
        'GroupBox13
        '
        Me.GroupBox13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.BackColor = System.Drawing.Color.White
        Me.GroupBox13.Controls.Add(Me.PictureBox10)
        Me.GroupBox13.Controls.Add(Me.PictureBox11)
        Me.GroupBox13.Location = New System.Drawing.Point(8, 543)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(198, 149)
        Me.GroupBox13.TabIndex = 47
        Me.GroupBox13.TabStop = False
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(4, 99)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(189, 46)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox10.TabIndex = 45
        Me.PictureBox10.TabStop = False
        '
        'PictureBox11
        '
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(4, 8)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(189, 91)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox11.TabIndex = 44
        Me.PictureBox11.TabStop = False
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.chkCotesModeleTESCALU)
        Me.GroupBox18.Controls.Add(Me.cbConfigTourEsca)
        Me.GroupBox18.Controls.Add(Me.btnModeliserTESCALU)
        Me.GroupBox18.Controls.Add(Me.Label47)
        Me.GroupBox18.Controls.Add(Me.CbLargeurEsca)
        Me.GroupBox18.Controls.Add(Me.TxtHauteuresca)
        Me.GroupBox18.Controls.Add(Me.TxtLongueurEsca)
        Me.GroupBox18.Controls.Add(Me.Label48)
        Me.GroupBox18.Controls.Add(Me.Label46)
        Me.GroupBox18.Controls.Add(Me.Label45)
        Me.GroupBox18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox18.ForeColor = System.Drawing.SystemColors.Window
        Me.GroupBox18.Location = New System.Drawing.Point(8, 167)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(397, 278)
        Me.GroupBox18.TabIndex = 3
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Caractéristiques"
        '
        'chkCotesModeleTESCALU
        '
        Me.chkCotesModeleTESCALU.Location = New System.Drawing.Point(12, 240)
        Me.chkCotesModeleTESCALU.Name = "chkCotesModeleTESCALU"
        Me.chkCotesModeleTESCALU.Size = New System.Drawing.Size(212, 31)
        Me.chkCotesModeleTESCALU.TabIndex = 50
        Me.chkCotesModeleTESCALU.Text = "Afficher les côtes sur le modèle 3D "
        Me.chkCotesModeleTESCALU.UseVisualStyleBackColor = True
        '
        'cbConfigTourEsca
        '
        Me.cbConfigTourEsca.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.cbConfigTourEsca.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbConfigTourEsca.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbConfigTourEsca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbConfigTourEsca.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbConfigTourEsca.FormattingEnabled = True
        Me.cbConfigTourEsca.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbConfigTourEsca.Items.AddRange(New Object() {"Classique (étages courants 2m)", "Etages alternés 1m/2m"})
        Me.cbConfigTourEsca.Location = New System.Drawing.Point(110, 33)
        Me.cbConfigTourEsca.Name = "cbConfigTourEsca"
        Me.cbConfigTourEsca.Size = New System.Drawing.Size(281, 26)
        Me.cbConfigTourEsca.TabIndex = 16
        '
        'btnModeliserTESCALU
        '
        Me.btnModeliserTESCALU.BackColor = System.Drawing.Color.Transparent
        Me.btnModeliserTESCALU.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnModeliserTESCALU.Image = CType(resources.GetObject("btnModeliserTESCALU.Image"), System.Drawing.Image)
        Me.btnModeliserTESCALU.Location = New System.Drawing.Point(230, 92)
        Me.btnModeliserTESCALU.Name = "btnModeliserTESCALU"
        Me.btnModeliserTESCALU.Size = New System.Drawing.Size(161, 180)
        Me.btnModeliserTESCALU.TabIndex = 49
        Me.btnModeliserTESCALU.Text = "Modéliser"
        Me.btnModeliserTESCALU.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnModeliserTESCALU.UseVisualStyleBackColor = False
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label47.Location = New System.Drawing.Point(7, 40)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(114, 46)
        Me.Label47.TabIndex = 15
        Me.Label47.Text = " Type de Tour"
        '
        'CbLargeurEsca
        '
        Me.CbLargeurEsca.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CbLargeurEsca.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CbLargeurEsca.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CbLargeurEsca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbLargeurEsca.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbLargeurEsca.FormattingEnabled = True
        Me.CbLargeurEsca.Items.AddRange(New Object() {"1.5", "2.0"})
        Me.CbLargeurEsca.Location = New System.Drawing.Point(121, 146)
        Me.CbLargeurEsca.Name = "CbLargeurEsca"
        Me.CbLargeurEsca.Size = New System.Drawing.Size(89, 26)
        Me.CbLargeurEsca.TabIndex = 14
        '
        'TxtHauteuresca
        '
        Me.TxtHauteuresca.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHauteuresca.Location = New System.Drawing.Point(121, 199)
        Me.TxtHauteuresca.Name = "TxtHauteuresca"
        Me.TxtHauteuresca.Size = New System.Drawing.Size(89, 24)
        Me.TxtHauteuresca.TabIndex = 13
        Me.TxtHauteuresca.WordWrap = False
        '
        'TxtLongueurEsca
        '
        Me.TxtLongueurEsca.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLongueurEsca.Location = New System.Drawing.Point(121, 95)
        Me.TxtLongueurEsca.Name = "TxtLongueurEsca"
        Me.TxtLongueurEsca.ReadOnly = True
        Me.TxtLongueurEsca.Size = New System.Drawing.Size(89, 24)
        Me.TxtLongueurEsca.TabIndex = 9
        Me.TxtLongueurEsca.Text = "2m50"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label48.Location = New System.Drawing.Point(7, 206)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(108, 13)
        Me.Label48.TabIndex = 8
        Me.Label48.Text = "Hauteur dernier palier"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label46.Location = New System.Drawing.Point(7, 153)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(59, 13)
        Me.Label46.TabIndex = 6
        Me.Label46.Text = "Largeur (Y)"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label45.Location = New System.Drawing.Point(7, 102)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(68, 13)
        Me.Label45.TabIndex = 5
        Me.Label45.Text = "Longueur (X)"
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox16.Controls.Add(Me.chk3mTESCAL)
        Me.GroupBox16.Controls.Add(Me.cbMailleBaseTESCAL)
        Me.GroupBox16.Controls.Add(Me.Label27)
        Me.GroupBox16.Controls.Add(Me.Label26)
        Me.GroupBox16.Controls.Add(Me.cbPlateauxTESCAL)
        Me.GroupBox16.Controls.Add(Me.CbModèleTESCAL)
        Me.GroupBox16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox16.ForeColor = System.Drawing.SystemColors.Window
        Me.GroupBox16.Location = New System.Drawing.Point(8, 7)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(397, 154)
        Me.GroupBox16.TabIndex = 2
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Modèle de matériel"
        '
        'chk3mTESCAL
        '
        Me.chk3mTESCAL.AutoSize = True
        Me.chk3mTESCAL.Location = New System.Drawing.Point(142, 115)
        Me.chk3mTESCAL.Name = "chk3mTESCAL"
        Me.chk3mTESCAL.Size = New System.Drawing.Size(169, 17)
        Me.chk3mTESCAL.TabIndex = 6
        Me.chk3mTESCAL.Text = "Départ en poteaux de 3m"
        Me.chk3mTESCAL.UseVisualStyleBackColor = True
        '
        'cbMailleBaseTESCAL
        '
        Me.cbMailleBaseTESCAL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMailleBaseTESCAL.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMailleBaseTESCAL.FormattingEnabled = True
        Me.cbMailleBaseTESCAL.Items.AddRange(New Object() {"Multi SYSTEM", "Multi BRINETRO"})
        Me.cbMailleBaseTESCAL.Location = New System.Drawing.Point(142, 83)
        Me.cbMailleBaseTESCAL.Name = "cbMailleBaseTESCAL"
        Me.cbMailleBaseTESCAL.Size = New System.Drawing.Size(249, 26)
        Me.cbMailleBaseTESCAL.TabIndex = 5
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(13, 91)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(122, 13)
        Me.Label27.TabIndex = 4
        Me.Label27.Text = "Votre maille de base"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(13, 60)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 13)
        Me.Label26.TabIndex = 3
        Me.Label26.Text = "Plateaux"
        '
        'cbPlateauxTESCAL
        '
        Me.cbPlateauxTESCAL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPlateauxTESCAL.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPlateauxTESCAL.FormattingEnabled = True
        Me.cbPlateauxTESCAL.Items.AddRange(New Object() {"Multi SYSTEM", "Multi BRINETRO"})
        Me.cbPlateauxTESCAL.Location = New System.Drawing.Point(142, 51)
        Me.cbPlateauxTESCAL.Name = "cbPlateauxTESCAL"
        Me.cbPlateauxTESCAL.Size = New System.Drawing.Size(249, 26)
        Me.cbPlateauxTESCAL.TabIndex = 2
        '
        'CbModèleTESCAL
        '
        Me.CbModèleTESCAL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbModèleTESCAL.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbModèleTESCAL.FormattingEnabled = True
        Me.CbModèleTESCAL.Items.AddRange(New Object() {"Multi SYSTEM", "Multi BRINETRO"})
        Me.CbModèleTESCAL.Location = New System.Drawing.Point(10, 19)
        Me.CbModèleTESCAL.Name = "CbModèleTESCAL"
        Me.CbModèleTESCAL.Size = New System.Drawing.Size(381, 26)
        Me.CbModèleTESCAL.TabIndex = 1
        '
        'tabTarif
        '
        Me.tabTarif.Controls.Add(Me.btnSaveBIB)
        Me.tabTarif.Controls.Add(Me.GridTarif)
        Me.tabTarif.Location = New System.Drawing.Point(4, 22)
        Me.tabTarif.Name = "tabTarif"
        Me.tabTarif.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTarif.Size = New System.Drawing.Size(1203, 700)
        Me.tabTarif.TabIndex = 10
        Me.tabTarif.Tag = "NoSave"
        Me.tabTarif.Text = "Tarif"
        Me.tabTarif.UseVisualStyleBackColor = True
        '
        'btnSaveBIB
        '
        Me.btnSaveBIB.Location = New System.Drawing.Point(8, 6)
        Me.btnSaveBIB.Name = "btnSaveBIB"
        Me.btnSaveBIB.Size = New System.Drawing.Size(85, 31)
        Me.btnSaveBIB.TabIndex = 1
        Me.btnSaveBIB.Text = "Sauver"
        Me.btnSaveBIB.UseVisualStyleBackColor = True
        '
        'GridTarif
        '
        Me.GridTarif.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridTarif.AutoGenerateColumns = False
        Me.GridTarif.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridTarif.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RéférenceDataGridViewTextBoxColumn, Me.RefClient2, Me.DésignationDataGridViewTextBoxColumn, Me.PrixUDataGridViewTextBoxColumn, Me.PoidsUDataGridViewTextBoxColumn, Me.FamilleDataGridViewTextBoxColumn, Me.ClassementDataGridViewTextBoxColumn})
        Me.GridTarif.DataSource = Me.TarifBindingSource
        Me.GridTarif.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.GridTarif.Location = New System.Drawing.Point(3, 43)
        Me.GridTarif.Name = "GridTarif"
        Me.GridTarif.Size = New System.Drawing.Size(1194, 654)
        Me.GridTarif.TabIndex = 0
        '
        'RéférenceDataGridViewTextBoxColumn
        '
        Me.RéférenceDataGridViewTextBoxColumn.DataPropertyName = "Référence"
        Me.RéférenceDataGridViewTextBoxColumn.HeaderText = "Référence"
        Me.RéférenceDataGridViewTextBoxColumn.Name = "RéférenceDataGridViewTextBoxColumn"
        Me.RéférenceDataGridViewTextBoxColumn.Width = 82
        '
        'RefClient2
        '
        Me.RefClient2.DataPropertyName = "RefClient"
        Me.RefClient2.HeaderText = "RefClient"
        Me.RefClient2.Name = "RefClient2"
        Me.RefClient2.Width = 75
        '
        'DésignationDataGridViewTextBoxColumn
        '
        Me.DésignationDataGridViewTextBoxColumn.DataPropertyName = "Désignation"
        Me.DésignationDataGridViewTextBoxColumn.HeaderText = "Désignation"
        Me.DésignationDataGridViewTextBoxColumn.Name = "DésignationDataGridViewTextBoxColumn"
        Me.DésignationDataGridViewTextBoxColumn.Width = 88
        '
        'PrixUDataGridViewTextBoxColumn
        '
        Me.PrixUDataGridViewTextBoxColumn.DataPropertyName = "Prix U"
        Me.PrixUDataGridViewTextBoxColumn.HeaderText = "Prix U"
        Me.PrixUDataGridViewTextBoxColumn.Name = "PrixUDataGridViewTextBoxColumn"
        Me.PrixUDataGridViewTextBoxColumn.Width = 60
        '
        'PoidsUDataGridViewTextBoxColumn
        '
        Me.PoidsUDataGridViewTextBoxColumn.DataPropertyName = "Poids U"
        DataGridViewCellStyle17.Format = "N2"
        DataGridViewCellStyle17.NullValue = "0"
        Me.PoidsUDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle17
        Me.PoidsUDataGridViewTextBoxColumn.HeaderText = "Poids U"
        Me.PoidsUDataGridViewTextBoxColumn.Name = "PoidsUDataGridViewTextBoxColumn"
        Me.PoidsUDataGridViewTextBoxColumn.Width = 69
        '
        'FamilleDataGridViewTextBoxColumn
        '
        Me.FamilleDataGridViewTextBoxColumn.DataPropertyName = "Famille"
        Me.FamilleDataGridViewTextBoxColumn.HeaderText = "Famille"
        Me.FamilleDataGridViewTextBoxColumn.Name = "FamilleDataGridViewTextBoxColumn"
        Me.FamilleDataGridViewTextBoxColumn.Width = 64
        '
        'ClassementDataGridViewTextBoxColumn
        '
        Me.ClassementDataGridViewTextBoxColumn.DataPropertyName = "Classement"
        Me.ClassementDataGridViewTextBoxColumn.HeaderText = "Classement"
        Me.ClassementDataGridViewTextBoxColumn.Name = "ClassementDataGridViewTextBoxColumn"
        Me.ClassementDataGridViewTextBoxColumn.Width = 86
        '
        'TarifBindingSource
        '
        '
        'MultiDECDataSet
        '
        Me.MultiDECDataSet.DataSetName = "MultiDECDataSet"
        Me.MultiDECDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'tabDecompte
        '
        Me.tabDecompte.Controls.Add(Me.GridDecompte)
        Me.tabDecompte.Controls.Add(Me.GroupBox12)
        Me.tabDecompte.Location = New System.Drawing.Point(4, 22)
        Me.tabDecompte.Margin = New System.Windows.Forms.Padding(3, 200, 3, 3)
        Me.tabDecompte.Name = "tabDecompte"
        Me.tabDecompte.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDecompte.Size = New System.Drawing.Size(1203, 700)
        Me.tabDecompte.TabIndex = 11
        Me.tabDecompte.Text = "Décompte Matériel"
        Me.tabDecompte.UseVisualStyleBackColor = True
        '
        'GridDecompte
        '
        Me.GridDecompte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridDecompte.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridDecompte.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Référence, Me.RefClient, Me.Désignation, Me.Quantité, Me.PrixTarif, Me.PrixU, Me.Montant, Me.PoidsU, Me.PoidsT, Me.Famille, Me.Classement, Me.RefModule})
        Me.GridDecompte.Location = New System.Drawing.Point(3, 82)
        Me.GridDecompte.Name = "GridDecompte"
        Me.GridDecompte.Size = New System.Drawing.Size(1197, 615)
        Me.GridDecompte.TabIndex = 5
        '
        'Référence
        '
        Me.Référence.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Référence.DataSource = Me.TarifBindingSource1
        Me.Référence.DisplayMember = "Référence"
        Me.Référence.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Référence.HeaderText = "Référence"
        Me.Référence.Name = "Référence"
        Me.Référence.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Référence.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Référence.ValueMember = "Référence"
        Me.Référence.Width = 82
        '
        'TarifBindingSource1
        '
        Me.TarifBindingSource1.DataMember = "Tarif"
        Me.TarifBindingSource1.DataSource = Me.MultiDECDataSet
        '
        'RefClient
        '
        Me.RefClient.DataPropertyName = "RefClient"
        Me.RefClient.HeaderText = "RefClient"
        Me.RefClient.Name = "RefClient"
        Me.RefClient.Visible = False
        '
        'Désignation
        '
        Me.Désignation.HeaderText = "Désignation"
        Me.Désignation.Name = "Désignation"
        Me.Désignation.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Désignation.Width = 400
        '
        'Quantité
        '
        Me.Quantité.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle18.Format = "0"
        Me.Quantité.DefaultCellStyle = DataGridViewCellStyle18
        Me.Quantité.HeaderText = "Quantité"
        Me.Quantité.Name = "Quantité"
        Me.Quantité.Width = 72
        '
        'PrixTarif
        '
        Me.PrixTarif.HeaderText = "Prix Tarif"
        Me.PrixTarif.Name = "PrixTarif"
        Me.PrixTarif.ReadOnly = True
        Me.PrixTarif.Visible = False
        '
        'PrixU
        '
        Me.PrixU.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle19.Format = "0.00€"
        Me.PrixU.DefaultCellStyle = DataGridViewCellStyle19
        Me.PrixU.HeaderText = "Prix Unitaire"
        Me.PrixU.Name = "PrixU"
        Me.PrixU.Visible = False
        '
        'Montant
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle26.Format = "0.00€"
        Me.Montant.DefaultCellStyle = DataGridViewCellStyle26
        Me.Montant.HeaderText = "Montant"
        Me.Montant.Name = "Montant"
        Me.Montant.ReadOnly = True
        Me.Montant.Visible = False
        '
        'PoidsU
        '
        Me.PoidsU.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle20.Format = "0.000"
        DataGridViewCellStyle20.NullValue = "0.000"
        Me.PoidsU.DefaultCellStyle = DataGridViewCellStyle20
        Me.PoidsU.HeaderText = "Poids Unitaire"
        Me.PoidsU.Name = "PoidsU"
        Me.PoidsU.ReadOnly = True
        Me.PoidsU.Width = 97
        '
        'PoidsT
        '
        Me.PoidsT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle21.Format = "N2"
        DataGridViewCellStyle21.NullValue = "0"
        Me.PoidsT.DefaultCellStyle = DataGridViewCellStyle21
        Me.PoidsT.HeaderText = "Poids Total"
        Me.PoidsT.Name = "PoidsT"
        Me.PoidsT.ReadOnly = True
        Me.PoidsT.Width = 85
        '
        'Famille
        '
        Me.Famille.HeaderText = "Famille"
        Me.Famille.Name = "Famille"
        Me.Famille.ReadOnly = True
        Me.Famille.Visible = False
        '
        'Classement
        '
        Me.Classement.HeaderText = "Classement"
        Me.Classement.Name = "Classement"
        Me.Classement.ReadOnly = True
        Me.Classement.Visible = False
        '
        'RefModule
        '
        Me.RefModule.HeaderText = "RefModule"
        Me.RefModule.Name = "RefModule"
        Me.RefModule.Visible = False
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.btnExportPDF3D)
        Me.GroupBox12.Controls.Add(Me.btnExportCSV)
        Me.GroupBox12.Controls.Add(Me.chkRefClient)
        Me.GroupBox12.Controls.Add(Me.PictureBox3)
        Me.GroupBox12.Controls.Add(Me.PictureBox4)
        Me.GroupBox12.Controls.Add(Me.btnExportPDF)
        Me.GroupBox12.Controls.Add(Me.btnDecompte)
        Me.GroupBox12.Controls.Add(Me.btnExportExcel)
        Me.GroupBox12.Controls.Add(Me.Label42)
        Me.GroupBox12.Controls.Add(Me.txtPoidsTotal)
        Me.GroupBox12.Controls.Add(Me.Button7)
        Me.GroupBox12.Controls.Add(Me.Label44)
        Me.GroupBox12.Controls.Add(Me.txtMontantTotal)
        Me.GroupBox12.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox12.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(1197, 73)
        Me.GroupBox12.TabIndex = 4
        Me.GroupBox12.TabStop = False
        '
        'btnExportPDF3D
        '
        Me.btnExportPDF3D.Image = My.Resources.Resources.acro
        Me.btnExportPDF3D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportPDF3D.Location = New System.Drawing.Point(558, 16)
        Me.btnExportPDF3D.Name = "btnExportPDF3D"
        Me.btnExportPDF3D.Size = New System.Drawing.Size(100, 43)
        Me.btnExportPDF3D.TabIndex = 48
        Me.btnExportPDF3D.Text = "Générer Plan" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "PDF 3D"
        Me.btnExportPDF3D.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExportPDF3D.UseVisualStyleBackColor = True
        '
        'btnExportCSV
        '
        Me.btnExportCSV.Image = My.Resources.Resources.ExcelLogoSmall_contrast_black_scale_80
        Me.btnExportCSV.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportCSV.Location = New System.Drawing.Point(675, 16)
        Me.btnExportCSV.Name = "btnExportCSV"
        Me.btnExportCSV.Size = New System.Drawing.Size(105, 43)
        Me.btnExportCSV.TabIndex = 47
        Me.btnExportCSV.Text = "Exporter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CSV"
        Me.btnExportCSV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExportCSV.UseVisualStyleBackColor = True
        '
        'chkRefClient
        '
        Me.chkRefClient.AutoSize = True
        Me.chkRefClient.Location = New System.Drawing.Point(8, 50)
        Me.chkRefClient.Name = "chkRefClient"
        Me.chkRefClient.Size = New System.Drawing.Size(215, 17)
        Me.chkRefClient.TabIndex = 46
        Me.chkRefClient.Text = "Afficher la colonne des références client"
        Me.chkRefClient.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(1002, 16)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(189, 46)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 45
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(884, 10)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(112, 54)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 44
        Me.PictureBox4.TabStop = False
        '
        'btnExportPDF
        '
        Me.btnExportPDF.Image = My.Resources.Resources.acro
        Me.btnExportPDF.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportPDF.Location = New System.Drawing.Point(453, 17)
        Me.btnExportPDF.Name = "btnExportPDF"
        Me.btnExportPDF.Size = New System.Drawing.Size(99, 42)
        Me.btnExportPDF.TabIndex = 24
        Me.btnExportPDF.Text = "Générer Plan" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "PDF 3 vues"
        Me.btnExportPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExportPDF.UseVisualStyleBackColor = True
        '
        'btnDecompte
        '
        Me.btnDecompte.Image = My.Resources.Resources.regen
        Me.btnDecompte.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDecompte.Location = New System.Drawing.Point(229, 16)
        Me.btnDecompte.Name = "btnDecompte"
        Me.btnDecompte.Size = New System.Drawing.Size(88, 43)
        Me.btnDecompte.TabIndex = 19
        Me.btnDecompte.Text = "Refaire le" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "décompte"
        Me.btnDecompte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDecompte.UseVisualStyleBackColor = True
        '
        'btnExportExcel
        '
        Me.btnExportExcel.Image = My.Resources.Resources.ExcelLogoSmall_scale_80
        Me.btnExportExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportExcel.Location = New System.Drawing.Point(323, 16)
        Me.btnExportExcel.Name = "btnExportExcel"
        Me.btnExportExcel.Size = New System.Drawing.Size(114, 43)
        Me.btnExportExcel.TabIndex = 18
        Me.btnExportExcel.Text = "Exporter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dans Excel"
        Me.btnExportExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExportExcel.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(5, 13)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(60, 13)
        Me.Label42.TabIndex = 17
        Me.Label42.Text = "Poids Total"
        '
        'txtPoidsTotal
        '
        Me.txtPoidsTotal.Location = New System.Drawing.Point(85, 10)
        Me.txtPoidsTotal.Name = "txtPoidsTotal"
        Me.txtPoidsTotal.Size = New System.Drawing.Size(120, 20)
        Me.txtPoidsTotal.TabIndex = 16
        Me.txtPoidsTotal.Tag = "NoSave"
        Me.txtPoidsTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(862, 12)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(122, 33)
        Me.Button7.TabIndex = 12
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(5, 33)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(73, 13)
        Me.Label44.TabIndex = 11
        Me.Label44.Text = "Montant Total"
        Me.Label44.Visible = False
        '
        'txtMontantTotal
        '
        Me.txtMontantTotal.Location = New System.Drawing.Point(85, 30)
        Me.txtMontantTotal.Name = "txtMontantTotal"
        Me.txtMontantTotal.Size = New System.Drawing.Size(120, 20)
        Me.txtMontantTotal.TabIndex = 6
        Me.txtMontantTotal.Tag = "NoSave"
        Me.txtMontantTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMontantTotal.Visible = False
        '
        'tabStructure
        '
        Me.tabStructure.Controls.Add(Me.FondModèle3D)
        Me.tabStructure.Location = New System.Drawing.Point(4, 22)
        Me.tabStructure.Margin = New System.Windows.Forms.Padding(2)
        Me.tabStructure.Name = "tabStructure"
        Me.tabStructure.Padding = New System.Windows.Forms.Padding(2)
        Me.tabStructure.Size = New System.Drawing.Size(1203, 700)
        Me.tabStructure.TabIndex = 4
        Me.tabStructure.Text = "Modèle 3D"
        Me.tabStructure.UseVisualStyleBackColor = True
        '
        'FondModèle3D
        '
        Me.FondModèle3D.AutoSize = True
        Me.FondModèle3D.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FondModèle3D.BackColor = System.Drawing.SystemColors.Control
        Me.FondModèle3D.ContextMenuStrip = Me.ContextMenuDessin
        Me.FondModèle3D.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FondModèle3D.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FondModèle3D.Location = New System.Drawing.Point(2, 2)
        Me.FondModèle3D.Margin = New System.Windows.Forms.Padding(3, 3, 667, 3)
        Me.FondModèle3D.Name = "FondModèle3D"
        Me.FondModèle3D.ShowLayoutPopupMenu = True
        Me.FondModèle3D.Size = New System.Drawing.Size(1199, 696)
        Me.FondModèle3D.TabIndex = 1
        '
        'TabPlateforme
        '
        Me.TabPlateforme.Location = New System.Drawing.Point(4, 22)
        Me.TabPlateforme.Name = "TabPlateforme"
        Me.TabPlateforme.Size = New System.Drawing.Size(1203, 700)
        Me.TabPlateforme.TabIndex = 2
        Me.TabPlateforme.Text = "Plateforme"
        Me.TabPlateforme.UseVisualStyleBackColor = True
        '
        'TabRefDevis
        '
        Me.TabRefDevis.Controls.Add(Me.rtfGENERAL)
        Me.TabRefDevis.Controls.Add(Me.grpInfoDevis)
        Me.TabRefDevis.Controls.Add(Me.GroupBox17)
        Me.TabRefDevis.Controls.Add(Me.GroupBox2)
        Me.TabRefDevis.Location = New System.Drawing.Point(4, 22)
        Me.TabRefDevis.Margin = New System.Windows.Forms.Padding(2)
        Me.TabRefDevis.Name = "TabRefDevis"
        Me.TabRefDevis.Padding = New System.Windows.Forms.Padding(2)
        Me.TabRefDevis.Size = New System.Drawing.Size(1203, 700)
        Me.TabRefDevis.TabIndex = 3
        Me.TabRefDevis.Text = "Ref. Devis"
        Me.TabRefDevis.UseVisualStyleBackColor = True
        '
        'rtfGENERAL
        '
        Me.rtfGENERAL.Location = New System.Drawing.Point(8, 158)
        Me.rtfGENERAL.Name = "rtfGENERAL"
        Me.rtfGENERAL.ReadOnly = True
        Me.rtfGENERAL.Size = New System.Drawing.Size(456, 383)
        Me.rtfGENERAL.TabIndex = 53
        Me.rtfGENERAL.Text = ""
        '
        'grpInfoDevis
        '
        Me.grpInfoDevis.Controls.Add(Me.Label33)
        Me.grpInfoDevis.Controls.Add(Me.txtRefDecompte)
        Me.grpInfoDevis.Controls.Add(Me.DateTimePicker1)
        Me.grpInfoDevis.Controls.Add(Me.Label37)
        Me.grpInfoDevis.Controls.Add(Me.btnNumAuto)
        Me.grpInfoDevis.Controls.Add(Me.Label34)
        Me.grpInfoDevis.Controls.Add(Me.txtChantier)
        Me.grpInfoDevis.Controls.Add(Me.txtClient)
        Me.grpInfoDevis.Controls.Add(Me.Label35)
        Me.grpInfoDevis.Location = New System.Drawing.Point(8, 5)
        Me.grpInfoDevis.Name = "grpInfoDevis"
        Me.grpInfoDevis.Size = New System.Drawing.Size(456, 147)
        Me.grpInfoDevis.TabIndex = 49
        Me.grpInfoDevis.TabStop = False
        Me.grpInfoDevis.Text = "Désignation du devis"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(5, 16)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(57, 13)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Référence"
        '
        'txtRefDecompte
        '
        Me.txtRefDecompte.Location = New System.Drawing.Point(70, 13)
        Me.txtRefDecompte.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRefDecompte.Name = "txtRefDecompte"
        Me.txtRefDecompte.Size = New System.Drawing.Size(195, 20)
        Me.txtRefDecompte.TabIndex = 3
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(70, 38)
        Me.DateTimePicker1.Margin = New System.Windows.Forms.Padding(2)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(195, 20)
        Me.DateTimePicker1.TabIndex = 6
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(5, 43)
        Me.Label37.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(30, 13)
        Me.Label37.TabIndex = 7
        Me.Label37.Text = "Date"
        '
        'btnNumAuto
        '
        Me.btnNumAuto.Location = New System.Drawing.Point(278, 13)
        Me.btnNumAuto.Margin = New System.Windows.Forms.Padding(2)
        Me.btnNumAuto.Name = "btnNumAuto"
        Me.btnNumAuto.Size = New System.Drawing.Size(76, 45)
        Me.btnNumAuto.TabIndex = 8
        Me.btnNumAuto.Text = "Nouveau numéro"
        Me.btnNumAuto.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(5, 69)
        Me.Label34.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(33, 13)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "Client"
        '
        'txtChantier
        '
        Me.txtChantier.Location = New System.Drawing.Point(70, 90)
        Me.txtChantier.Margin = New System.Windows.Forms.Padding(2)
        Me.txtChantier.Multiline = True
        Me.txtChantier.Name = "txtChantier"
        Me.txtChantier.Size = New System.Drawing.Size(381, 53)
        Me.txtChantier.TabIndex = 5
        '
        'txtClient
        '
        Me.txtClient.Location = New System.Drawing.Point(70, 66)
        Me.txtClient.Margin = New System.Windows.Forms.Padding(2)
        Me.txtClient.Name = "txtClient"
        Me.txtClient.Size = New System.Drawing.Size(381, 20)
        Me.txtClient.TabIndex = 4
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(5, 93)
        Me.Label35.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(46, 13)
        Me.Label35.TabIndex = 2
        Me.Label35.Text = "Chantier"
        '
        'GroupBox17
        '
        Me.GroupBox17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox17.BackColor = System.Drawing.Color.White
        Me.GroupBox17.Controls.Add(Me.PictureBox2)
        Me.GroupBox17.Controls.Add(Me.PictureBox6)
        Me.GroupBox17.Location = New System.Drawing.Point(8, 544)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(198, 148)
        Me.GroupBox17.TabIndex = 48
        Me.GroupBox17.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(4, 99)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(189, 46)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 45
        Me.PictureBox2.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(4, 8)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(189, 91)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox6.TabIndex = 44
        Me.PictureBox6.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnSafeAccess)
        Me.GroupBox2.Controls.Add(Me.btnTourLimon)
        Me.GroupBox2.Controls.Add(Me.btnTourAlu)
        Me.GroupBox2.Controls.Add(Me.btnFacade)
        Me.GroupBox2.Location = New System.Drawing.Point(469, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(379, 218)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Choisir la structure à modéliser"
        '
        'btnSafeAccess
        '
        Me.btnSafeAccess.Image = My.Resources.Resources.SafeAccess
        Me.btnSafeAccess.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSafeAccess.Location = New System.Drawing.Point(6, 126)
        Me.btnSafeAccess.Name = "btnSafeAccess"
        Me.btnSafeAccess.Size = New System.Drawing.Size(113, 86)
        Me.btnSafeAccess.TabIndex = 3
        Me.btnSafeAccess.Text = "Safe Access"
        Me.btnSafeAccess.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSafeAccess.UseVisualStyleBackColor = True
        '
        'btnTourLimon
        '
        Me.btnTourLimon.Image = My.Resources.Resources.TourLimons2
        Me.btnTourLimon.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTourLimon.Location = New System.Drawing.Point(250, 19)
        Me.btnTourLimon.Name = "btnTourLimon"
        Me.btnTourLimon.Size = New System.Drawing.Size(119, 193)
        Me.btnTourLimon.TabIndex = 2
        Me.btnTourLimon.Text = "Tour escalier à volées limons"
        Me.btnTourLimon.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTourLimon.UseVisualStyleBackColor = True
        '
        'btnTourAlu
        '
        Me.btnTourAlu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnTourAlu.Image = My.Resources.Resources.TourAlu
        Me.btnTourAlu.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTourAlu.Location = New System.Drawing.Point(125, 19)
        Me.btnTourAlu.Name = "btnTourAlu"
        Me.btnTourAlu.Size = New System.Drawing.Size(119, 193)
        Me.btnTourAlu.TabIndex = 1
        Me.btnTourAlu.Text = "Tour escalier à volées alu"
        Me.btnTourAlu.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTourAlu.UseVisualStyleBackColor = True
        '
        'btnFacade
        '
        Me.btnFacade.Image = My.Resources.Resources.Facade
        Me.btnFacade.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnFacade.Location = New System.Drawing.Point(6, 19)
        Me.btnFacade.Name = "btnFacade"
        Me.btnFacade.Size = New System.Drawing.Size(113, 101)
        Me.btnFacade.TabIndex = 0
        Me.btnFacade.Text = "Façade"
        Me.btnFacade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFacade.UseVisualStyleBackColor = True
        '
        'tabcontrol2
        '
        Me.tabcontrol2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabcontrol2.Controls.Add(Me.TabRefDevis)
        Me.tabcontrol2.Controls.Add(Me.TabFacade2020)
        Me.tabcontrol2.Controls.Add(Me.TabPlateforme)
        Me.tabcontrol2.Controls.Add(Me.tabStructure)
        Me.tabcontrol2.Controls.Add(Me.tabDecompte)
        Me.tabcontrol2.Controls.Add(Me.tabTourEscalier)
        Me.tabcontrol2.Controls.Add(Me.TabToursLimons)
        Me.tabcontrol2.Controls.Add(Me.TabSafeAccess)
        Me.tabcontrol2.Controls.Add(Me.tabTarif)
        Me.tabcontrol2.Location = New System.Drawing.Point(0, 26)
        Me.tabcontrol2.Name = "tabcontrol2"
        Me.tabcontrol2.SelectedIndex = 0
        Me.tabcontrol2.Size = New System.Drawing.Size(1211, 726)
        Me.tabcontrol2.TabIndex = 25
        '
        'TabFacade2020
        '
        Me.TabFacade2020.Controls.Add(Me.GroupBox27)
        Me.TabFacade2020.Location = New System.Drawing.Point(4, 22)
        Me.TabFacade2020.Name = "TabFacade2020"
        Me.TabFacade2020.Size = New System.Drawing.Size(1203, 700)
        Me.TabFacade2020.TabIndex = 15
        Me.TabFacade2020.Text = "Façade 2020"
        Me.TabFacade2020.UseVisualStyleBackColor = True
        '
        'GroupBox27
        '
        Me.GroupBox27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox27.BackColor = System.Drawing.Color.White
        Me.GroupBox27.Controls.Add(Me.PictureBox14)
        Me.GroupBox27.Controls.Add(Me.PictureBox15)
        Me.GroupBox27.Location = New System.Drawing.Point(3, 549)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(198, 148)
        Me.GroupBox27.TabIndex = 49
        Me.GroupBox27.TabStop = False
        '
        'PictureBox14
        '
        Me.PictureBox14.Image = CType(resources.GetObject("PictureBox14.Image"), System.Drawing.Image)
        Me.PictureBox14.Location = New System.Drawing.Point(4, 99)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(189, 46)
        Me.PictureBox14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox14.TabIndex = 45
        Me.PictureBox14.TabStop = False
        '
        'PictureBox15
        '
        Me.PictureBox15.Image = CType(resources.GetObject("PictureBox15.Image"), System.Drawing.Image)
        Me.PictureBox15.Location = New System.Drawing.Point(4, 8)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(189, 91)
        Me.PictureBox15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox15.TabIndex = 44
        Me.PictureBox15.TabStop = False
        '
        'TabSafeAccess
        '
        Me.TabSafeAccess.BackColor = System.Drawing.Color.Maroon
        Me.TabSafeAccess.Controls.Add(Me.PictureBoxIllustration)
        Me.TabSafeAccess.Controls.Add(Me.PictureBoxLogoMultiDEC)
        Me.TabSafeAccess.Controls.Add(Me.PictureBoxLogoBrinetro)
        Me.TabSafeAccess.Controls.Add(Me.GroupBoxCaracteristiques)
        Me.TabSafeAccess.Location = New System.Drawing.Point(4, 22)
        Me.TabSafeAccess.Name = "TabSafeAccess"
        Me.TabSafeAccess.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSafeAccess.Size = New System.Drawing.Size(1203, 700)
        Me.TabSafeAccess.TabIndex = 14
        Me.TabSafeAccess.Text = "Safe Access"
        '
        'PictureBoxIllustration
        '
        Me.PictureBoxIllustration.Image = CType(resources.GetObject("PictureBoxIllustration.Image"), System.Drawing.Image)
        Me.PictureBoxIllustration.Location = New System.Drawing.Point(211, 431)
        Me.PictureBoxIllustration.Name = "PictureBoxIllustration"
        Me.PictureBoxIllustration.Size = New System.Drawing.Size(723, 206)
        Me.PictureBoxIllustration.TabIndex = 51
        Me.PictureBoxIllustration.TabStop = False
        '
        'PictureBoxLogoMultiDEC
        '
        Me.PictureBoxLogoMultiDEC.BackColor = System.Drawing.Color.White
        Me.PictureBoxLogoMultiDEC.Image = CType(resources.GetObject("PictureBoxLogoMultiDEC.Image"), System.Drawing.Image)
        Me.PictureBoxLogoMultiDEC.Location = New System.Drawing.Point(16, 516)
        Me.PictureBoxLogoMultiDEC.Name = "PictureBoxLogoMultiDEC"
        Me.PictureBoxLogoMultiDEC.Size = New System.Drawing.Size(189, 46)
        Me.PictureBoxLogoMultiDEC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxLogoMultiDEC.TabIndex = 50
        Me.PictureBoxLogoMultiDEC.TabStop = False
        '
        'PictureBoxLogoBrinetro
        '
        Me.PictureBoxLogoBrinetro.BackColor = System.Drawing.Color.White
        Me.PictureBoxLogoBrinetro.Image = CType(resources.GetObject("PictureBoxLogoBrinetro.Image"), System.Drawing.Image)
        Me.PictureBoxLogoBrinetro.Location = New System.Drawing.Point(16, 431)
        Me.PictureBoxLogoBrinetro.Name = "PictureBoxLogoBrinetro"
        Me.PictureBoxLogoBrinetro.Size = New System.Drawing.Size(189, 91)
        Me.PictureBoxLogoBrinetro.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxLogoBrinetro.TabIndex = 49
        Me.PictureBoxLogoBrinetro.TabStop = False
        '
        'GroupBoxCaracteristiques
        '
        Me.GroupBoxCaracteristiques.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxCaracteristiques.Controls.Add(Me.Label30)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.btnUncheckCotesSA)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.Label16)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.btnUncheckedDetail)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.groupeConfig2)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.lblLevage)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.GroupBox14)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.Label20)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.lblDoubleAccess)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.btnEssaiSafeAccess)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.Label19)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.Label18)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.Label17)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.LblRoues)
        Me.GroupBoxCaracteristiques.Controls.Add(Me.LblLongueurUtile)
        Me.GroupBoxCaracteristiques.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxCaracteristiques.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxCaracteristiques.ForeColor = System.Drawing.Color.Honeydew
        Me.GroupBoxCaracteristiques.Location = New System.Drawing.Point(8, 6)
        Me.GroupBoxCaracteristiques.Name = "GroupBoxCaracteristiques"
        Me.GroupBoxCaracteristiques.Size = New System.Drawing.Size(932, 374)
        Me.GroupBoxCaracteristiques.TabIndex = 47
        Me.GroupBoxCaracteristiques.TabStop = False
        Me.GroupBoxCaracteristiques.Text = "Caractéristiques"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label30.Location = New System.Drawing.Point(598, 310)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(266, 18)
        Me.Label30.TabIndex = 84
        Me.Label30.Text = "Affiche les côtes sur le modèle 3D"
        '
        'btnUncheckCotesSA
        '
        Me.btnUncheckCotesSA.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckCotesSA.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckCotesSA.ImageIndex = 1
        Me.btnUncheckCotesSA.ImageList = Me.ImageList1
        Me.btnUncheckCotesSA.Location = New System.Drawing.Point(554, 301)
        Me.btnUncheckCotesSA.Name = "btnUncheckCotesSA"
        Me.btnUncheckCotesSA.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckCotesSA.TabIndex = 83
        Me.btnUncheckCotesSA.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "checkbox 3636 checked.png")
        Me.ImageList1.Images.SetKeyName(1, "checkbox 3636.png")
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label16.Location = New System.Drawing.Point(598, 241)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(279, 36)
        Me.Label16.TabIndex = 82
        Me.Label16.Text = "Affiches les détails des composants" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(à la place des kits)"
        '
        'btnUncheckedDetail
        '
        Me.btnUncheckedDetail.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedDetail.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedDetail.ImageIndex = 1
        Me.btnUncheckedDetail.ImageList = Me.ImageList1
        Me.btnUncheckedDetail.Location = New System.Drawing.Point(554, 241)
        Me.btnUncheckedDetail.Name = "btnUncheckedDetail"
        Me.btnUncheckedDetail.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedDetail.TabIndex = 81
        Me.btnUncheckedDetail.UseVisualStyleBackColor = True
        '
        'groupeConfig2
        '
        Me.groupeConfig2.Controls.Add(Me.btnUncheckedL02)
        Me.groupeConfig2.Controls.Add(Me.btnUncheckedDA02)
        Me.groupeConfig2.Controls.Add(Me.btnUncheckedSC02)
        Me.groupeConfig2.Controls.Add(Me.btnUncheckedRM02)
        Me.groupeConfig2.Controls.Add(Me.btnUncheckedFD02)
        Me.groupeConfig2.Controls.Add(Me.cbLongUtile02)
        Me.groupeConfig2.Location = New System.Drawing.Point(388, 25)
        Me.groupeConfig2.Name = "groupeConfig2"
        Me.groupeConfig2.Size = New System.Drawing.Size(134, 323)
        Me.groupeConfig2.TabIndex = 80
        Me.groupeConfig2.TabStop = False
        Me.groupeConfig2.Text = "Config n°2"
        Me.groupeConfig2.Visible = False
        '
        'btnUncheckedL02
        '
        Me.btnUncheckedL02.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedL02.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedL02.ImageIndex = 1
        Me.btnUncheckedL02.ImageList = Me.ImageList1
        Me.btnUncheckedL02.Location = New System.Drawing.Point(16, 267)
        Me.btnUncheckedL02.Name = "btnUncheckedL02"
        Me.btnUncheckedL02.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedL02.TabIndex = 76
        Me.btnUncheckedL02.UseVisualStyleBackColor = True
        '
        'btnUncheckedDA02
        '
        Me.btnUncheckedDA02.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedDA02.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedDA02.ImageIndex = 1
        Me.btnUncheckedDA02.ImageList = Me.ImageList1
        Me.btnUncheckedDA02.Location = New System.Drawing.Point(16, 225)
        Me.btnUncheckedDA02.Name = "btnUncheckedDA02"
        Me.btnUncheckedDA02.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedDA02.TabIndex = 75
        Me.btnUncheckedDA02.UseVisualStyleBackColor = True
        '
        'btnUncheckedSC02
        '
        Me.btnUncheckedSC02.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedSC02.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedSC02.ImageIndex = 0
        Me.btnUncheckedSC02.ImageList = Me.ImageList1
        Me.btnUncheckedSC02.Location = New System.Drawing.Point(16, 99)
        Me.btnUncheckedSC02.Name = "btnUncheckedSC02"
        Me.btnUncheckedSC02.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedSC02.TabIndex = 64
        Me.btnUncheckedSC02.UseVisualStyleBackColor = True
        '
        'btnUncheckedRM02
        '
        Me.btnUncheckedRM02.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedRM02.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedRM02.ImageIndex = 1
        Me.btnUncheckedRM02.ImageList = Me.ImageList1
        Me.btnUncheckedRM02.Location = New System.Drawing.Point(16, 141)
        Me.btnUncheckedRM02.Name = "btnUncheckedRM02"
        Me.btnUncheckedRM02.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedRM02.TabIndex = 59
        Me.btnUncheckedRM02.UseVisualStyleBackColor = True
        '
        'btnUncheckedFD02
        '
        Me.btnUncheckedFD02.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedFD02.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedFD02.ImageIndex = 1
        Me.btnUncheckedFD02.ImageList = Me.ImageList1
        Me.btnUncheckedFD02.Location = New System.Drawing.Point(16, 183)
        Me.btnUncheckedFD02.Name = "btnUncheckedFD02"
        Me.btnUncheckedFD02.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedFD02.TabIndex = 61
        Me.btnUncheckedFD02.UseVisualStyleBackColor = True
        '
        'cbLongUtile02
        '
        Me.cbLongUtile02.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbLongUtile02.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLongUtile02.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cbLongUtile02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLongUtile02.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbLongUtile02.FormattingEnabled = True
        Me.cbLongUtile02.Items.AddRange(New Object() {"4", "5", "6", "8", "10", "12", "13"})
        Me.cbLongUtile02.Location = New System.Drawing.Point(16, 25)
        Me.cbLongUtile02.Name = "cbLongUtile02"
        Me.cbLongUtile02.Size = New System.Drawing.Size(79, 26)
        Me.cbLongUtile02.TabIndex = 16
        '
        'lblLevage
        '
        Me.lblLevage.AutoSize = True
        Me.lblLevage.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLevage.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblLevage.Location = New System.Drawing.Point(17, 301)
        Me.lblLevage.Name = "lblLevage"
        Me.lblLevage.Size = New System.Drawing.Size(72, 18)
        Me.lblLevage.TabIndex = 62
        Me.lblLevage.Text = "- Levage"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.btnUncheckedL)
        Me.GroupBox14.Controls.Add(Me.btnUncheckedSC)
        Me.GroupBox14.Controls.Add(Me.btnUncheckedDA)
        Me.GroupBox14.Controls.Add(Me.btnUncheckedRM)
        Me.GroupBox14.Controls.Add(Me.btnUncheckedFD)
        Me.GroupBox14.Controls.Add(Me.btnUncheckedPL)
        Me.GroupBox14.Controls.Add(Me.cbLongUtile)
        Me.GroupBox14.Location = New System.Drawing.Point(228, 25)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(134, 323)
        Me.GroupBox14.TabIndex = 79
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Config n°1"
        '
        'btnUncheckedL
        '
        Me.btnUncheckedL.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedL.ImageIndex = 1
        Me.btnUncheckedL.ImageList = Me.ImageList1
        Me.btnUncheckedL.Location = New System.Drawing.Point(16, 267)
        Me.btnUncheckedL.Name = "btnUncheckedL"
        Me.btnUncheckedL.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedL.TabIndex = 62
        Me.btnUncheckedL.UseVisualStyleBackColor = True
        '
        'btnUncheckedSC
        '
        Me.btnUncheckedSC.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedSC.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedSC.ImageIndex = 0
        Me.btnUncheckedSC.ImageList = Me.ImageList1
        Me.btnUncheckedSC.Location = New System.Drawing.Point(16, 99)
        Me.btnUncheckedSC.Name = "btnUncheckedSC"
        Me.btnUncheckedSC.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedSC.TabIndex = 64
        Me.btnUncheckedSC.UseVisualStyleBackColor = True
        '
        'btnUncheckedDA
        '
        Me.btnUncheckedDA.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedDA.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedDA.ImageIndex = 1
        Me.btnUncheckedDA.ImageList = Me.ImageList1
        Me.btnUncheckedDA.Location = New System.Drawing.Point(16, 225)
        Me.btnUncheckedDA.Name = "btnUncheckedDA"
        Me.btnUncheckedDA.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedDA.TabIndex = 74
        Me.btnUncheckedDA.UseVisualStyleBackColor = True
        '
        'btnUncheckedRM
        '
        Me.btnUncheckedRM.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedRM.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedRM.ImageIndex = 1
        Me.btnUncheckedRM.ImageList = Me.ImageList1
        Me.btnUncheckedRM.Location = New System.Drawing.Point(16, 141)
        Me.btnUncheckedRM.Name = "btnUncheckedRM"
        Me.btnUncheckedRM.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedRM.TabIndex = 59
        Me.btnUncheckedRM.UseVisualStyleBackColor = True
        '
        'btnUncheckedFD
        '
        Me.btnUncheckedFD.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedFD.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedFD.ImageIndex = 1
        Me.btnUncheckedFD.ImageList = Me.ImageList1
        Me.btnUncheckedFD.Location = New System.Drawing.Point(16, 183)
        Me.btnUncheckedFD.Name = "btnUncheckedFD"
        Me.btnUncheckedFD.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedFD.TabIndex = 61
        Me.btnUncheckedFD.UseVisualStyleBackColor = True
        '
        'btnUncheckedPL
        '
        Me.btnUncheckedPL.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnUncheckedPL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUncheckedPL.ImageIndex = 1
        Me.btnUncheckedPL.ImageList = Me.ImageList1
        Me.btnUncheckedPL.Location = New System.Drawing.Point(16, 57)
        Me.btnUncheckedPL.Name = "btnUncheckedPL"
        Me.btnUncheckedPL.Size = New System.Drawing.Size(38, 36)
        Me.btnUncheckedPL.TabIndex = 69
        Me.btnUncheckedPL.UseVisualStyleBackColor = True
        '
        'cbLongUtile
        '
        Me.cbLongUtile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbLongUtile.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLongUtile.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cbLongUtile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLongUtile.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbLongUtile.FormattingEnabled = True
        Me.cbLongUtile.Items.AddRange(New Object() {"4", "5", "6", "8", "10", "12", "13"})
        Me.cbLongUtile.Location = New System.Drawing.Point(16, 25)
        Me.cbLongUtile.Name = "cbLongUtile"
        Me.cbLongUtile.Size = New System.Drawing.Size(79, 26)
        Me.cbLongUtile.TabIndex = 16
        '
        'Label20
        '
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label20.Location = New System.Drawing.Point(83, 175)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(139, 17)
        Me.Label20.TabIndex = 78
        Me.Label20.Text = "motorisées"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDoubleAccess
        '
        Me.lblDoubleAccess.AutoSize = True
        Me.lblDoubleAccess.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDoubleAccess.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDoubleAccess.Location = New System.Drawing.Point(17, 259)
        Me.lblDoubleAccess.Name = "lblDoubleAccess"
        Me.lblDoubleAccess.Size = New System.Drawing.Size(122, 18)
        Me.lblDoubleAccess.TabIndex = 61
        Me.lblDoubleAccess.Text = "- Double accès"
        '
        'btnEssaiSafeAccess
        '
        Me.btnEssaiSafeAccess.BackColor = System.Drawing.Color.Transparent
        Me.btnEssaiSafeAccess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEssaiSafeAccess.Image = CType(resources.GetObject("btnEssaiSafeAccess.Image"), System.Drawing.Image)
        Me.btnEssaiSafeAccess.Location = New System.Drawing.Point(631, 40)
        Me.btnEssaiSafeAccess.Name = "btnEssaiSafeAccess"
        Me.btnEssaiSafeAccess.Size = New System.Drawing.Size(161, 180)
        Me.btnEssaiSafeAccess.TabIndex = 48
        Me.btnEssaiSafeAccess.Text = "Modéliser"
        Me.btnEssaiSafeAccess.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEssaiSafeAccess.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label19.Location = New System.Drawing.Point(83, 133)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(139, 17)
        Me.Label19.TabIndex = 77
        Me.Label19.Text = "Non motorisées"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label18.Location = New System.Drawing.Point(17, 82)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(205, 46)
        Me.Label18.TabIndex = 76
        Me.Label18.Text = "¤ Double Plateforme + Pont Levis"
        '
        'Label17
        '
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label17.Location = New System.Drawing.Point(17, 217)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(205, 27)
        Me.Label17.TabIndex = 74
        Me.Label17.Text = "¤ Plateforme Flying Deck"
        '
        'LblRoues
        '
        Me.LblRoues.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LblRoues.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRoues.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LblRoues.Location = New System.Drawing.Point(17, 155)
        Me.LblRoues.Name = "LblRoues"
        Me.LblRoues.Size = New System.Drawing.Size(162, 27)
        Me.LblRoues.TabIndex = 52
        Me.LblRoues.Text = "¤ Déplacement"
        '
        'LblLongueurUtile
        '
        Me.LblLongueurUtile.AutoSize = True
        Me.LblLongueurUtile.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLongueurUtile.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LblLongueurUtile.Location = New System.Drawing.Point(17, 53)
        Me.LblLongueurUtile.Name = "LblLongueurUtile"
        Me.LblLongueurUtile.Size = New System.Drawing.Size(162, 18)
        Me.LblLongueurUtile.TabIndex = 5
        Me.LblLongueurUtile.Text = "¤ Longueur Utile (m)"
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1211, 0)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1211, 22)
        Me.ToolStripContainer1.TabIndex = 27
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        '
        'frmParam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1211, 752)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.tabcontrol2)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmParam"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiDEC - Decompte de structures d'échafaudages CYRAZO"
        Me.ContextMenuDessin.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabToursLimons.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.tabTourEscalier.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.tabTarif.ResumeLayout(False)
        CType(Me.GridTarif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TarifBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MultiDECDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDecompte.ResumeLayout(False)
        CType(Me.GridDecompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TarifBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabStructure.ResumeLayout(False)
        Me.tabStructure.PerformLayout()
        Me.TabRefDevis.ResumeLayout(False)
        Me.grpInfoDevis.ResumeLayout(False)
        Me.grpInfoDevis.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.tabcontrol2.ResumeLayout(False)
        Me.TabFacade2020.ResumeLayout(False)
        Me.GroupBox27.ResumeLayout(False)
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSafeAccess.ResumeLayout(False)
        CType(Me.PictureBoxIllustration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxLogoMultiDEC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxLogoBrinetro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxCaracteristiques.ResumeLayout(False)
        Me.GroupBoxCaracteristiques.PerformLayout()
        Me.groupeConfig2.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
