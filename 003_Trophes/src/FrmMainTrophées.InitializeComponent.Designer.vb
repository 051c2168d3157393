Partial Class FrmMainTrophées
    Inherits DevExpress.XtraBars.ToolbarForm.ToolbarForm

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMainTrophées))
        Dim WindowsUIButtonImageOptions1 As DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions = New DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions()
        Dim WindowsUIButtonImageOptions2 As DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions = New DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions()
        Dim WindowsUIButtonImageOptions3 As DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions = New DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions()
        Dim WindowsUIButtonImageOptions4 As DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions = New DevExpress.XtraBars.Docking2010.WindowsUIButtonImageOptions()
        Me.btnOuvrir = New DevExpress.XtraBars.BarButtonItem()
        Me.btnNouveau = New DevExpress.XtraBars.BarButtonItem()
        Me.ToolbarFormManager1 = New DevExpress.XtraBars.ToolbarForm.ToolbarFormManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.lbHeaderText = New DevExpress.XtraBars.BarStaticItem()
        Me.btnFichier = New DevExpress.XtraBars.BarSubItem()
        Me.btnRécentsMenu = New DevExpress.XtraBars.BarListItem()
        Me.btnEnregistrer = New DevExpress.XtraBars.BarButtonItem()
        Me.btnEnregistrerSous = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFermer = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage3 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.btnRafraichir = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.btnLecture = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage4 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.grPoints = New DevExpress.XtraGrid.GridControl()
        Me.DSEpreuves = New System.Data.DataSet()
        Me.DTEpreuves = New System.Data.DataTable()
        Me.colPoints = New System.Data.DataColumn()
        Me.colPondération = New System.Data.DataColumn()
        Me.colEpreuve = New System.Data.DataColumn()
        Me.colParcours = New System.Data.DataColumn()
        Me.gvPoints = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcolPoints = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolPondération = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.gcolEpreuve = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolParcours = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.edrParcours = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.lblFinOptPointsRangs = New System.Windows.Forms.Label()
        Me.edtOptPointsRangs = New CtlLinkEdit()
        Me.edtOptNbEpreuvesMin = New CtlLinkEdit()
        Me.lblFinOptMeilleuresEpreuves = New System.Windows.Forms.Label()
        Me.edtOptMeilleuresEpreuves = New CtlLinkEdit()
        Me.lblFinOptBonus = New System.Windows.Forms.Label()
        Me.edtPtsBonus = New CtlLinkEdit()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.chkOptBonus = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptMeilleuresEpreuves = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptPointsRangs = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptNbEpreuvesMin = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptTotalMinimal = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptClassementParCat = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptHommesFemmes = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlEpreuves = New System.Windows.Forms.Panel()
        Me.btnExportVersClax = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMajClassement = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNvEpreuve = New DevExpress.XtraEditors.SimpleButton()
        Me.lbOptBonusParticipations2 = New System.Windows.Forms.Label()
        Me.edtPtsBonusParticipations = New CtlLinkEdit()
        Me.chkOptBonusNbParticipations = New DevExpress.XtraEditors.CheckEdit()
        Me.edtNbParticipationsPourBonus = New CtlLinkEdit()
        Me.lbOptBonusParticipations3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optBonusUniquementFinishers = New DevExpress.XtraEditors.CheckEdit()
        Me.optBonusAbandonCompris = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptionSommeTemps = New DevExpress.XtraEditors.CheckEdit()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.cboCléFusionIndividus = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkOptClassementParSérie = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptDiviserSiCatDiff = New DevExpress.XtraEditors.CheckEdit()
        Me.grClass = New DevExpress.XtraGrid.GridControl()
        Me.DSClass = New System.Data.DataSet()
        Me.DTClass = New System.Data.DataTable()
        Me.colClassRang = New System.Data.DataColumn()
        Me.colClassNomPrénom = New System.Data.DataColumn()
        Me.colClassTotal = New System.Data.DataColumn()
        Me.colClassCatégorie = New System.Data.DataColumn()
        Me.colClassParcours = New System.Data.DataColumn()
        Me.colClassSexe = New System.Data.DataColumn()
        Me.colClassNbParticipations = New System.Data.DataColumn()
        Me.colClassClub = New System.Data.DataColumn()
        Me.colClassAdresse = New System.Data.DataColumn()
        Me.colClassLicence = New System.Data.DataColumn()
        Me.colClassAnnée = New System.Data.DataColumn()
        Me.colClassCatégorie2 = New System.Data.DataColumn()
        Me.colClassNationalité = New System.Data.DataColumn()
        Me.colClassSommeTemps = New System.Data.DataColumn()
        Me.colClassDossardOriginal = New System.Data.DataColumn()
        Me.colClassDosOriginalToujoursIdem = New System.Data.DataColumn()
        Me.colClassInfoPersoFusion = New System.Data.DataColumn()
        Me.colClassInfosPerso = New System.Data.DataColumn()
        Me.colClassDosReel = New System.Data.DataColumn()
        Me.colClassNumUCI = New System.Data.DataColumn()
        Me.colClassBonus = New System.Data.DataColumn()
        Me.colClassTel = New System.Data.DataColumn()
        Me.colClassEmail = New System.Data.DataColumn()
        Me.gvClass = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcolClassRang = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassNomPrénom = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassLicence = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassIPFusion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassCategorie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassCategorie2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassParcours = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassSexe = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassAnnée = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassClub = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAdresse = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassNbParticipations = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassBonus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolClassTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.rbpgOptions = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ToolbarFormControl1 = New DevExpress.XtraBars.ToolbarForm.ToolbarFormControl()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.ButtonPanel = New DevExpress.XtraBars.Docking2010.WindowsUIButtonPanel()
        Me.lbNomTrophée = New System.Windows.Forms.Label()
        Me.edtSaisieNom = New DevExpress.XtraEditors.TextEdit()
        Me.ProgressBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.lbInfoStatus = New System.Windows.Forms.Label()
        Me.NavigationFrame = New DevExpress.XtraBars.Navigation.NavigationFrame()
        Me.NavPageEpreuves = New DevExpress.XtraBars.Navigation.NavigationPage()
        Me.NavPageRègles = New DevExpress.XtraBars.Navigation.NavigationPage()
        Me.fpnlOptions = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.optNbMinFinies = New DevExpress.XtraEditors.CheckEdit()
        Me.optNbMinParticipations = New DevExpress.XtraEditors.CheckEdit()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.pnlOptBonusResExclus = New System.Windows.Forms.Panel()
        Me.chkOptBonusResExclus = New DevExpress.XtraEditors.CheckEdit()
        Me.edtOptBonusResExclus = New CtlLinkEdit()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.edtOptMaxBonusFidélité = New CtlLinkEdit()
        Me.lbMaxBonusFidélité = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.chkOptExaequos = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptConserverCourses = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptPointsSansPlace = New DevExpress.XtraEditors.CheckEdit()
        Me.cboInfoPoints = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkOptPrendrePointsDesEpreuves = New DevExpress.XtraEditors.CheckEdit()
        Me.NavPageClassement = New DevExpress.XtraBars.Navigation.NavigationPage()
        Me.btnMajClassementEtRégénérationClax = New DevExpress.XtraEditors.SimpleButton()
        Me.NavPageAcceuil = New DevExpress.XtraBars.Navigation.NavigationPage()
        Me.RecentItemControl1 = New DevExpress.XtraBars.Ribbon.RecentItemControl()
        Me.RecentStackPanel1 = New DevExpress.XtraBars.Ribbon.RecentStackPanel()
        Me.RecentStackPanel2 = New DevExpress.XtraBars.Ribbon.RecentStackPanel()
        CType(Me.ToolbarFormManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSEpreuves, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTEpreuves, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edrParcours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptBonus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptMeilleuresEpreuves.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptPointsRangs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptNbEpreuvesMin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptTotalMinimal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptClassementParCat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptHommesFemmes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptBonusNbParticipations.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.optBonusUniquementFinishers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optBonusAbandonCompris.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptionSommeTemps.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCléFusionIndividus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptClassementParSérie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptDiviserSiCatDiff.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToolbarFormControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMenu.SuspendLayout()
        CType(Me.edtSaisieNom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStatus.SuspendLayout()
        CType(Me.NavigationFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavigationFrame.SuspendLayout()
        Me.NavPageEpreuves.SuspendLayout()
        Me.NavPageRègles.SuspendLayout()
        Me.fpnlOptions.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.optNbMinFinies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optNbMinParticipations.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.pnlOptBonusResExclus.SuspendLayout()
        CType(Me.chkOptBonusResExclus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.Panel11.SuspendLayout()
        CType(Me.chkOptExaequos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptConserverCourses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptPointsSansPlace.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInfoPoints.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptPrendrePointsDesEpreuves.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavPageClassement.SuspendLayout()
        Me.NavPageAcceuil.SuspendLayout()
        CType(Me.RecentItemControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOuvrir
        '
        Me.btnOuvrir.Caption = "2002"
        Me.btnOuvrir.Id = 3
        Me.btnOuvrir.ImageOptions.Image = CType(resources.GetObject("btnOuvrir.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOuvrir.ImageOptions.LargeImage = CType(resources.GetObject("btnOuvrir.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnOuvrir.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O)
        Me.btnOuvrir.Name = "btnOuvrir"
        '
        'btnNouveau
        '
        Me.btnNouveau.Caption = "2001"
        Me.btnNouveau.Id = 4
        Me.btnNouveau.ImageOptions.Image = CType(resources.GetObject("btnNouveau.ImageOptions.Image"), System.Drawing.Image)
        Me.btnNouveau.ImageOptions.LargeImage = CType(resources.GetObject("btnNouveau.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnNouveau.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N)
        Me.btnNouveau.Name = "btnNouveau"
        '
        'ToolbarFormManager1
        '
        Me.ToolbarFormManager1.DockControls.Add(Me.barDockControlTop)
        Me.ToolbarFormManager1.DockControls.Add(Me.barDockControlBottom)
        Me.ToolbarFormManager1.DockControls.Add(Me.barDockControlLeft)
        Me.ToolbarFormManager1.DockControls.Add(Me.barDockControlRight)
        Me.ToolbarFormManager1.Form = Me
        Me.ToolbarFormManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnOuvrir, Me.btnNouveau, Me.BarStaticItem2, Me.lbHeaderText, Me.btnFichier, Me.btnEnregistrer, Me.btnFermer, Me.btnRécentsMenu, Me.btnEnregistrerSous})
        Me.ToolbarFormManager1.MaxItemId = 14
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlTop.Manager = Me.ToolbarFormManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1095, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 705)
        Me.barDockControlBottom.Manager = Me.ToolbarFormManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1095, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.ToolbarFormManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 674)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1095, 31)
        Me.barDockControlRight.Manager = Me.ToolbarFormManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 674)
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Id = 6
        Me.BarStaticItem2.LeftIndent = 50
        Me.BarStaticItem2.Name = "BarStaticItem2"
        '
        'lbHeaderText
        '
        Me.lbHeaderText.Id = 8
        Me.lbHeaderText.LeftIndent = 100
        Me.lbHeaderText.Name = "lbHeaderText"
        '
        'btnFichier
        '
        Me.btnFichier.Caption = "2008"
        Me.btnFichier.Id = 9
        Me.btnFichier.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnNouveau), New DevExpress.XtraBars.LinkPersistInfo(Me.btnOuvrir), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRécentsMenu, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEnregistrer, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEnregistrerSous), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFermer)})
        Me.btnFichier.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.SmallImagesText
        Me.btnFichier.Name = "btnFichier"
        '
        'btnRécentsMenu
        '
        Me.btnRécentsMenu.Caption = "Récents"
        Me.btnRécentsMenu.Id = 12
        Me.btnRécentsMenu.Name = "btnRécentsMenu"
        '
        'btnEnregistrer
        '
        Me.btnEnregistrer.Caption = "2003"
        Me.btnEnregistrer.Enabled = False
        Me.btnEnregistrer.Id = 10
        Me.btnEnregistrer.ImageOptions.Image = CType(resources.GetObject("btnEnregistrer.ImageOptions.Image"), System.Drawing.Image)
        Me.btnEnregistrer.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S)
        Me.btnEnregistrer.Name = "btnEnregistrer"
        '
        'btnEnregistrerSous
        '
        Me.btnEnregistrerSous.Caption = "2009"
        Me.btnEnregistrerSous.Id = 13
        Me.btnEnregistrerSous.Name = "btnEnregistrerSous"
        '
        'btnFermer
        '
        Me.btnFermer.Caption = "2010"
        Me.btnFermer.Id = 11
        Me.btnFermer.Name = "btnFermer"
        '
        'RibbonPage3
        '
        Me.RibbonPage3.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup3, Me.RibbonPageGroup4})
        Me.RibbonPage3.Name = "RibbonPage3"
        Me.RibbonPage3.Text = "Epreuve"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.btnRafraichir)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Fichier"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem1.Caption = "Ouvrir"
        Me.BarButtonItem1.Id = 0
        Me.BarButtonItem1.ImageOptions.Image = CType(resources.GetObject("BarButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnRafraichir
        '
        Me.btnRafraichir.Caption = "Rafraichir"
        Me.btnRafraichir.Id = 3
        Me.btnRafraichir.Name = "btnRafraichir"
        Me.btnRafraichir.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup4.ItemLinks.Add(Me.btnLecture)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Lecture"
        '
        'btnLecture
        '
        Me.btnLecture.Caption = "Lecture"
        Me.btnLecture.Id = 5
        Me.btnLecture.Name = "btnLecture"
        Me.btnLecture.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'RibbonPage4
        '
        Me.RibbonPage4.Name = "RibbonPage4"
        Me.RibbonPage4.Text = "Options"
        '
        'grPoints
        '
        Me.grPoints.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grPoints.DataMember = "Epreuves"
        Me.grPoints.DataSource = Me.DSEpreuves
        Me.grPoints.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.grPoints.Location = New System.Drawing.Point(63, 140)
        Me.grPoints.MainView = Me.gvPoints
        Me.grPoints.Name = "grPoints"
        Me.grPoints.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSpinEdit1, Me.edrParcours})
        Me.grPoints.Size = New System.Drawing.Size(663, 221)
        Me.grPoints.TabIndex = 4
        Me.grPoints.ToolTipController = Me.ToolTipController1
        Me.grPoints.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvPoints})
        '
        'DSEpreuves
        '
        Me.DSEpreuves.DataSetName = "NewDataSet"
        Me.DSEpreuves.Tables.AddRange(New System.Data.DataTable() {Me.DTEpreuves})
        '
        'DTEpreuves
        '
        Me.DTEpreuves.Columns.AddRange(New System.Data.DataColumn() {Me.colPoints, Me.colPondération, Me.colEpreuve, Me.colParcours})
        Me.DTEpreuves.TableName = "Epreuves"
        '
        'colPoints
        '
        Me.colPoints.ColumnName = "Points"
        '
        'colPondération
        '
        Me.colPondération.ColumnName = "Pondération"
        Me.colPondération.DataType = GetType(Decimal)
        '
        'colEpreuve
        '
        Me.colEpreuve.ColumnName = "Epreuve"
        '
        'colParcours
        '
        Me.colParcours.ColumnName = "Parcours"
        '
        'gvPoints
        '
        Me.gvPoints.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcolPoints, Me.gcolPondération, Me.gcolEpreuve, Me.gcolParcours})
        Me.gvPoints.DetailHeight = 512
        Me.gvPoints.GridControl = Me.grPoints
        Me.gvPoints.Name = "gvPoints"
        Me.gvPoints.OptionsView.ShowGroupPanel = False
        Me.gvPoints.OptionsView.ShowIndicator = False
        '
        'gcolPoints
        '
        Me.gcolPoints.Caption = "1014"
        Me.gcolPoints.FieldName = "Points"
        Me.gcolPoints.MinWidth = 30
        Me.gcolPoints.Name = "gcolPoints"
        Me.gcolPoints.Visible = True
        Me.gcolPoints.VisibleIndex = 1
        Me.gcolPoints.Width = 345
        '
        'gcolPondération
        '
        Me.gcolPondération.AppearanceCell.Options.UseTextOptions = True
        Me.gcolPondération.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolPondération.AppearanceHeader.Options.UseTextOptions = True
        Me.gcolPondération.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolPondération.Caption = "1016"
        Me.gcolPondération.ColumnEdit = Me.RepositoryItemSpinEdit1
        Me.gcolPondération.FieldName = "Pondération"
        Me.gcolPondération.MinWidth = 30
        Me.gcolPondération.Name = "gcolPondération"
        Me.gcolPondération.Visible = True
        Me.gcolPondération.VisibleIndex = 3
        Me.gcolPondération.Width = 118
        '
        'RepositoryItemSpinEdit1
        '
        Me.RepositoryItemSpinEdit1.AutoHeight = False
        Me.RepositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit1.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.MinValue = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.RepositoryItemSpinEdit1.Name = "RepositoryItemSpinEdit1"
        '
        'gcolEpreuve
        '
        Me.gcolEpreuve.Caption = "1013"
        Me.gcolEpreuve.FieldName = "Epreuve"
        Me.gcolEpreuve.MinWidth = 30
        Me.gcolEpreuve.Name = "gcolEpreuve"
        Me.gcolEpreuve.OptionsColumn.AllowEdit = False
        Me.gcolEpreuve.OptionsColumn.AllowFocus = False
        Me.gcolEpreuve.Visible = True
        Me.gcolEpreuve.VisibleIndex = 0
        Me.gcolEpreuve.Width = 226
        '
        'gcolParcours
        '
        Me.gcolParcours.Caption = "1015"
        Me.gcolParcours.ColumnEdit = Me.edrParcours
        Me.gcolParcours.FieldName = "Parcours"
        Me.gcolParcours.MinWidth = 30
        Me.gcolParcours.Name = "gcolParcours"
        Me.gcolParcours.Visible = True
        Me.gcolParcours.VisibleIndex = 2
        Me.gcolParcours.Width = 123
        '
        'edrParcours
        '
        Me.edrParcours.AutoHeight = False
        Me.edrParcours.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edrParcours.Name = "edrParcours"
        '
        'ToolTipController1
        '
        Me.ToolTipController1.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip
        '
        'lblFinOptPointsRangs
        '
        Me.lblFinOptPointsRangs.AutoSize = True
        Me.lblFinOptPointsRangs.Location = New System.Drawing.Point(476, 73)
        Me.lblFinOptPointsRangs.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFinOptPointsRangs.Name = "lblFinOptPointsRangs"
        Me.lblFinOptPointsRangs.Size = New System.Drawing.Size(31, 13)
        Me.lblFinOptPointsRangs.TabIndex = 3
        Me.lblFinOptPointsRangs.Text = "1012"
        '
        'edtOptPointsRangs
        '
        Me.edtOptPointsRangs.AutoSize = True
        Me.edtOptPointsRangs.AvecDécimales = False
        Me.edtOptPointsRangs.Location = New System.Drawing.Point(399, 69)
        Me.edtOptPointsRangs.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.edtOptPointsRangs.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.edtOptPointsRangs.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edtOptPointsRangs.Name = "edtOptPointsRangs"
        Me.edtOptPointsRangs.Numérique = True
        Me.edtOptPointsRangs.Size = New System.Drawing.Size(57, 21)
        Me.edtOptPointsRangs.TabIndex = 2
        Me.edtOptPointsRangs.ValeurNumérique = 1
        Me.edtOptPointsRangs.ValeurTexte = Nothing
        '
        'edtOptNbEpreuvesMin
        '
        Me.edtOptNbEpreuvesMin.AutoSize = True
        Me.edtOptNbEpreuvesMin.AvecDécimales = False
        Me.edtOptNbEpreuvesMin.Location = New System.Drawing.Point(301, 9)
        Me.edtOptNbEpreuvesMin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.edtOptNbEpreuvesMin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edtOptNbEpreuvesMin.Name = "edtOptNbEpreuvesMin"
        Me.edtOptNbEpreuvesMin.Numérique = True
        Me.edtOptNbEpreuvesMin.Size = New System.Drawing.Size(57, 21)
        Me.edtOptNbEpreuvesMin.TabIndex = 2
        Me.edtOptNbEpreuvesMin.ValeurNumérique = 1
        Me.edtOptNbEpreuvesMin.ValeurTexte = Nothing
        '
        'lblFinOptMeilleuresEpreuves
        '
        Me.lblFinOptMeilleuresEpreuves.AutoSize = True
        Me.lblFinOptMeilleuresEpreuves.Location = New System.Drawing.Point(267, 13)
        Me.lblFinOptMeilleuresEpreuves.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFinOptMeilleuresEpreuves.Name = "lblFinOptMeilleuresEpreuves"
        Me.lblFinOptMeilleuresEpreuves.Size = New System.Drawing.Size(31, 13)
        Me.lblFinOptMeilleuresEpreuves.TabIndex = 3
        Me.lblFinOptMeilleuresEpreuves.Text = "1006"
        '
        'edtOptMeilleuresEpreuves
        '
        Me.edtOptMeilleuresEpreuves.AutoSize = True
        Me.edtOptMeilleuresEpreuves.AvecDécimales = False
        Me.edtOptMeilleuresEpreuves.Location = New System.Drawing.Point(201, 9)
        Me.edtOptMeilleuresEpreuves.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.edtOptMeilleuresEpreuves.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edtOptMeilleuresEpreuves.Name = "edtOptMeilleuresEpreuves"
        Me.edtOptMeilleuresEpreuves.Numérique = True
        Me.edtOptMeilleuresEpreuves.Size = New System.Drawing.Size(57, 21)
        Me.edtOptMeilleuresEpreuves.TabIndex = 2
        Me.edtOptMeilleuresEpreuves.ValeurNumérique = 1
        Me.edtOptMeilleuresEpreuves.ValeurTexte = Nothing
        '
        'lblFinOptBonus
        '
        Me.lblFinOptBonus.AutoSize = True
        Me.lblFinOptBonus.Location = New System.Drawing.Point(175, 11)
        Me.lblFinOptBonus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFinOptBonus.Name = "lblFinOptBonus"
        Me.lblFinOptBonus.Size = New System.Drawing.Size(31, 13)
        Me.lblFinOptBonus.TabIndex = 3
        Me.lblFinOptBonus.Text = "1008"
        '
        'edtPtsBonus
        '
        Me.edtPtsBonus.AutoSize = True
        Me.edtPtsBonus.AvecDécimales = False
        Me.edtPtsBonus.Location = New System.Drawing.Point(109, 6)
        Me.edtPtsBonus.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.edtPtsBonus.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edtPtsBonus.Name = "edtPtsBonus"
        Me.edtPtsBonus.Numérique = True
        Me.edtPtsBonus.Size = New System.Drawing.Size(57, 20)
        Me.edtPtsBonus.TabIndex = 2
        Me.edtPtsBonus.ValeurNumérique = 1
        Me.edtPtsBonus.ValeurTexte = Nothing
        '
        'Label2
        '
        Me.Label2.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.Label2.Appearance.Options.UseFont = True
        Me.Label2.Location = New System.Drawing.Point(32, 41)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "1010"
        '
        'Label1
        '
        Me.Label1.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.Label1.Appearance.Options.UseFont = True
        Me.Label1.Location = New System.Drawing.Point(32, 481)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "1009"
        '
        'chkOptBonus
        '
        Me.chkOptBonus.Location = New System.Drawing.Point(4, 7)
        Me.chkOptBonus.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptBonus.Name = "chkOptBonus"
        Me.chkOptBonus.Properties.AutoWidth = True
        Me.chkOptBonus.Properties.Caption = "1007"
        Me.chkOptBonus.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptBonus.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptBonus.Size = New System.Drawing.Size(51, 22)
        Me.chkOptBonus.TabIndex = 0
        '
        'chkOptMeilleuresEpreuves
        '
        Me.chkOptMeilleuresEpreuves.Location = New System.Drawing.Point(4, 8)
        Me.chkOptMeilleuresEpreuves.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptMeilleuresEpreuves.Name = "chkOptMeilleuresEpreuves"
        Me.chkOptMeilleuresEpreuves.Properties.AutoWidth = True
        Me.chkOptMeilleuresEpreuves.Properties.Caption = "1005"
        Me.chkOptMeilleuresEpreuves.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptMeilleuresEpreuves.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptMeilleuresEpreuves.Size = New System.Drawing.Size(51, 22)
        Me.chkOptMeilleuresEpreuves.TabIndex = 0
        '
        'chkOptPointsRangs
        '
        Me.chkOptPointsRangs.Location = New System.Drawing.Point(63, 72)
        Me.chkOptPointsRangs.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptPointsRangs.Name = "chkOptPointsRangs"
        Me.chkOptPointsRangs.Properties.AutoWidth = True
        Me.chkOptPointsRangs.Properties.Caption = "1011"
        Me.chkOptPointsRangs.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptPointsRangs.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptPointsRangs.Size = New System.Drawing.Size(51, 22)
        Me.chkOptPointsRangs.TabIndex = 0
        '
        'chkOptNbEpreuvesMin
        '
        Me.chkOptNbEpreuvesMin.Location = New System.Drawing.Point(4, 8)
        Me.chkOptNbEpreuvesMin.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptNbEpreuvesMin.Name = "chkOptNbEpreuvesMin"
        Me.chkOptNbEpreuvesMin.Properties.AutoWidth = True
        Me.chkOptNbEpreuvesMin.Properties.Caption = "1003"
        Me.chkOptNbEpreuvesMin.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptNbEpreuvesMin.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptNbEpreuvesMin.Size = New System.Drawing.Size(51, 22)
        Me.chkOptNbEpreuvesMin.TabIndex = 0
        '
        'chkOptTotalMinimal
        '
        Me.chkOptTotalMinimal.Location = New System.Drawing.Point(4, 69)
        Me.chkOptTotalMinimal.Margin = New System.Windows.Forms.Padding(4, 3, 3, 3)
        Me.chkOptTotalMinimal.Name = "chkOptTotalMinimal"
        Me.chkOptTotalMinimal.Properties.AutoWidth = True
        Me.chkOptTotalMinimal.Properties.Caption = "1002"
        Me.chkOptTotalMinimal.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptTotalMinimal.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptTotalMinimal.Size = New System.Drawing.Size(51, 22)
        Me.chkOptTotalMinimal.TabIndex = 0
        '
        'chkOptClassementParCat
        '
        Me.chkOptClassementParCat.Location = New System.Drawing.Point(4, 4)
        Me.chkOptClassementParCat.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptClassementParCat.Name = "chkOptClassementParCat"
        Me.chkOptClassementParCat.Properties.AutoWidth = True
        Me.chkOptClassementParCat.Properties.Caption = "1001"
        Me.chkOptClassementParCat.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptClassementParCat.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptClassementParCat.Size = New System.Drawing.Size(51, 22)
        Me.chkOptClassementParCat.TabIndex = 0
        '
        'chkOptHommesFemmes
        '
        Me.chkOptHommesFemmes.Location = New System.Drawing.Point(4, 4)
        Me.chkOptHommesFemmes.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptHommesFemmes.Name = "chkOptHommesFemmes"
        Me.chkOptHommesFemmes.Properties.AutoWidth = True
        Me.chkOptHommesFemmes.Properties.Caption = "1000"
        Me.chkOptHommesFemmes.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptHommesFemmes.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptHommesFemmes.Size = New System.Drawing.Size(51, 22)
        Me.chkOptHommesFemmes.TabIndex = 0
        '
        'pnlEpreuves
        '
        Me.pnlEpreuves.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlEpreuves.AutoScroll = True
        Me.pnlEpreuves.Location = New System.Drawing.Point(21, 68)
        Me.pnlEpreuves.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlEpreuves.MaximumSize = New System.Drawing.Size(800, 7308)
        Me.pnlEpreuves.Name = "pnlEpreuves"
        Me.pnlEpreuves.Padding = New System.Windows.Forms.Padding(12, 29, 12, 0)
        Me.pnlEpreuves.Size = New System.Drawing.Size(800, 419)
        Me.pnlEpreuves.TabIndex = 0
        '
        'btnExportVersClax
        '
        Me.btnExportVersClax.AutoSize = True
        Me.btnExportVersClax.Location = New System.Drawing.Point(258, 14)
        Me.btnExportVersClax.Name = "btnExportVersClax"
        Me.btnExportVersClax.Padding = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.btnExportVersClax.Size = New System.Drawing.Size(49, 28)
        Me.btnExportVersClax.TabIndex = 2
        Me.btnExportVersClax.Text = "1022"
        '
        'btnMajClassement
        '
        Me.btnMajClassement.AutoSize = True
        Me.btnMajClassement.Location = New System.Drawing.Point(40, 14)
        Me.btnMajClassement.Name = "btnMajClassement"
        Me.btnMajClassement.Padding = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.btnMajClassement.Size = New System.Drawing.Size(49, 28)
        Me.btnMajClassement.TabIndex = 1
        Me.btnMajClassement.Text = "1018"
        '
        'btnNvEpreuve
        '
        Me.btnNvEpreuve.AutoSize = True
        Me.btnNvEpreuve.Location = New System.Drawing.Point(21, 30)
        Me.btnNvEpreuve.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNvEpreuve.Name = "btnNvEpreuve"
        Me.btnNvEpreuve.Padding = New System.Windows.Forms.Padding(12, 4, 12, 4)
        Me.btnNvEpreuve.Size = New System.Drawing.Size(55, 30)
        Me.btnNvEpreuve.TabIndex = 2
        Me.btnNvEpreuve.Text = "1017"
        '
        'lbOptBonusParticipations2
        '
        Me.lbOptBonusParticipations2.AutoSize = True
        Me.lbOptBonusParticipations2.Location = New System.Drawing.Point(175, 13)
        Me.lbOptBonusParticipations2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbOptBonusParticipations2.Name = "lbOptBonusParticipations2"
        Me.lbOptBonusParticipations2.Size = New System.Drawing.Size(31, 13)
        Me.lbOptBonusParticipations2.TabIndex = 7
        Me.lbOptBonusParticipations2.Text = "1030"
        '
        'edtPtsBonusParticipations
        '
        Me.edtPtsBonusParticipations.AutoSize = True
        Me.edtPtsBonusParticipations.AvecDécimales = False
        Me.edtPtsBonusParticipations.Location = New System.Drawing.Point(109, 8)
        Me.edtPtsBonusParticipations.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.edtPtsBonusParticipations.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edtPtsBonusParticipations.Name = "edtPtsBonusParticipations"
        Me.edtPtsBonusParticipations.Numérique = True
        Me.edtPtsBonusParticipations.Size = New System.Drawing.Size(57, 20)
        Me.edtPtsBonusParticipations.TabIndex = 6
        Me.edtPtsBonusParticipations.ValeurNumérique = 1
        Me.edtPtsBonusParticipations.ValeurTexte = Nothing
        '
        'chkOptBonusNbParticipations
        '
        Me.chkOptBonusNbParticipations.Location = New System.Drawing.Point(4, 7)
        Me.chkOptBonusNbParticipations.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptBonusNbParticipations.Name = "chkOptBonusNbParticipations"
        Me.chkOptBonusNbParticipations.Properties.AutoWidth = True
        Me.chkOptBonusNbParticipations.Properties.Caption = "1007"
        Me.chkOptBonusNbParticipations.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptBonusNbParticipations.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptBonusNbParticipations.Size = New System.Drawing.Size(51, 22)
        Me.chkOptBonusNbParticipations.TabIndex = 5
        '
        'edtNbParticipationsPourBonus
        '
        Me.edtNbParticipationsPourBonus.AutoSize = True
        Me.edtNbParticipationsPourBonus.AvecDécimales = False
        Me.edtNbParticipationsPourBonus.Location = New System.Drawing.Point(245, 8)
        Me.edtNbParticipationsPourBonus.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.edtNbParticipationsPourBonus.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edtNbParticipationsPourBonus.Name = "edtNbParticipationsPourBonus"
        Me.edtNbParticipationsPourBonus.Numérique = True
        Me.edtNbParticipationsPourBonus.Size = New System.Drawing.Size(57, 20)
        Me.edtNbParticipationsPourBonus.TabIndex = 8
        Me.edtNbParticipationsPourBonus.ValeurNumérique = 1
        Me.edtNbParticipationsPourBonus.ValeurTexte = Nothing
        '
        'lbOptBonusParticipations3
        '
        Me.lbOptBonusParticipations3.AutoSize = True
        Me.lbOptBonusParticipations3.Location = New System.Drawing.Point(295, 13)
        Me.lbOptBonusParticipations3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbOptBonusParticipations3.Name = "lbOptBonusParticipations3"
        Me.lbOptBonusParticipations3.Size = New System.Drawing.Size(31, 13)
        Me.lbOptBonusParticipations3.TabIndex = 7
        Me.lbOptBonusParticipations3.Text = "1031"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.optBonusUniquementFinishers)
        Me.Panel1.Controls.Add(Me.optBonusAbandonCompris)
        Me.Panel1.Location = New System.Drawing.Point(4, 334)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(664, 33)
        Me.Panel1.TabIndex = 9
        '
        'optBonusUniquementFinishers
        '
        Me.optBonusUniquementFinishers.Location = New System.Drawing.Point(304, 4)
        Me.optBonusUniquementFinishers.Name = "optBonusUniquementFinishers"
        Me.optBonusUniquementFinishers.Properties.AutoWidth = True
        Me.optBonusUniquementFinishers.Properties.Caption = "1033"
        Me.optBonusUniquementFinishers.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgRadioItem2
        Me.optBonusUniquementFinishers.Properties.RadioGroupIndex = 1
        Me.optBonusUniquementFinishers.Size = New System.Drawing.Size(47, 20)
        Me.optBonusUniquementFinishers.TabIndex = 1
        Me.optBonusUniquementFinishers.TabStop = False
        '
        'optBonusAbandonCompris
        '
        Me.optBonusAbandonCompris.EditValue = True
        Me.optBonusAbandonCompris.Location = New System.Drawing.Point(20, 4)
        Me.optBonusAbandonCompris.Name = "optBonusAbandonCompris"
        Me.optBonusAbandonCompris.Properties.AutoWidth = True
        Me.optBonusAbandonCompris.Properties.Caption = "1032"
        Me.optBonusAbandonCompris.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgRadioItem2
        Me.optBonusAbandonCompris.Properties.RadioGroupIndex = 1
        Me.optBonusAbandonCompris.Size = New System.Drawing.Size(47, 20)
        Me.optBonusAbandonCompris.TabIndex = 0
        '
        'chkOptionSommeTemps
        '
        Me.chkOptionSommeTemps.Location = New System.Drawing.Point(68, 370)
        Me.chkOptionSommeTemps.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptionSommeTemps.Name = "chkOptionSommeTemps"
        Me.chkOptionSommeTemps.Properties.AutoWidth = True
        Me.chkOptionSommeTemps.Properties.Caption = "2029"
        Me.chkOptionSommeTemps.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptionSommeTemps.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptionSommeTemps.Size = New System.Drawing.Size(51, 22)
        Me.chkOptionSommeTemps.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.Label3.Appearance.Options.UseFont = True
        Me.Label3.Location = New System.Drawing.Point(32, 409)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "1034"
        '
        'cboCléFusionIndividus
        '
        Me.cboCléFusionIndividus.Location = New System.Drawing.Point(63, 439)
        Me.cboCléFusionIndividus.Margin = New System.Windows.Forms.Padding(4)
        Me.cboCléFusionIndividus.Name = "cboCléFusionIndividus"
        Me.cboCléFusionIndividus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCléFusionIndividus.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboCléFusionIndividus.Size = New System.Drawing.Size(273, 20)
        Me.cboCléFusionIndividus.TabIndex = 10
        '
        'chkOptClassementParSérie
        '
        Me.chkOptClassementParSérie.Location = New System.Drawing.Point(533, 7)
        Me.chkOptClassementParSérie.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptClassementParSérie.Name = "chkOptClassementParSérie"
        Me.chkOptClassementParSérie.Properties.AutoWidth = True
        Me.chkOptClassementParSérie.Properties.Caption = "1035"
        Me.chkOptClassementParSérie.Size = New System.Drawing.Size(45, 18)
        Me.chkOptClassementParSérie.TabIndex = 0
        '
        'chkOptDiviserSiCatDiff
        '
        Me.chkOptDiviserSiCatDiff.Location = New System.Drawing.Point(3, 402)
        Me.chkOptDiviserSiCatDiff.Name = "chkOptDiviserSiCatDiff"
        Me.chkOptDiviserSiCatDiff.Properties.AutoWidth = True
        Me.chkOptDiviserSiCatDiff.Properties.Caption = "1036"
        Me.chkOptDiviserSiCatDiff.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptDiviserSiCatDiff.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptDiviserSiCatDiff.Size = New System.Drawing.Size(51, 22)
        Me.chkOptDiviserSiCatDiff.TabIndex = 0
        '
        'grClass
        '
        Me.grClass.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grClass.DataMember = "Classement"
        Me.grClass.DataSource = Me.DSClass
        Me.grClass.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.grClass.Location = New System.Drawing.Point(22, 56)
        Me.grClass.MainView = Me.gvClass
        Me.grClass.Name = "grClass"
        Me.grClass.Size = New System.Drawing.Size(1048, 423)
        Me.grClass.TabIndex = 0
        Me.grClass.ToolTipController = Me.ToolTipController1
        Me.grClass.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvClass})
        '
        'DSClass
        '
        Me.DSClass.DataSetName = "NewDataSet"
        Me.DSClass.Tables.AddRange(New System.Data.DataTable() {Me.DTClass})
        '
        'DTClass
        '
        Me.DTClass.Columns.AddRange(New System.Data.DataColumn() {Me.colClassRang, Me.colClassNomPrénom, Me.colClassTotal, Me.colClassCatégorie, Me.colClassParcours, Me.colClassSexe, Me.colClassNbParticipations, Me.colClassClub, Me.colClassAdresse, Me.colClassLicence, Me.colClassAnnée, Me.colClassCatégorie2, Me.colClassNationalité, Me.colClassSommeTemps, Me.colClassDossardOriginal, Me.colClassDosOriginalToujoursIdem, Me.colClassInfoPersoFusion, Me.colClassInfosPerso, Me.colClassDosReel, Me.colClassNumUCI, Me.colClassBonus, Me.colClassTel, Me.colClassEmail})
        Me.DTClass.TableName = "Classement"
        '
        'colClassRang
        '
        Me.colClassRang.ColumnName = "Rang"
        Me.colClassRang.DataType = GetType(Integer)
        '
        'colClassNomPrénom
        '
        Me.colClassNomPrénom.ColumnName = "NomPrénom"
        '
        'colClassTotal
        '
        Me.colClassTotal.ColumnName = "Total"
        Me.colClassTotal.DataType = GetType(Integer)
        '
        'colClassCatégorie
        '
        Me.colClassCatégorie.ColumnName = "Categorie"
        '
        'colClassParcours
        '
        Me.colClassParcours.ColumnName = "Parcours"
        '
        'colClassSexe
        '
        Me.colClassSexe.ColumnName = "Sexe"
        '
        'colClassNbParticipations
        '
        Me.colClassNbParticipations.ColumnName = "NbParticipations"
        '
        'colClassClub
        '
        Me.colClassClub.ColumnName = "Club"
        '
        'colClassAdresse
        '
        Me.colClassAdresse.ColumnName = "Adresse"
        '
        'colClassLicence
        '
        Me.colClassLicence.ColumnName = "Licence"
        '
        'colClassAnnée
        '
        Me.colClassAnnée.ColumnName = "Année"
        Me.colClassAnnée.DataType = GetType(Integer)
        '
        'colClassCatégorie2
        '
        Me.colClassCatégorie2.ColumnName = "Catégorie2"
        '
        'colClassNationalité
        '
        Me.colClassNationalité.ColumnName = "Nationalité"
        '
        'colClassSommeTemps
        '
        Me.colClassSommeTemps.ColumnName = "SommeTemps"
        '
        'colClassDossardOriginal
        '
        Me.colClassDossardOriginal.ColumnName = "DosOriginal"
        Me.colClassDossardOriginal.DataType = GetType(Integer)
        Me.colClassDossardOriginal.DefaultValue = 0
        '
        'colClassDosOriginalToujoursIdem
        '
        Me.colClassDosOriginalToujoursIdem.ColumnName = "DosOriginalIdem"
        Me.colClassDosOriginalToujoursIdem.DataType = GetType(Boolean)
        Me.colClassDosOriginalToujoursIdem.DefaultValue = False
        '
        'colClassInfoPersoFusion
        '
        Me.colClassInfoPersoFusion.ColumnName = "IPFusion"
        '
        'colClassInfosPerso
        '
        Me.colClassInfosPerso.ColumnName = "InfosPerso"
        Me.colClassInfosPerso.DataType = GetType(Object)
        '
        'colClassDosReel
        '
        Me.colClassDosReel.ColumnName = "DosReel"
        '
        'colClassNumUCI
        '
        Me.colClassNumUCI.ColumnName = "NumUCI"
        '
        'colClassBonus
        '
        Me.colClassBonus.ColumnName = "Bonus"
        '
        'colClassTel
        '
        Me.colClassTel.ColumnName = "Tel"
        '
        'colClassEmail
        '
        Me.colClassEmail.ColumnName = "Email"
        '
        'gvClass
        '
        Me.gvClass.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.gvClass.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.gvClass.ColumnPanelRowHeight = 51
        Me.gvClass.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcolClassRang, Me.gcolClassNomPrénom, Me.gcolClassLicence, Me.gcolClassIPFusion, Me.gcolClassCategorie, Me.gcolClassCategorie2, Me.gcolClassParcours, Me.gcolClassSexe, Me.gcolClassAnnée, Me.gcolClassClub, Me.colAdresse, Me.gcolClassNbParticipations, Me.gcolClassBonus, Me.gcolClassTotal})
        Me.gvClass.DetailHeight = 512
        Me.gvClass.GridControl = Me.grClass
        Me.gvClass.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Count, "", Nothing, "({0})")})
        Me.gvClass.Name = "gvClass"
        Me.gvClass.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvClass.OptionsBehavior.Editable = False
        Me.gvClass.OptionsSelection.MultiSelect = True
        Me.gvClass.OptionsView.RowAutoHeight = True
        Me.gvClass.OptionsView.ShowIndicator = False
        '
        'gcolClassRang
        '
        Me.gcolClassRang.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcolClassRang.AppearanceCell.Options.UseFont = True
        Me.gcolClassRang.AppearanceHeader.Options.UseTextOptions = True
        Me.gcolClassRang.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.gcolClassRang.Caption = "1019"
        Me.gcolClassRang.FieldName = "Rang"
        Me.gcolClassRang.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        Me.gcolClassRang.MinWidth = 30
        Me.gcolClassRang.Name = "gcolClassRang"
        Me.gcolClassRang.OptionsColumn.AllowSize = False
        Me.gcolClassRang.OptionsColumn.FixedWidth = True
        Me.gcolClassRang.Visible = True
        Me.gcolClassRang.VisibleIndex = 0
        Me.gcolClassRang.Width = 53
        '
        'gcolClassNomPrénom
        '
        Me.gcolClassNomPrénom.Caption = "1020"
        Me.gcolClassNomPrénom.FieldName = "NomPrénom"
        Me.gcolClassNomPrénom.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        Me.gcolClassNomPrénom.MinWidth = 30
        Me.gcolClassNomPrénom.Name = "gcolClassNomPrénom"
        Me.gcolClassNomPrénom.Visible = True
        Me.gcolClassNomPrénom.VisibleIndex = 1
        Me.gcolClassNomPrénom.Width = 288
        '
        'gcolClassLicence
        '
        Me.gcolClassLicence.Caption = "166"
        Me.gcolClassLicence.FieldName = "Licence"
        Me.gcolClassLicence.MinWidth = 30
        Me.gcolClassLicence.Name = "gcolClassLicence"
        Me.gcolClassLicence.Width = 112
        '
        'gcolClassIPFusion
        '
        Me.gcolClassIPFusion.Caption = "IPFusion"
        Me.gcolClassIPFusion.FieldName = "IPFusion"
        Me.gcolClassIPFusion.MinWidth = 30
        Me.gcolClassIPFusion.Name = "gcolClassIPFusion"
        Me.gcolClassIPFusion.OptionsColumn.ShowInCustomizationForm = False
        Me.gcolClassIPFusion.Width = 112
        '
        'gcolClassCategorie
        '
        Me.gcolClassCategorie.AppearanceCell.Options.UseTextOptions = True
        Me.gcolClassCategorie.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolClassCategorie.AppearanceHeader.Options.UseTextOptions = True
        Me.gcolClassCategorie.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolClassCategorie.Caption = "Cat"
        Me.gcolClassCategorie.FieldName = "Categorie"
        Me.gcolClassCategorie.MinWidth = 30
        Me.gcolClassCategorie.Name = "gcolClassCategorie"
        Me.gcolClassCategorie.OptionsColumn.FixedWidth = True
        Me.gcolClassCategorie.Visible = True
        Me.gcolClassCategorie.VisibleIndex = 5
        Me.gcolClassCategorie.Width = 120
        '
        'gcolClassCategorie2
        '
        Me.gcolClassCategorie2.Caption = "Lv"
        Me.gcolClassCategorie2.FieldName = "Catégorie2"
        Me.gcolClassCategorie2.MinWidth = 30
        Me.gcolClassCategorie2.Name = "gcolClassCategorie2"
        Me.gcolClassCategorie2.Visible = True
        Me.gcolClassCategorie2.VisibleIndex = 6
        Me.gcolClassCategorie2.Width = 38
        '
        'gcolClassParcours
        '
        Me.gcolClassParcours.Caption = "1015"
        Me.gcolClassParcours.FieldName = "Parcours"
        Me.gcolClassParcours.MinWidth = 30
        Me.gcolClassParcours.Name = "gcolClassParcours"
        Me.gcolClassParcours.OptionsColumn.FixedWidth = True
        Me.gcolClassParcours.Visible = True
        Me.gcolClassParcours.VisibleIndex = 8
        Me.gcolClassParcours.Width = 150
        '
        'gcolClassSexe
        '
        Me.gcolClassSexe.AppearanceCell.Options.UseTextOptions = True
        Me.gcolClassSexe.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolClassSexe.AppearanceHeader.Options.UseTextOptions = True
        Me.gcolClassSexe.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolClassSexe.Caption = "919"
        Me.gcolClassSexe.FieldName = "Sexe"
        Me.gcolClassSexe.MinWidth = 30
        Me.gcolClassSexe.Name = "gcolClassSexe"
        Me.gcolClassSexe.OptionsColumn.FixedWidth = True
        Me.gcolClassSexe.Visible = True
        Me.gcolClassSexe.VisibleIndex = 3
        Me.gcolClassSexe.Width = 54
        '
        'gcolClassAnnée
        '
        Me.gcolClassAnnée.Caption = "159"
        Me.gcolClassAnnée.FieldName = "Année"
        Me.gcolClassAnnée.MinWidth = 30
        Me.gcolClassAnnée.Name = "gcolClassAnnée"
        Me.gcolClassAnnée.Visible = True
        Me.gcolClassAnnée.VisibleIndex = 4
        Me.gcolClassAnnée.Width = 45
        '
        'gcolClassClub
        '
        Me.gcolClassClub.Caption = "Club"
        Me.gcolClassClub.FieldName = "Club"
        Me.gcolClassClub.MinWidth = 30
        Me.gcolClassClub.Name = "gcolClassClub"
        Me.gcolClassClub.Visible = True
        Me.gcolClassClub.VisibleIndex = 2
        Me.gcolClassClub.Width = 40
        '
        'colAdresse
        '
        Me.colAdresse.Caption = "160"
        Me.colAdresse.FieldName = "Adresse"
        Me.colAdresse.MinWidth = 30
        Me.colAdresse.Name = "colAdresse"
        Me.colAdresse.Visible = True
        Me.colAdresse.VisibleIndex = 7
        Me.colAdresse.Width = 51
        '
        'gcolClassNbParticipations
        '
        Me.gcolClassNbParticipations.AppearanceCell.Options.UseTextOptions = True
        Me.gcolClassNbParticipations.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolClassNbParticipations.AppearanceHeader.Options.UseTextOptions = True
        Me.gcolClassNbParticipations.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolClassNbParticipations.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.gcolClassNbParticipations.Caption = "161"
        Me.gcolClassNbParticipations.FieldName = "NbParticipations"
        Me.gcolClassNbParticipations.MinWidth = 30
        Me.gcolClassNbParticipations.Name = "gcolClassNbParticipations"
        Me.gcolClassNbParticipations.OptionsColumn.FixedWidth = True
        Me.gcolClassNbParticipations.Visible = True
        Me.gcolClassNbParticipations.VisibleIndex = 9
        '
        'gcolClassBonus
        '
        Me.gcolClassBonus.AppearanceCell.Options.UseTextOptions = True
        Me.gcolClassBonus.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolClassBonus.AppearanceHeader.Options.UseTextOptions = True
        Me.gcolClassBonus.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolClassBonus.Caption = "Bonus"
        Me.gcolClassBonus.FieldName = "Bonus"
        Me.gcolClassBonus.Name = "gcolClassBonus"
        Me.gcolClassBonus.OptionsColumn.FixedWidth = True
        Me.gcolClassBonus.Visible = True
        Me.gcolClassBonus.VisibleIndex = 10
        Me.gcolClassBonus.Width = 40
        '
        'gcolClassTotal
        '
        Me.gcolClassTotal.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcolClassTotal.AppearanceCell.Options.UseFont = True
        Me.gcolClassTotal.AppearanceCell.Options.UseTextOptions = True
        Me.gcolClassTotal.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolClassTotal.AppearanceHeader.Options.UseTextOptions = True
        Me.gcolClassTotal.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcolClassTotal.Caption = "1021"
        Me.gcolClassTotal.FieldName = "Total"
        Me.gcolClassTotal.MinWidth = 30
        Me.gcolClassTotal.Name = "gcolClassTotal"
        Me.gcolClassTotal.OptionsColumn.AllowSize = False
        Me.gcolClassTotal.OptionsColumn.FixedWidth = True
        Me.gcolClassTotal.Visible = True
        Me.gcolClassTotal.VisibleIndex = 11
        Me.gcolClassTotal.Width = 90
        '
        'rbpgOptions
        '
        Me.rbpgOptions.Name = "rbpgOptions"
        Me.rbpgOptions.Text = "Options"
        '
        'ToolbarFormControl1
        '
        Me.ToolbarFormControl1.Location = New System.Drawing.Point(0, 0)
        Me.ToolbarFormControl1.Manager = Me.ToolbarFormManager1
        Me.ToolbarFormControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarFormControl1.Name = "ToolbarFormControl1"
        Me.ToolbarFormControl1.Size = New System.Drawing.Size(1095, 31)
        Me.ToolbarFormControl1.TabIndex = 11
        Me.ToolbarFormControl1.TabStop = False
        Me.ToolbarFormControl1.TitleItemLinks.Add(Me.BarStaticItem2)
        Me.ToolbarFormControl1.TitleItemLinks.Add(Me.btnFichier)
        Me.ToolbarFormControl1.TitleItemLinks.Add(Me.lbHeaderText)
        Me.ToolbarFormControl1.ToolbarForm = Me
        '
        'pnlMenu
        '
        Me.pnlMenu.Controls.Add(Me.ButtonPanel)
        Me.pnlMenu.Controls.Add(Me.lbNomTrophée)
        Me.pnlMenu.Controls.Add(Me.edtSaisieNom)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenu.Location = New System.Drawing.Point(0, 31)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(1095, 112)
        Me.pnlMenu.TabIndex = 3
        '
        'ButtonPanel
        '
        WindowsUIButtonImageOptions1.SvgImage = CType(resources.GetObject("WindowsUIButtonImageOptions1.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        WindowsUIButtonImageOptions1.SvgImageSize = New System.Drawing.Size(22, 22)
        WindowsUIButtonImageOptions2.SvgImage = CType(resources.GetObject("WindowsUIButtonImageOptions2.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        WindowsUIButtonImageOptions2.SvgImageSize = New System.Drawing.Size(22, 22)
        WindowsUIButtonImageOptions3.SvgImage = CType(resources.GetObject("WindowsUIButtonImageOptions3.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        WindowsUIButtonImageOptions3.SvgImageSize = New System.Drawing.Size(22, 22)
        WindowsUIButtonImageOptions4.SvgImage = CType(resources.GetObject("WindowsUIButtonImageOptions4.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        WindowsUIButtonImageOptions4.SvgImageSize = New System.Drawing.Size(22, 22)
        Me.ButtonPanel.Buttons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraBars.Docking2010.WindowsUIButton("2002", True, WindowsUIButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "", -1, True, Nothing, True, False, True, "O", -1, False), New DevExpress.XtraBars.Docking2010.WindowsUISeparator(), New DevExpress.XtraBars.Docking2010.WindowsUIButton("2004", True, WindowsUIButtonImageOptions2, DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton, "", -1, True, Nothing, True, True, True, "E", 0, False), New DevExpress.XtraBars.Docking2010.WindowsUIButton("2005", True, WindowsUIButtonImageOptions3, DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton, "", -1, True, Nothing, True, False, True, "R", 0, False), New DevExpress.XtraBars.Docking2010.WindowsUIButton("2006", True, WindowsUIButtonImageOptions4, DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton, "", -1, True, Nothing, True, False, True, "C", 0, False)})
        Me.ButtonPanel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonPanel.Location = New System.Drawing.Point(32, 8)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(477, 98)
        Me.ButtonPanel.TabIndex = 0
        '
        'lbNomTrophée
        '
        Me.lbNomTrophée.AutoSize = True
        Me.lbNomTrophée.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbNomTrophée.Location = New System.Drawing.Point(555, 45)
        Me.lbNomTrophée.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbNomTrophée.Name = "lbNomTrophée"
        Me.lbNomTrophée.Size = New System.Drawing.Size(19, 13)
        Me.lbNomTrophée.TabIndex = 3
        Me.lbNomTrophée.Text = "..."
        Me.lbNomTrophée.Visible = False
        '
        'edtSaisieNom
        '
        Me.edtSaisieNom.Location = New System.Drawing.Point(675, 39)
        Me.edtSaisieNom.MenuManager = Me.ToolbarFormManager1
        Me.edtSaisieNom.Name = "edtSaisieNom"
        Me.edtSaisieNom.Size = New System.Drawing.Size(150, 20)
        Me.edtSaisieNom.TabIndex = 4
        Me.edtSaisieNom.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(766, 11)
        Me.ProgressBar.MenuManager = Me.ToolbarFormManager1
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(150, 18)
        Me.ProgressBar.TabIndex = 3
        Me.ProgressBar.Visible = False
        '
        'pnlStatus
        '
        Me.pnlStatus.Controls.Add(Me.ProgressBar)
        Me.pnlStatus.Controls.Add(Me.lbInfoStatus)
        Me.pnlStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlStatus.Location = New System.Drawing.Point(0, 664)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(1095, 41)
        Me.pnlStatus.TabIndex = 4
        '
        'lbInfoStatus
        '
        Me.lbInfoStatus.AutoSize = True
        Me.lbInfoStatus.Location = New System.Drawing.Point(32, 14)
        Me.lbInfoStatus.Name = "lbInfoStatus"
        Me.lbInfoStatus.Size = New System.Drawing.Size(19, 13)
        Me.lbInfoStatus.TabIndex = 3
        Me.lbInfoStatus.Text = "..."
        Me.lbInfoStatus.Visible = False
        '
        'NavigationFrame
        '
        Me.NavigationFrame.Controls.Add(Me.NavPageEpreuves)
        Me.NavigationFrame.Controls.Add(Me.NavPageRègles)
        Me.NavigationFrame.Controls.Add(Me.NavPageClassement)
        Me.NavigationFrame.Controls.Add(Me.NavPageAcceuil)
        Me.NavigationFrame.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavigationFrame.Location = New System.Drawing.Point(0, 143)
        Me.NavigationFrame.Margin = New System.Windows.Forms.Padding(4)
        Me.NavigationFrame.Name = "NavigationFrame"
        Me.NavigationFrame.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.NavPageEpreuves, Me.NavPageRègles, Me.NavPageClassement, Me.NavPageAcceuil})
        Me.NavigationFrame.SelectedPage = Me.NavPageRègles
        Me.NavigationFrame.Size = New System.Drawing.Size(1095, 521)
        Me.NavigationFrame.TabIndex = 3
        Me.NavigationFrame.Text = "NavigationFrame1"
        Me.NavigationFrame.TransitionAnimationProperties.FrameCount = 600
        Me.NavigationFrame.TransitionAnimationProperties.FrameInterval = 6000
        Me.NavigationFrame.TransitionType = DevExpress.Utils.Animation.Transitions.None
        '
        'NavPageEpreuves
        '
        Me.NavPageEpreuves.Controls.Add(Me.btnNvEpreuve)
        Me.NavPageEpreuves.Controls.Add(Me.pnlEpreuves)
        Me.NavPageEpreuves.Margin = New System.Windows.Forms.Padding(4)
        Me.NavPageEpreuves.Name = "NavPageEpreuves"
        Me.NavPageEpreuves.Size = New System.Drawing.Size(1095, 521)
        '
        'NavPageRègles
        '
        Me.NavPageRègles.AutoScroll = True
        Me.NavPageRègles.AutoScrollMargin = New System.Drawing.Size(0, 20)
        Me.NavPageRègles.Controls.Add(Me.fpnlOptions)
        Me.NavPageRègles.Controls.Add(Me.cboInfoPoints)
        Me.NavPageRègles.Controls.Add(Me.cboCléFusionIndividus)
        Me.NavPageRègles.Controls.Add(Me.Label2)
        Me.NavPageRègles.Controls.Add(Me.Label1)
        Me.NavPageRègles.Controls.Add(Me.Label3)
        Me.NavPageRègles.Controls.Add(Me.grPoints)
        Me.NavPageRègles.Controls.Add(Me.chkOptPointsRangs)
        Me.NavPageRègles.Controls.Add(Me.lblFinOptPointsRangs)
        Me.NavPageRègles.Controls.Add(Me.chkOptionSommeTemps)
        Me.NavPageRègles.Controls.Add(Me.edtOptPointsRangs)
        Me.NavPageRègles.Controls.Add(Me.chkOptPrendrePointsDesEpreuves)
        Me.NavPageRègles.Margin = New System.Windows.Forms.Padding(4)
        Me.NavPageRègles.Name = "NavPageRègles"
        Me.NavPageRègles.Size = New System.Drawing.Size(1095, 521)
        '
        'fpnlOptions
        '
        Me.fpnlOptions.AutoSize = True
        Me.fpnlOptions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.fpnlOptions.Controls.Add(Me.chkOptHommesFemmes)
        Me.fpnlOptions.Controls.Add(Me.Panel3)
        Me.fpnlOptions.Controls.Add(Me.chkOptTotalMinimal)
        Me.fpnlOptions.Controls.Add(Me.Panel4)
        Me.fpnlOptions.Controls.Add(Me.Panel8)
        Me.fpnlOptions.Controls.Add(Me.pnlOptBonusResExclus)
        Me.fpnlOptions.Controls.Add(Me.Panel7)
        Me.fpnlOptions.Controls.Add(Me.Panel11)
        Me.fpnlOptions.Controls.Add(Me.Panel1)
        Me.fpnlOptions.Controls.Add(Me.chkOptExaequos)
        Me.fpnlOptions.Controls.Add(Me.chkOptDiviserSiCatDiff)
        Me.fpnlOptions.Controls.Add(Me.chkOptConserverCourses)
        Me.fpnlOptions.Controls.Add(Me.chkOptPointsSansPlace)
        Me.fpnlOptions.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.fpnlOptions.Location = New System.Drawing.Point(63, 520)
        Me.fpnlOptions.Name = "fpnlOptions"
        Me.fpnlOptions.Size = New System.Drawing.Size(672, 483)
        Me.fpnlOptions.TabIndex = 12
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel3.Controls.Add(Me.chkOptClassementParCat)
        Me.Panel3.Controls.Add(Me.chkOptClassementParSérie)
        Me.Panel3.Location = New System.Drawing.Point(0, 33)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(582, 30)
        Me.Panel3.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.AutoSize = True
        Me.Panel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel4.Controls.Add(Me.optNbMinFinies)
        Me.Panel4.Controls.Add(Me.chkOptNbEpreuvesMin)
        Me.Panel4.Controls.Add(Me.optNbMinParticipations)
        Me.Panel4.Controls.Add(Me.edtOptNbEpreuvesMin)
        Me.Panel4.Location = New System.Drawing.Point(0, 97)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(361, 56)
        Me.Panel4.TabIndex = 0
        '
        'optNbMinFinies
        '
        Me.optNbMinFinies.Location = New System.Drawing.Point(204, 33)
        Me.optNbMinFinies.Name = "optNbMinFinies"
        Me.optNbMinFinies.Properties.AutoWidth = True
        Me.optNbMinFinies.Properties.Caption = "1037"
        Me.optNbMinFinies.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgRadioItem2
        Me.optNbMinFinies.Properties.RadioGroupIndex = 1
        Me.optNbMinFinies.Size = New System.Drawing.Size(47, 20)
        Me.optNbMinFinies.TabIndex = 1
        Me.optNbMinFinies.TabStop = False
        Me.optNbMinFinies.Visible = False
        '
        'optNbMinParticipations
        '
        Me.optNbMinParticipations.EditValue = True
        Me.optNbMinParticipations.Location = New System.Drawing.Point(47, 33)
        Me.optNbMinParticipations.Name = "optNbMinParticipations"
        Me.optNbMinParticipations.Properties.AutoWidth = True
        Me.optNbMinParticipations.Properties.Caption = "1004"
        Me.optNbMinParticipations.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgRadioItem2
        Me.optNbMinParticipations.Properties.RadioGroupIndex = 1
        Me.optNbMinParticipations.Size = New System.Drawing.Size(47, 20)
        Me.optNbMinParticipations.TabIndex = 0
        Me.optNbMinParticipations.Visible = False
        '
        'Panel8
        '
        Me.Panel8.AutoSize = True
        Me.Panel8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel8.Controls.Add(Me.chkOptMeilleuresEpreuves)
        Me.Panel8.Controls.Add(Me.lblFinOptMeilleuresEpreuves)
        Me.Panel8.Controls.Add(Me.edtOptMeilleuresEpreuves)
        Me.Panel8.Location = New System.Drawing.Point(0, 159)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(302, 34)
        Me.Panel8.TabIndex = 0
        '
        'pnlOptBonusResExclus
        '
        Me.pnlOptBonusResExclus.AutoSize = True
        Me.pnlOptBonusResExclus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlOptBonusResExclus.Controls.Add(Me.chkOptBonusResExclus)
        Me.pnlOptBonusResExclus.Controls.Add(Me.edtOptBonusResExclus)
        Me.pnlOptBonusResExclus.Location = New System.Drawing.Point(30, 196)
        Me.pnlOptBonusResExclus.Margin = New System.Windows.Forms.Padding(30, 0, 3, 3)
        Me.pnlOptBonusResExclus.Name = "pnlOptBonusResExclus"
        Me.pnlOptBonusResExclus.Size = New System.Drawing.Size(458, 35)
        Me.pnlOptBonusResExclus.TabIndex = 0
        Me.pnlOptBonusResExclus.Visible = False
        '
        'chkOptBonusResExclus
        '
        Me.chkOptBonusResExclus.Location = New System.Drawing.Point(4, 9)
        Me.chkOptBonusResExclus.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptBonusResExclus.Name = "chkOptBonusResExclus"
        Me.chkOptBonusResExclus.Properties.AutoWidth = True
        Me.chkOptBonusResExclus.Properties.Caption = "Grant bonus points for each other excluded event:"
        Me.chkOptBonusResExclus.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptBonusResExclus.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptBonusResExclus.Size = New System.Drawing.Size(271, 22)
        Me.chkOptBonusResExclus.TabIndex = 0
        '
        'edtOptBonusResExclus
        '
        Me.edtOptBonusResExclus.AutoSize = True
        Me.edtOptBonusResExclus.AvecDécimales = False
        Me.edtOptBonusResExclus.Location = New System.Drawing.Point(398, 9)
        Me.edtOptBonusResExclus.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.edtOptBonusResExclus.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edtOptBonusResExclus.Name = "edtOptBonusResExclus"
        Me.edtOptBonusResExclus.Numérique = True
        Me.edtOptBonusResExclus.Size = New System.Drawing.Size(57, 21)
        Me.edtOptBonusResExclus.TabIndex = 2
        Me.edtOptBonusResExclus.ValeurNumérique = 1
        Me.edtOptBonusResExclus.ValeurTexte = Nothing
        '
        'Panel7
        '
        Me.Panel7.AutoSize = True
        Me.Panel7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel7.Controls.Add(Me.edtOptMaxBonusFidélité)
        Me.Panel7.Controls.Add(Me.chkOptBonus)
        Me.Panel7.Controls.Add(Me.lbMaxBonusFidélité)
        Me.Panel7.Controls.Add(Me.lblFinOptBonus)
        Me.Panel7.Controls.Add(Me.edtPtsBonus)
        Me.Panel7.Location = New System.Drawing.Point(0, 237)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(238, 55)
        Me.Panel7.TabIndex = 0
        '
        'edtOptMaxBonusFidélité
        '
        Me.edtOptMaxBonusFidélité.AutoSize = True
        Me.edtOptMaxBonusFidélité.AvecDécimales = False
        Me.edtOptMaxBonusFidélité.Location = New System.Drawing.Point(178, 31)
        Me.edtOptMaxBonusFidélité.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.edtOptMaxBonusFidélité.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edtOptMaxBonusFidélité.Name = "edtOptMaxBonusFidélité"
        Me.edtOptMaxBonusFidélité.Numérique = True
        Me.edtOptMaxBonusFidélité.Size = New System.Drawing.Size(57, 21)
        Me.edtOptMaxBonusFidélité.TabIndex = 2
        Me.edtOptMaxBonusFidélité.ValeurNumérique = 1
        Me.edtOptMaxBonusFidélité.ValeurTexte = Nothing
        Me.edtOptMaxBonusFidélité.Visible = False
        '
        'lbMaxBonusFidélité
        '
        Me.lbMaxBonusFidélité.AutoSize = True
        Me.lbMaxBonusFidélité.Location = New System.Drawing.Point(27, 34)
        Me.lbMaxBonusFidélité.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbMaxBonusFidélité.Name = "lbMaxBonusFidélité"
        Me.lbMaxBonusFidélité.Size = New System.Drawing.Size(149, 13)
        Me.lbMaxBonusFidélité.TabIndex = 3
        Me.lbMaxBonusFidélité.Text = "Max value (zero if not limited)"
        Me.lbMaxBonusFidélité.Visible = False
        '
        'Panel11
        '
        Me.Panel11.AutoSize = True
        Me.Panel11.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel11.Controls.Add(Me.chkOptBonusNbParticipations)
        Me.Panel11.Controls.Add(Me.edtPtsBonusParticipations)
        Me.Panel11.Controls.Add(Me.lbOptBonusParticipations2)
        Me.Panel11.Controls.Add(Me.lbOptBonusParticipations3)
        Me.Panel11.Controls.Add(Me.edtNbParticipationsPourBonus)
        Me.Panel11.Location = New System.Drawing.Point(0, 298)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(330, 33)
        Me.Panel11.TabIndex = 0
        '
        'chkOptExaequos
        '
        Me.chkOptExaequos.Location = New System.Drawing.Point(3, 374)
        Me.chkOptExaequos.Name = "chkOptExaequos"
        Me.chkOptExaequos.Properties.AutoWidth = True
        Me.chkOptExaequos.Properties.Caption = "Process equally-ranked results"
        Me.chkOptExaequos.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptExaequos.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptExaequos.Size = New System.Drawing.Size(173, 22)
        Me.chkOptExaequos.TabIndex = 0
        '
        'chkOptConserverCourses
        '
        Me.chkOptConserverCourses.Location = New System.Drawing.Point(3, 430)
        Me.chkOptConserverCourses.Name = "chkOptConserverCourses"
        Me.chkOptConserverCourses.Properties.AutoWidth = True
        Me.chkOptConserverCourses.Properties.Caption = "2030"
        Me.chkOptConserverCourses.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptConserverCourses.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptConserverCourses.Size = New System.Drawing.Size(51, 22)
        Me.chkOptConserverCourses.TabIndex = 0
        '
        'chkOptPointsSansPlace
        '
        Me.chkOptPointsSansPlace.Location = New System.Drawing.Point(3, 458)
        Me.chkOptPointsSansPlace.Name = "chkOptPointsSansPlace"
        Me.chkOptPointsSansPlace.Properties.AutoWidth = True
        Me.chkOptPointsSansPlace.Properties.Caption = "No mention of ranks in point by event columns"
        Me.chkOptPointsSansPlace.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptPointsSansPlace.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptPointsSansPlace.Size = New System.Drawing.Size(248, 22)
        Me.chkOptPointsSansPlace.TabIndex = 0
        '
        'cboInfoPoints
        '
        Me.cboInfoPoints.Location = New System.Drawing.Point(377, 104)
        Me.cboInfoPoints.Margin = New System.Windows.Forms.Padding(4)
        Me.cboInfoPoints.Name = "cboInfoPoints"
        Me.cboInfoPoints.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboInfoPoints.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboInfoPoints.Size = New System.Drawing.Size(154, 20)
        Me.cboInfoPoints.TabIndex = 11
        Me.cboInfoPoints.Visible = False
        '
        'chkOptPrendrePointsDesEpreuves
        '
        Me.chkOptPrendrePointsDesEpreuves.Location = New System.Drawing.Point(63, 102)
        Me.chkOptPrendrePointsDesEpreuves.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOptPrendrePointsDesEpreuves.Name = "chkOptPrendrePointsDesEpreuves"
        Me.chkOptPrendrePointsDesEpreuves.Properties.AutoWidth = True
        Me.chkOptPrendrePointsDesEpreuves.Properties.Caption = "2031"
        Me.chkOptPrendrePointsDesEpreuves.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.chkOptPrendrePointsDesEpreuves.Properties.CheckBoxOptions.SvgColorChecked = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Information
        Me.chkOptPrendrePointsDesEpreuves.Size = New System.Drawing.Size(51, 22)
        Me.chkOptPrendrePointsDesEpreuves.TabIndex = 0
        '
        'NavPageClassement
        '
        Me.NavPageClassement.Controls.Add(Me.btnMajClassementEtRégénérationClax)
        Me.NavPageClassement.Controls.Add(Me.btnExportVersClax)
        Me.NavPageClassement.Controls.Add(Me.btnMajClassement)
        Me.NavPageClassement.Controls.Add(Me.grClass)
        Me.NavPageClassement.Margin = New System.Windows.Forms.Padding(4)
        Me.NavPageClassement.Name = "NavPageClassement"
        Me.NavPageClassement.Size = New System.Drawing.Size(1095, 521)
        '
        'btnMajClassementEtRégénérationClax
        '
        Me.btnMajClassementEtRégénérationClax.AutoSize = True
        Me.btnMajClassementEtRégénérationClax.Location = New System.Drawing.Point(474, 14)
        Me.btnMajClassementEtRégénérationClax.Name = "btnMajClassementEtRégénérationClax"
        Me.btnMajClassementEtRégénérationClax.Padding = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.btnMajClassementEtRégénérationClax.Size = New System.Drawing.Size(37, 28)
        Me.btnMajClassementEtRégénérationClax.TabIndex = 2
        Me.btnMajClassementEtRégénérationClax.Text = "..."
        '
        'NavPageAcceuil
        '
        Me.NavPageAcceuil.Controls.Add(Me.RecentItemControl1)
        Me.NavPageAcceuil.Margin = New System.Windows.Forms.Padding(4)
        Me.NavPageAcceuil.Name = "NavPageAcceuil"
        Me.NavPageAcceuil.Size = New System.Drawing.Size(1095, 521)
        '
        'RecentItemControl1
        '
        Me.RecentItemControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RecentItemControl1.DefaultContentPanel = Me.RecentStackPanel1
        Me.RecentItemControl1.Location = New System.Drawing.Point(-321, 39)
        Me.RecentItemControl1.MainPanel = Me.RecentStackPanel2
        Me.RecentItemControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.RecentItemControl1.MinimumSize = New System.Drawing.Size(795, 146)
        Me.RecentItemControl1.Name = "RecentItemControl1"
        Me.RecentItemControl1.SelectedTab = Nothing
        Me.RecentItemControl1.ShowSplitter = False
        Me.RecentItemControl1.ShowTitle = False
        Me.RecentItemControl1.Size = New System.Drawing.Size(1278, 555)
        Me.RecentItemControl1.SplitterPosition = 480
        Me.RecentItemControl1.TabIndex = 6
        Me.RecentItemControl1.Title = "Title"
        '
        'RecentStackPanel1
        '
        Me.RecentStackPanel1.Name = "RecentStackPanel1"
        '
        'RecentStackPanel2
        '
        Me.RecentStackPanel2.Name = "RecentStackPanel2"
        '
        'FrmMainTrophées
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1095, 705)
        Me.Controls.Add(Me.NavigationFrame)
        Me.Controls.Add(Me.pnlMenu)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.ToolbarFormControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("FrmMainTrophées.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(600, 500)
        Me.Name = "FrmMainTrophées"
        Me.Text = "10"
        Me.ToolbarFormControl = Me.ToolbarFormControl1
        CType(Me.ToolbarFormManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grPoints, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSEpreuves, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTEpreuves, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvPoints, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edrParcours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptBonus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptMeilleuresEpreuves.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptPointsRangs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptNbEpreuvesMin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptTotalMinimal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptClassementParCat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptHommesFemmes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptBonusNbParticipations.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.optBonusUniquementFinishers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optBonusAbandonCompris.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptionSommeTemps.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCléFusionIndividus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptClassementParSérie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptDiviserSiCatDiff.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToolbarFormControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlMenu.PerformLayout()
        CType(Me.edtSaisieNom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        CType(Me.NavigationFrame, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavigationFrame.ResumeLayout(False)
        Me.NavPageEpreuves.ResumeLayout(False)
        Me.NavPageEpreuves.PerformLayout()
        Me.NavPageRègles.ResumeLayout(False)
        Me.NavPageRègles.PerformLayout()
        Me.fpnlOptions.ResumeLayout(False)
        Me.fpnlOptions.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.optNbMinFinies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optNbMinParticipations.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.pnlOptBonusResExclus.ResumeLayout(False)
        Me.pnlOptBonusResExclus.PerformLayout()
        CType(Me.chkOptBonusResExclus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.chkOptExaequos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptConserverCourses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptPointsSansPlace.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInfoPoints.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptPrendrePointsDesEpreuves.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavPageClassement.ResumeLayout(False)
        Me.NavPageClassement.PerformLayout()
        Me.NavPageAcceuil.ResumeLayout(False)
        CType(Me.RecentItemControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
