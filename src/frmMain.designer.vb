Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Note: the following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.StatMain = New System.Windows.Forms.StatusStrip()
        Me.LabStatusMain = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgStatusMain = New System.Windows.Forms.ToolStripProgressBar()
        Me.SpltMain = New clsExtendedSplitContainer()
        Me.SpltMainLeft = New clsExtendedSplitContainer()
        Me.PanBMDMain = New System.Windows.Forms.Panel()
        Me.TabMainDetails = New clsExtendedTabControl()
        Me.TabMainTab = New System.Windows.Forms.TabPage()
        Me.ConIndividualDeathPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.ConCauseofDeath = New AncestralSources.ASCauseofDeath()
        Me.ConBurialCremation = New AncestralSources.ASMainDoubleOption()
        Me.ConRegistrationOrDeathDate = New AncestralSources.ASEventDate()
        Me.ConMarriageType = New AncestralSources.ASMarriageType()
        Me.ConIndividualOccupation = New AncestralSources.ASOccupationControl()
        Me.ConSpouseOccupation = New AncestralSources.ASOccupationControl()
        Me.ConSpouseNameID = New AncestralSources.ASIndividualNameID()
        Me.ConEventDate = New AncestralSources.ASEventDate()
        Me.ConMotherOccupation = New AncestralSources.ASOccupationControl()
        Me.ConFatherOccupation = New AncestralSources.ASOccupationControl()
        Me.ConIndividualAgeBirthDay = New AncestralSources.ASAgeBirthDay()
        Me.ConMotherNameID = New AncestralSources.ASIndividualNameID()
        Me.ConFatherNameID = New AncestralSources.ASIndividualNameID()
        Me.ConIndividualNameID = New AncestralSources.ASIndividualNameID()
        Me.TabResidence = New System.Windows.Forms.TabPage()
        Me.conMarriageDate = New AncestralSources.ASEventDate()
        Me.conMarriagePlace = New AncestralSources.ASIndividualBirthPlace()
        Me.ConSpouseBirthPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.ConSpouseAgeBirthDay = New AncestralSources.ASAgeBirthDay()
        Me.ConSpouseResidence = New AncestralSources.ASIndividualBirthPlace()
        Me.ConIndividualBirthPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.ConMotherResidence = New AncestralSources.ASIndividualBirthPlace()
        Me.ConFatherResidence = New AncestralSources.ASIndividualBirthPlace()
        Me.ConIndividualResidence = New AncestralSources.ASIndividualBirthPlace()
        Me.ConInformant = New AncestralSources.ASInformant()
        Me.ConSpouseMarriageStatus = New AncestralSources.ASMarriageStatus()
        Me.ConIndividualMarriageStatus = New AncestralSources.ASMarriageStatus()
        Me.TabParents = New System.Windows.Forms.TabPage()
        Me.conBirthRegistrationPerson = New AncestralSources.ASBirthRegistrationPerson()
        Me.ConSpouseMotherAgeBirthDay = New AncestralSources.ASAgeBirthDay()
        Me.ConSpouseFatherAgeBirthDay = New AncestralSources.ASAgeBirthDay()
        Me.ConMotherAgeBirthDay = New AncestralSources.ASAgeBirthDay()
        Me.conFatherAgeBirthDay = New AncestralSources.ASAgeBirthDay()
        Me.conSpouseMotherBirthPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.conSpouseFatherBirthPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.ConMotherBirthPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.conFatherBirthPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.ConSpouseMotherOccupation = New AncestralSources.ASOccupationControl()
        Me.ConSpouseFatherOccupation = New AncestralSources.ASOccupationControl()
        Me.ConSpouseMotherNameID = New AncestralSources.ASIndividualNameID()
        Me.ConSpouseFatherNameID = New AncestralSources.ASIndividualNameID()
        Me.TabReference = New System.Windows.Forms.TabPage()
        Me.ConLinkedIndividuals = New AncestralSources.ASLinkedIndividuals()
        Me.ConMinister = New AncestralSources.ASMinister()
        Me.PanCensusMain = New System.Windows.Forms.Panel()
        Me.PanSource = New System.Windows.Forms.Panel()
        Me.lnkSourceTemplate2 = New System.Windows.Forms.LinkLabel()
        Me.lnkSourceTemplate = New System.Windows.Forms.LinkLabel()
        Me.lnkTitleLabel = New System.Windows.Forms.LinkLabel()
        Me.LabRepositoryLabel = New System.Windows.Forms.Label()
        Me.LabSourceID = New System.Windows.Forms.Label()
        Me.DDLSources = New clsExtendedComboBox()
        Me.TxtTitle = New clsExtendedTextBox()
        Me.LabSourceLabel = New System.Windows.Forms.Label()
        Me.LabTitleLabel = New System.Windows.Forms.Label()
        Me.LabSourceIDLabel = New System.Windows.Forms.Label()
        Me.lnkRepository = New System.Windows.Forms.LinkLabel()
        Me.LabRepository = New System.Windows.Forms.Label()
        Me.ConRefIDOther = New AncestralSources.ASRefIDOther()
        Me.ConPlaceAddress = New AncestralSources.ASPlaceAddressControl()
        Me.GrdCensus = New AncestralSources.ASDataGridView()
        Me.PanImages = New System.Windows.Forms.Panel()
        Me.LnkImages = New System.Windows.Forms.LinkLabel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LabImageCount = New System.Windows.Forms.Label()
        Me.PicImage2 = New System.Windows.Forms.PictureBox()
        Me.PicImage1 = New System.Windows.Forms.PictureBox()
        Me.PanCensusDate = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ddlRecordType = New clsExtendedComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtcensusdate = New clsExtendedTextBox()
        Me.DDLCensusYear = New clsExtendedComboBox()
        Me.DDLCensusCountries = New clsExtendedComboBox()
        Me.PanEditMain = New System.Windows.Forms.Panel()
        Me.PanEditSource = New System.Windows.Forms.Panel()
        Me.cmdFilter = New clsExtendedButton()
        Me.txtEditFilter = New clsExtendedTextBox()
        Me.LabEditFilterCaption = New System.Windows.Forms.Label()
        Me.LabEditFilter = New System.Windows.Forms.Label()
        Me.chkEditSourceNoImages = New System.Windows.Forms.CheckBox()
        Me.ddlEditSourceType = New clsExtendedComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ddlEditSourceList = New clsExtendedComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PanEditFilter = New System.Windows.Forms.Panel()
        Me.ddlEditFilterDate = New clsExtendedComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ddlEditFilterWhereInSource = New clsExtendedComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ddlEditFilterPlace = New clsExtendedComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PanEditFactsList = New System.Windows.Forms.Panel()
        Me.lvwEditCitations = New System.Windows.Forms.ListView()
        Me.ColType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColIndividual = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColFact = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColInfo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColPlace = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColAddress = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColWhereInSource = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColImageCount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.conTreeView = New AncestralSources.ASTreeView()
        Me.PanProbateMIMain = New System.Windows.Forms.Panel()
        Me.conProbateMI = New AncestralSources.ASProbateMI()
        Me.SpltSourceTextNote = New clsExtendedSplitContainer()
        Me.rtfSource = New AncestralSources.ASRichText()
        Me.cmdFit = New clsExtendedButton()
        Me.chkAuto = New System.Windows.Forms.CheckBox()
        Me.lnkText = New System.Windows.Forms.LinkLabel()
        Me.CmdAutoText = New clsExtendedButton()
        Me.txtSourceText = New clsExtendedTextBox()
        Me.rtfNote = New AncestralSources.ASRichText()
        Me.lnknote = New System.Windows.Forms.LinkLabel()
        Me.txtSourceNote = New clsExtendedTextBox()
        Me.LblAllIndividuals = New System.Windows.Forms.Label()
        Me.SpltIndividuals = New clsExtendedSplitContainer()
        Me.lstAllIndividuals = New System.Windows.Forms.ListBox()
        Me.txtFindID = New clsExtendedTextBox()
        Me.txtFindName = New clsExtendedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblFindID = New System.Windows.Forms.Label()
        Me.SplitIndividual = New clsExtendedSplitContainer()
        Me.cmdTreeView = New clsExtendedButton()
        Me.lnkNameChange = New System.Windows.Forms.LinkLabel()
        Me.LabIndDeathDate = New System.Windows.Forms.Label()
        Me.labIndNameTitleFont = New System.Windows.Forms.Label()
        Me.labIndBirthDate = New System.Windows.Forms.Label()
        Me.PanCensusBMD = New System.Windows.Forms.Panel()
        Me.lstCensusBMDHistory = New System.Windows.Forms.ListBox()
        Me.LabCensusBMDPanel = New System.Windows.Forms.Label()
        Me.ChkFocusIndividual = New System.Windows.Forms.CheckBox()
        Me.CmdSelectIndividual = New clsExtendedButton()
        Me.LabIndBirthTitle = New System.Windows.Forms.Label()
        Me.LabIndDeathTitle = New System.Windows.Forms.Label()
        Me.SpltFamily = New clsExtendedSplitContainer()
        Me.PanSiblings = New System.Windows.Forms.Panel()
        Me.lnkAddSibling = New System.Windows.Forms.LinkLabel()
        Me.LstSiblings = New System.Windows.Forms.ListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PanSpouses = New System.Windows.Forms.Panel()
        Me.LnkAddSpouse = New System.Windows.Forms.LinkLabel()
        Me.lstSpouses = New System.Windows.Forms.ListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PanParents = New System.Windows.Forms.Panel()
        Me.LnkAddParent = New System.Windows.Forms.LinkLabel()
        Me.lstParents = New System.Windows.Forms.ListBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PanChildren = New System.Windows.Forms.Panel()
        Me.LnkAddChild = New System.Windows.Forms.LinkLabel()
        Me.lstChildren = New System.Windows.Forms.ListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tstMainToolbar = New AncestralSources.ASToolStrip()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbOpenFile = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveFile = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCut = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbPaste = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAddUnrelatedIndividual = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddJustNameRow = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCensus = New System.Windows.Forms.ToolStripButton()
        Me.tsbBirth = New System.Windows.Forms.ToolStripButton()
        Me.tsbBaptism = New System.Windows.Forms.ToolStripButton()
        Me.tsbMarriage = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeath = New System.Windows.Forms.ToolStripButton()
        Me.tsbBurial = New System.Windows.Forms.ToolStripButton()
        Me.tsbMI = New System.Windows.Forms.ToolStripButton()
        Me.tsbProbate = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddImagesToExistingSource = New System.Windows.Forms.ToolStripButton()
        Me.tsbCensusGridSep = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCensusGridDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbCensusGridMoveUp = New System.Windows.Forms.ToolStripButton()
        Me.tsbCensusGridMoveDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbCensusFillDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbKeyPerson = New System.Windows.Forms.ToolStripButton()
        Me.tsbExpansionSep = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbExpansionSwitch = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton()
        Me.MenuStripTop = New AncestralSources.ASMenuStrip()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenOpenProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menDefaultFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menCloseAfterSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.menMinimiseAfterSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menCloseFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menRecentProjectsTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRecentProjects1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRecentProjects2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRecentProjects3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRecentProjects4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRecentFilesTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRecentFiles1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRecentFiles2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRecentFiles3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRecentFiles4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.menCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.menPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.menDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSepEdit1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menAddNewUnrelatedIndividualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAddNewRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.menDeleteNewIndividuals = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSepEdit2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menAddCurrentIndividualToTheEntry = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAddNewParent = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAddNewSpouse = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAddNewSibling = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAddNewChild = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.menRemoveSelectedIndividualFromEntry = New System.Windows.Forms.ToolStripMenuItem()
        Me.menCensusGridMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.menCensusGridMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.menKeyPerson = New System.Windows.Forms.ToolStripMenuItem()
        Me.menCensusFillDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.menFit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSepEdit3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menAutoText = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAddViewImages = New System.Windows.Forms.ToolStripMenuItem()
        Me.menTemplatedSource = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRepository = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSourceText = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSourceNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenSepEdit4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenClearResetCurrentEntry = New System.Windows.Forms.ToolStripMenuItem()
        Me.menView = New System.Windows.Forms.ToolStripMenuItem()
        Me.menCensus = New System.Windows.Forms.ToolStripMenuItem()
        Me.menBirth = New System.Windows.Forms.ToolStripMenuItem()
        Me.menBaptism = New System.Windows.Forms.ToolStripMenuItem()
        Me.menMarriage = New System.Windows.Forms.ToolStripMenuItem()
        Me.menDeath = New System.Windows.Forms.ToolStripMenuItem()
        Me.menBurial = New System.Windows.Forms.ToolStripMenuItem()
        Me.menMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.menProbate = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAddImagesToExistingSource = New System.Windows.Forms.ToolStripMenuItem()
        Me.menShowAdditionalFieldsDivider = New System.Windows.Forms.ToolStripSeparator()
        Me.menShowAdditionalFields = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAutoTextTemplateEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenCensusTemplateEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSourceTemplateEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.menFlags = New System.Windows.Forms.ToolStripMenuItem()
        Me.menFlagBatchAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSourceConvert = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAddressMerge = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CustomiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditListsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewLogFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menProjectComputerReferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.menOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.BackupExportOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreImportOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menDebugInformation = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenHelpGettingStarted = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenHelpContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenHelpIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenHelpSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.menSupportForum = New System.Windows.Forms.ToolStripMenuItem()
        Me.menYouTube = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSupportEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.menWelcome = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.menUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.menDonate = New System.Windows.Forms.ToolStripMenuItem()
        Me.menBeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuGrdCensus = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuGrdCensusDeleteRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewUnrelatedIndividualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.aToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripProgressBar2 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ContextMenuIndividualSelect = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuIndividualIndividual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuIndividualFather = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuIndividualMother = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuIndividualSpouse = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuAutoText = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ErrEntryDate = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.StatMain.SuspendLayout()
        CType(Me.SpltMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpltMain.Panel1.SuspendLayout()
        Me.SpltMain.Panel2.SuspendLayout()
        Me.SpltMain.SuspendLayout()
        CType(Me.SpltMainLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpltMainLeft.Panel1.SuspendLayout()
        Me.SpltMainLeft.Panel2.SuspendLayout()
        Me.SpltMainLeft.SuspendLayout()
        Me.PanBMDMain.SuspendLayout()
        Me.TabMainDetails.SuspendLayout()
        Me.TabMainTab.SuspendLayout()
        Me.TabResidence.SuspendLayout()
        Me.TabParents.SuspendLayout()
        Me.TabReference.SuspendLayout()
        Me.PanCensusMain.SuspendLayout()
        Me.PanSource.SuspendLayout()
        CType(Me.GrdCensus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanImages.SuspendLayout()
        CType(Me.PicImage2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImage1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanCensusDate.SuspendLayout()
        Me.PanEditMain.SuspendLayout()
        Me.PanEditSource.SuspendLayout()
        Me.PanEditFilter.SuspendLayout()
        Me.PanEditFactsList.SuspendLayout()
        Me.PanProbateMIMain.SuspendLayout()
        CType(Me.SpltSourceTextNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpltSourceTextNote.Panel1.SuspendLayout()
        Me.SpltSourceTextNote.Panel2.SuspendLayout()
        Me.SpltSourceTextNote.SuspendLayout()
        CType(Me.SpltIndividuals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpltIndividuals.Panel1.SuspendLayout()
        Me.SpltIndividuals.Panel2.SuspendLayout()
        Me.SpltIndividuals.SuspendLayout()
        CType(Me.SplitIndividual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitIndividual.Panel1.SuspendLayout()
        Me.SplitIndividual.Panel2.SuspendLayout()
        Me.SplitIndividual.SuspendLayout()
        Me.PanCensusBMD.SuspendLayout()
        CType(Me.SpltFamily, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpltFamily.Panel1.SuspendLayout()
        Me.SpltFamily.Panel2.SuspendLayout()
        Me.SpltFamily.SuspendLayout()
        Me.PanSiblings.SuspendLayout()
        Me.PanSpouses.SuspendLayout()
        Me.PanParents.SuspendLayout()
        Me.PanChildren.SuspendLayout()
        Me.tstMainToolbar.SuspendLayout()
        Me.MenuStripTop.SuspendLayout()
        Me.ContextMenuGrdCensus.SuspendLayout()
        Me.ContextMenuIndividualSelect.SuspendLayout()
        CType(Me.ErrEntryDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatMain)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.AutoScroll = True
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SpltMain)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(956, 537)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(956, 622)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tstMainToolbar)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStripTop)
        Me.ToolStripContainer1.TopToolStripPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'StatMain
        '
        Me.StatMain.Dock = System.Windows.Forms.DockStyle.None
        Me.StatMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabStatusMain, Me.ProgStatusMain})
        Me.StatMain.Location = New System.Drawing.Point(0, 0)
        Me.StatMain.MaximumSize = New System.Drawing.Size(10000, 10000)
        Me.StatMain.Name = "StatMain"
        Me.StatMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatMain.Size = New System.Drawing.Size(956, 22)
        Me.StatMain.TabIndex = 0
        '
        'LabStatusMain
        '
        Me.LabStatusMain.Name = "LabStatusMain"
        Me.LabStatusMain.Size = New System.Drawing.Size(0, 17)
        Me.LabStatusMain.Visible = False
        '
        'ProgStatusMain
        '
        Me.ProgStatusMain.AutoSize = False
        Me.ProgStatusMain.Name = "ProgStatusMain"
        Me.ProgStatusMain.Size = New System.Drawing.Size(150, 16)
        Me.ProgStatusMain.Step = 1
        Me.ProgStatusMain.Value = 100
        Me.ProgStatusMain.Visible = False
        '
        'SpltMain
        '
        Me.SpltMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpltMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SpltMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpltMain.Location = New System.Drawing.Point(0, 0)
        Me.SpltMain.Name = "SpltMain"
        '
        'SpltMain.Panel1
        '
        Me.SpltMain.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.SpltMain.Panel1.Controls.Add(Me.SpltMainLeft)
        '
        'SpltMain.Panel2
        '
        Me.SpltMain.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.SpltMain.Panel2.Controls.Add(Me.LblAllIndividuals)
        Me.SpltMain.Panel2.Controls.Add(Me.SpltIndividuals)
        Me.SpltMain.Panel2.Enabled = False
        Me.SpltMain.Size = New System.Drawing.Size(956, 537)
        Me.SpltMain.SplitterDistance = 600
        Me.SpltMain.SplitterWidth = 6
        Me.SpltMain.TabIndex = 0
        '
        'SpltMainLeft
        '
        Me.SpltMainLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpltMainLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.SpltMainLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpltMainLeft.Location = New System.Drawing.Point(0, 0)
        Me.SpltMainLeft.Name = "SpltMainLeft"
        Me.SpltMainLeft.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SpltMainLeft.Panel1
        '
        Me.SpltMainLeft.Panel1.Controls.Add(Me.PanBMDMain)
        Me.SpltMainLeft.Panel1.Controls.Add(Me.PanCensusMain)
        Me.SpltMainLeft.Panel1.Controls.Add(Me.PanEditMain)
        Me.SpltMainLeft.Panel1.Controls.Add(Me.conTreeView)
        Me.SpltMainLeft.Panel1.Controls.Add(Me.PanProbateMIMain)
        '
        'SpltMainLeft.Panel2
        '
        Me.SpltMainLeft.Panel2.Controls.Add(Me.SpltSourceTextNote)
        Me.SpltMainLeft.Size = New System.Drawing.Size(600, 537)
        Me.SpltMainLeft.SplitterDistance = 314
        Me.SpltMainLeft.TabIndex = 0
        '
        'PanBMDMain
        '
        Me.PanBMDMain.Controls.Add(Me.TabMainDetails)
        Me.PanBMDMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanBMDMain.Location = New System.Drawing.Point(0, 0)
        Me.PanBMDMain.Name = "PanBMDMain"
        Me.PanBMDMain.Size = New System.Drawing.Size(598, 312)
        Me.PanBMDMain.TabIndex = 0
        Me.PanBMDMain.Visible = False
        '
        'TabMainDetails
        '
        Me.TabMainDetails.Controls.Add(Me.TabMainTab)
        Me.TabMainDetails.Controls.Add(Me.TabResidence)
        Me.TabMainDetails.Controls.Add(Me.TabParents)
        Me.TabMainDetails.Controls.Add(Me.TabReference)
        Me.TabMainDetails.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabMainDetails.Location = New System.Drawing.Point(3, 104)
        Me.TabMainDetails.Name = "TabMainDetails"
        Me.TabMainDetails.SelectedIndex = 0
        Me.TabMainDetails.Size = New System.Drawing.Size(599, 188)
        Me.TabMainDetails.TabIndex = 1
        '
        'TabMainTab
        '
        Me.TabMainTab.Controls.Add(Me.ConIndividualDeathPlace)
        Me.TabMainTab.Controls.Add(Me.ConCauseofDeath)
        Me.TabMainTab.Controls.Add(Me.ConBurialCremation)
        Me.TabMainTab.Controls.Add(Me.ConRegistrationOrDeathDate)
        Me.TabMainTab.Controls.Add(Me.ConMarriageType)
        Me.TabMainTab.Controls.Add(Me.ConIndividualOccupation)
        Me.TabMainTab.Controls.Add(Me.ConSpouseOccupation)
        Me.TabMainTab.Controls.Add(Me.ConSpouseNameID)
        Me.TabMainTab.Controls.Add(Me.ConEventDate)
        Me.TabMainTab.Controls.Add(Me.ConMotherOccupation)
        Me.TabMainTab.Controls.Add(Me.ConFatherOccupation)
        Me.TabMainTab.Controls.Add(Me.ConIndividualAgeBirthDay)
        Me.TabMainTab.Controls.Add(Me.ConMotherNameID)
        Me.TabMainTab.Controls.Add(Me.ConFatherNameID)
        Me.TabMainTab.Controls.Add(Me.ConIndividualNameID)
        Me.TabMainTab.Location = New System.Drawing.Point(4, 22)
        Me.TabMainTab.Name = "TabMainTab"
        Me.TabMainTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TabMainTab.Size = New System.Drawing.Size(591, 162)
        Me.TabMainTab.TabIndex = 0
        Me.TabMainTab.Text = "Main Info"
        Me.TabMainTab.UseVisualStyleBackColor = True
        '
        'ConIndividualDeathPlace
        '
        Me.ConIndividualDeathPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ConIndividualDeathPlace.Caption = "Place of Death:"
        Me.ConIndividualDeathPlace.Checked = True
        Me.ConIndividualDeathPlace.CheckEnabled = True
        Me.ConIndividualDeathPlace.Edited = False
        Me.ConIndividualDeathPlace.Location = New System.Drawing.Point(174, 153)
        Me.ConIndividualDeathPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.ConIndividualDeathPlace.Name = "ConIndividualDeathPlace"
        Me.ConIndividualDeathPlace.Size = New System.Drawing.Size(406, 78)
        Me.ConIndividualDeathPlace.TabIndex = 17
        '
        'ConCauseofDeath
        '
        Me.ConCauseofDeath.Location = New System.Drawing.Point(289, 161)
        Me.ConCauseofDeath.Margin = New System.Windows.Forms.Padding(4)
        Me.ConCauseofDeath.Name = "ConCauseofDeath"
        Me.ConCauseofDeath.Size = New System.Drawing.Size(219, 78)
        Me.ConCauseofDeath.TabIndex = 16
        '
        'ConBurialCremation
        '
        Me.ConBurialCremation.Location = New System.Drawing.Point(245, 237)
        Me.ConBurialCremation.Margin = New System.Windows.Forms.Padding(4)
        Me.ConBurialCremation.Name = "ConBurialCremation"
        Me.ConBurialCremation.Option1Caption = "Burial"
        Me.ConBurialCremation.Option1Selected = True
        Me.ConBurialCremation.Option2Caption = "Cremation"
        Me.ConBurialCremation.Size = New System.Drawing.Size(175, 53)
        Me.ConBurialCremation.TabIndex = 15
        '
        'ConRegistrationOrDeathDate
        '
        Me.ConRegistrationOrDeathDate.AllowEmptyDate = True
        Me.ConRegistrationOrDeathDate.Caption = "Date of Death:"
        Me.ConRegistrationOrDeathDate.DateText = ""
        Me.ConRegistrationOrDeathDate.Location = New System.Drawing.Point(311, 178)
        Me.ConRegistrationOrDeathDate.Margin = New System.Windows.Forms.Padding(4)
        Me.ConRegistrationOrDeathDate.Name = "ConRegistrationOrDeathDate"
        Me.ConRegistrationOrDeathDate.Size = New System.Drawing.Size(219, 53)
        Me.ConRegistrationOrDeathDate.TabIndex = 14
        '
        'ConMarriageType
        '
        Me.ConMarriageType.Location = New System.Drawing.Point(289, 3)
        Me.ConMarriageType.Margin = New System.Windows.Forms.Padding(4)
        Me.ConMarriageType.MarriageTypeCaption = "Marriage Type:"
        Me.ConMarriageType.Name = "ConMarriageType"
        Me.ConMarriageType.Size = New System.Drawing.Size(245, 53)
        Me.ConMarriageType.TabIndex = 13
        '
        'ConIndividualOccupation
        '
        Me.ConIndividualOccupation.IndividualID = CType(-1, Long)
        Me.ConIndividualOccupation.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain1
        Me.ConIndividualOccupation.Location = New System.Drawing.Point(213, 110)
        Me.ConIndividualOccupation.Margin = New System.Windows.Forms.Padding(4)
        Me.ConIndividualOccupation.Name = "ConIndividualOccupation"
        Me.ConIndividualOccupation.OccupationCaption = "Individual Occupation:"
        Me.ConIndividualOccupation.Size = New System.Drawing.Size(251, 53)
        Me.ConIndividualOccupation.TabIndex = 12
        '
        'ConSpouseOccupation
        '
        Me.ConSpouseOccupation.IndividualID = CType(-1, Long)
        Me.ConSpouseOccupation.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain2
        Me.ConSpouseOccupation.Location = New System.Drawing.Point(205, 102)
        Me.ConSpouseOccupation.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseOccupation.Name = "ConSpouseOccupation"
        Me.ConSpouseOccupation.OccupationCaption = "Spouse Occupation:"
        Me.ConSpouseOccupation.Size = New System.Drawing.Size(251, 53)
        Me.ConSpouseOccupation.TabIndex = 11
        '
        'ConSpouseNameID
        '
        Me.ConSpouseNameID.AllowEdit = False
        Me.ConSpouseNameID.AllowReset = True
        Me.ConSpouseNameID.Checked = True
        Me.ConSpouseNameID.CheckEnabled = False
        Me.ConSpouseNameID.CustomID = False
        Me.ConSpouseNameID.Deceased = False
        Me.ConSpouseNameID.DefaultGender = ASIndividualNameID.EnumDefaultGender.NotSpecified
        Me.ConSpouseNameID.IndividualCaption = "Spouse:"
        Me.ConSpouseNameID.IndividualGender = ""
        Me.ConSpouseNameID.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain2
        Me.ConSpouseNameID.Location = New System.Drawing.Point(47, 32)
        Me.ConSpouseNameID.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseNameID.Name = "ConSpouseNameID"
        Me.ConSpouseNameID.OriginalValue = ""
        Me.ConSpouseNameID.ReplaceEntry = False
        Me.ConSpouseNameID.Size = New System.Drawing.Size(394, 53)
        Me.ConSpouseNameID.TabIndex = 10
        '
        'ConEventDate
        '
        Me.ConEventDate.AllowEmptyDate = False
        Me.ConEventDate.Caption = "Label20"
        Me.ConEventDate.DateText = ""
        Me.ConEventDate.Location = New System.Drawing.Point(437, 6)
        Me.ConEventDate.Margin = New System.Windows.Forms.Padding(4)
        Me.ConEventDate.Name = "ConEventDate"
        Me.ConEventDate.Size = New System.Drawing.Size(219, 53)
        Me.ConEventDate.TabIndex = 9
        '
        'ConMotherOccupation
        '
        Me.ConMotherOccupation.IndividualID = CType(-1, Long)
        Me.ConMotherOccupation.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain1Mother
        Me.ConMotherOccupation.Location = New System.Drawing.Point(371, 183)
        Me.ConMotherOccupation.Margin = New System.Windows.Forms.Padding(4)
        Me.ConMotherOccupation.Name = "ConMotherOccupation"
        Me.ConMotherOccupation.OccupationCaption = "Mother's Occupation:"
        Me.ConMotherOccupation.Size = New System.Drawing.Size(252, 53)
        Me.ConMotherOccupation.TabIndex = 8
        '
        'ConFatherOccupation
        '
        Me.ConFatherOccupation.IndividualID = CType(-1, Long)
        Me.ConFatherOccupation.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain1Father
        Me.ConFatherOccupation.Location = New System.Drawing.Point(370, 102)
        Me.ConFatherOccupation.Margin = New System.Windows.Forms.Padding(4)
        Me.ConFatherOccupation.Name = "ConFatherOccupation"
        Me.ConFatherOccupation.OccupationCaption = "Father's Occupation:"
        Me.ConFatherOccupation.Size = New System.Drawing.Size(252, 53)
        Me.ConFatherOccupation.TabIndex = 7
        '
        'ConIndividualAgeBirthDay
        '
        Me.ConIndividualAgeBirthDay.AllowRange = False
        Me.ConIndividualAgeBirthDay.BirthDateVisible = True
        Me.ConIndividualAgeBirthDay.IndividualDescription = "Individual"
        Me.ConIndividualAgeBirthDay.Location = New System.Drawing.Point(370, 65)
        Me.ConIndividualAgeBirthDay.Margin = New System.Windows.Forms.Padding(4)
        Me.ConIndividualAgeBirthDay.Name = "ConIndividualAgeBirthDay"
        Me.ConIndividualAgeBirthDay.Size = New System.Drawing.Size(252, 53)
        Me.ConIndividualAgeBirthDay.TabIndex = 6
        '
        'ConMotherNameID
        '
        Me.ConMotherNameID.AllowEdit = False
        Me.ConMotherNameID.AllowReset = True
        Me.ConMotherNameID.Checked = False
        Me.ConMotherNameID.CheckEnabled = True
        Me.ConMotherNameID.CustomID = False
        Me.ConMotherNameID.Deceased = False
        Me.ConMotherNameID.DefaultGender = ASIndividualNameID.EnumDefaultGender.Female
        Me.ConMotherNameID.IndividualCaption = "Mother:"
        Me.ConMotherNameID.IndividualGender = "F"
        Me.ConMotherNameID.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain1Mother
        Me.ConMotherNameID.Location = New System.Drawing.Point(4, 183)
        Me.ConMotherNameID.Margin = New System.Windows.Forms.Padding(4)
        Me.ConMotherNameID.Name = "ConMotherNameID"
        Me.ConMotherNameID.OriginalValue = ""
        Me.ConMotherNameID.ReplaceEntry = False
        Me.ConMotherNameID.Size = New System.Drawing.Size(394, 53)
        Me.ConMotherNameID.TabIndex = 5
        '
        'ConFatherNameID
        '
        Me.ConFatherNameID.AllowEdit = False
        Me.ConFatherNameID.AllowReset = True
        Me.ConFatherNameID.Checked = False
        Me.ConFatherNameID.CheckEnabled = True
        Me.ConFatherNameID.CustomID = False
        Me.ConFatherNameID.Deceased = False
        Me.ConFatherNameID.DefaultGender = ASIndividualNameID.EnumDefaultGender.Male
        Me.ConFatherNameID.IndividualCaption = "Father:"
        Me.ConFatherNameID.IndividualGender = "M"
        Me.ConFatherNameID.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain1Father
        Me.ConFatherNameID.Location = New System.Drawing.Point(-11, 124)
        Me.ConFatherNameID.Margin = New System.Windows.Forms.Padding(4)
        Me.ConFatherNameID.Name = "ConFatherNameID"
        Me.ConFatherNameID.OriginalValue = ""
        Me.ConFatherNameID.ReplaceEntry = False
        Me.ConFatherNameID.Size = New System.Drawing.Size(394, 53)
        Me.ConFatherNameID.TabIndex = 4
        '
        'ConIndividualNameID
        '
        Me.ConIndividualNameID.AllowEdit = False
        Me.ConIndividualNameID.AllowReset = True
        Me.ConIndividualNameID.Checked = True
        Me.ConIndividualNameID.CheckEnabled = False
        Me.ConIndividualNameID.CustomID = False
        Me.ConIndividualNameID.Deceased = False
        Me.ConIndividualNameID.DefaultGender = ASIndividualNameID.EnumDefaultGender.NotSpecified
        Me.ConIndividualNameID.IndividualCaption = "Individual:"
        Me.ConIndividualNameID.IndividualGender = ""
        Me.ConIndividualNameID.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain1
        Me.ConIndividualNameID.Location = New System.Drawing.Point(4, 65)
        Me.ConIndividualNameID.Margin = New System.Windows.Forms.Padding(4)
        Me.ConIndividualNameID.Name = "ConIndividualNameID"
        Me.ConIndividualNameID.OriginalValue = ""
        Me.ConIndividualNameID.ReplaceEntry = False
        Me.ConIndividualNameID.Size = New System.Drawing.Size(394, 53)
        Me.ConIndividualNameID.TabIndex = 1
        '
        'TabResidence
        '
        Me.TabResidence.AutoScroll = True
        Me.TabResidence.Controls.Add(Me.conMarriageDate)
        Me.TabResidence.Controls.Add(Me.conMarriagePlace)
        Me.TabResidence.Controls.Add(Me.ConSpouseBirthPlace)
        Me.TabResidence.Controls.Add(Me.ConSpouseAgeBirthDay)
        Me.TabResidence.Controls.Add(Me.ConSpouseResidence)
        Me.TabResidence.Controls.Add(Me.ConIndividualBirthPlace)
        Me.TabResidence.Controls.Add(Me.ConMotherResidence)
        Me.TabResidence.Controls.Add(Me.ConFatherResidence)
        Me.TabResidence.Controls.Add(Me.ConIndividualResidence)
        Me.TabResidence.Controls.Add(Me.ConInformant)
        Me.TabResidence.Controls.Add(Me.ConSpouseMarriageStatus)
        Me.TabResidence.Controls.Add(Me.ConIndividualMarriageStatus)
        Me.TabResidence.Location = New System.Drawing.Point(4, 22)
        Me.TabResidence.Name = "TabResidence"
        Me.TabResidence.Padding = New System.Windows.Forms.Padding(3)
        Me.TabResidence.Size = New System.Drawing.Size(591, 162)
        Me.TabResidence.TabIndex = 1
        Me.TabResidence.Text = "Residence"
        Me.TabResidence.UseVisualStyleBackColor = True
        '
        'conMarriageDate
        '
        Me.conMarriageDate.AllowEmptyDate = True
        Me.conMarriageDate.Caption = "Marriage Date"
        Me.conMarriageDate.DateText = ""
        Me.conMarriageDate.Location = New System.Drawing.Point(322, 83)
        Me.conMarriageDate.Margin = New System.Windows.Forms.Padding(4)
        Me.conMarriageDate.Name = "conMarriageDate"
        Me.conMarriageDate.Size = New System.Drawing.Size(219, 53)
        Me.conMarriageDate.TabIndex = 17
        '
        'conMarriagePlace
        '
        Me.conMarriagePlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conMarriagePlace.Caption = "Marriage Place"
        Me.conMarriagePlace.Checked = True
        Me.conMarriagePlace.CheckEnabled = False
        Me.conMarriagePlace.Edited = False
        Me.conMarriagePlace.Location = New System.Drawing.Point(76, 83)
        Me.conMarriagePlace.Margin = New System.Windows.Forms.Padding(4)
        Me.conMarriagePlace.Name = "conMarriagePlace"
        Me.conMarriagePlace.Size = New System.Drawing.Size(406, 78)
        Me.conMarriagePlace.TabIndex = 16
        '
        'ConSpouseBirthPlace
        '
        Me.ConSpouseBirthPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ConSpouseBirthPlace.Caption = "Spouse Birthplace:"
        Me.ConSpouseBirthPlace.Checked = True
        Me.ConSpouseBirthPlace.CheckEnabled = True
        Me.ConSpouseBirthPlace.Edited = False
        Me.ConSpouseBirthPlace.Location = New System.Drawing.Point(70, 95)
        Me.ConSpouseBirthPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseBirthPlace.Name = "ConSpouseBirthPlace"
        Me.ConSpouseBirthPlace.Size = New System.Drawing.Size(406, 78)
        Me.ConSpouseBirthPlace.TabIndex = 14
        '
        'ConSpouseAgeBirthDay
        '
        Me.ConSpouseAgeBirthDay.AllowRange = False
        Me.ConSpouseAgeBirthDay.BirthDateVisible = True
        Me.ConSpouseAgeBirthDay.IndividualDescription = "Spouse"
        Me.ConSpouseAgeBirthDay.Location = New System.Drawing.Point(24566, 106)
        Me.ConSpouseAgeBirthDay.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseAgeBirthDay.Name = "ConSpouseAgeBirthDay"
        Me.ConSpouseAgeBirthDay.Size = New System.Drawing.Size(252, 53)
        Me.ConSpouseAgeBirthDay.TabIndex = 13
        '
        'ConSpouseResidence
        '
        Me.ConSpouseResidence.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ConSpouseResidence.Caption = "Spouse Residence:"
        Me.ConSpouseResidence.Checked = True
        Me.ConSpouseResidence.CheckEnabled = True
        Me.ConSpouseResidence.Edited = False
        Me.ConSpouseResidence.Location = New System.Drawing.Point(25, 83)
        Me.ConSpouseResidence.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseResidence.Name = "ConSpouseResidence"
        Me.ConSpouseResidence.Size = New System.Drawing.Size(406, 78)
        Me.ConSpouseResidence.TabIndex = 4
        '
        'ConIndividualBirthPlace
        '
        Me.ConIndividualBirthPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ConIndividualBirthPlace.BackColor = System.Drawing.Color.Gainsboro
        Me.ConIndividualBirthPlace.Caption = "Individual Birthplace:"
        Me.ConIndividualBirthPlace.Checked = True
        Me.ConIndividualBirthPlace.CheckEnabled = True
        Me.ConIndividualBirthPlace.Edited = False
        Me.ConIndividualBirthPlace.Location = New System.Drawing.Point(332, 2)
        Me.ConIndividualBirthPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.ConIndividualBirthPlace.Name = "ConIndividualBirthPlace"
        Me.ConIndividualBirthPlace.Size = New System.Drawing.Size(326, 78)
        Me.ConIndividualBirthPlace.TabIndex = 3
        '
        'ConMotherResidence
        '
        Me.ConMotherResidence.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ConMotherResidence.BackColor = System.Drawing.Color.Gainsboro
        Me.ConMotherResidence.Caption = "Mother's Residence:"
        Me.ConMotherResidence.Checked = True
        Me.ConMotherResidence.CheckEnabled = True
        Me.ConMotherResidence.Edited = False
        Me.ConMotherResidence.Location = New System.Drawing.Point(4, 165)
        Me.ConMotherResidence.Margin = New System.Windows.Forms.Padding(4)
        Me.ConMotherResidence.Name = "ConMotherResidence"
        Me.ConMotherResidence.Size = New System.Drawing.Size(404, 78)
        Me.ConMotherResidence.TabIndex = 2
        '
        'ConFatherResidence
        '
        Me.ConFatherResidence.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ConFatherResidence.BackColor = System.Drawing.Color.Gainsboro
        Me.ConFatherResidence.Caption = "Father's Residence:"
        Me.ConFatherResidence.Checked = True
        Me.ConFatherResidence.CheckEnabled = True
        Me.ConFatherResidence.Edited = False
        Me.ConFatherResidence.Location = New System.Drawing.Point(4, 83)
        Me.ConFatherResidence.Margin = New System.Windows.Forms.Padding(4)
        Me.ConFatherResidence.Name = "ConFatherResidence"
        Me.ConFatherResidence.Size = New System.Drawing.Size(404, 78)
        Me.ConFatherResidence.TabIndex = 1
        '
        'ConIndividualResidence
        '
        Me.ConIndividualResidence.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ConIndividualResidence.BackColor = System.Drawing.Color.Gainsboro
        Me.ConIndividualResidence.Caption = "Individual Residence:"
        Me.ConIndividualResidence.Checked = True
        Me.ConIndividualResidence.CheckEnabled = True
        Me.ConIndividualResidence.Edited = False
        Me.ConIndividualResidence.Location = New System.Drawing.Point(4, 2)
        Me.ConIndividualResidence.Margin = New System.Windows.Forms.Padding(4)
        Me.ConIndividualResidence.Name = "ConIndividualResidence"
        Me.ConIndividualResidence.Size = New System.Drawing.Size(325, 78)
        Me.ConIndividualResidence.TabIndex = 0
        '
        'ConInformant
        '
        Me.ConInformant.AutoSize = True
        Me.ConInformant.InformantInFile = True
        Me.ConInformant.Location = New System.Drawing.Point(322, -62)
        Me.ConInformant.Margin = New System.Windows.Forms.Padding(4)
        Me.ConInformant.Name = "ConInformant"
        Me.ConInformant.Size = New System.Drawing.Size(2272, 196)
        Me.ConInformant.TabIndex = 15
        '
        'ConSpouseMarriageStatus
        '
        Me.ConSpouseMarriageStatus.IndividualID = CType(-1, Long)
        Me.ConSpouseMarriageStatus.Location = New System.Drawing.Point(404, 198)
        Me.ConSpouseMarriageStatus.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseMarriageStatus.MarriageStatusCaption = "Spouse Marriage Status:"
        Me.ConSpouseMarriageStatus.Name = "ConSpouseMarriageStatus"
        Me.ConSpouseMarriageStatus.ReligionCaption = "Spouse Religion:"
        Me.ConSpouseMarriageStatus.Size = New System.Drawing.Size(251, 53)
        Me.ConSpouseMarriageStatus.TabIndex = 8
        '
        'ConIndividualMarriageStatus
        '
        Me.ConIndividualMarriageStatus.IndividualID = CType(-1, Long)
        Me.ConIndividualMarriageStatus.Location = New System.Drawing.Point(169, 207)
        Me.ConIndividualMarriageStatus.Margin = New System.Windows.Forms.Padding(4)
        Me.ConIndividualMarriageStatus.MarriageStatusCaption = "Individual Marriage Status:"
        Me.ConIndividualMarriageStatus.Name = "ConIndividualMarriageStatus"
        Me.ConIndividualMarriageStatus.ReligionCaption = "Individual Religion:"
        Me.ConIndividualMarriageStatus.Size = New System.Drawing.Size(251, 53)
        Me.ConIndividualMarriageStatus.TabIndex = 7
        '
        'TabParents
        '
        Me.TabParents.AutoScroll = True
        Me.TabParents.Controls.Add(Me.conBirthRegistrationPerson)
        Me.TabParents.Controls.Add(Me.ConSpouseMotherAgeBirthDay)
        Me.TabParents.Controls.Add(Me.ConSpouseFatherAgeBirthDay)
        Me.TabParents.Controls.Add(Me.ConMotherAgeBirthDay)
        Me.TabParents.Controls.Add(Me.conFatherAgeBirthDay)
        Me.TabParents.Controls.Add(Me.conSpouseMotherBirthPlace)
        Me.TabParents.Controls.Add(Me.conSpouseFatherBirthPlace)
        Me.TabParents.Controls.Add(Me.ConMotherBirthPlace)
        Me.TabParents.Controls.Add(Me.conFatherBirthPlace)
        Me.TabParents.Controls.Add(Me.ConSpouseMotherOccupation)
        Me.TabParents.Controls.Add(Me.ConSpouseFatherOccupation)
        Me.TabParents.Controls.Add(Me.ConSpouseMotherNameID)
        Me.TabParents.Controls.Add(Me.ConSpouseFatherNameID)
        Me.TabParents.Location = New System.Drawing.Point(4, 22)
        Me.TabParents.Name = "TabParents"
        Me.TabParents.Padding = New System.Windows.Forms.Padding(3)
        Me.TabParents.Size = New System.Drawing.Size(591, 162)
        Me.TabParents.TabIndex = 4
        Me.TabParents.Text = "Parents"
        Me.TabParents.UseVisualStyleBackColor = True
        '
        'conBirthRegistrationPerson
        '
        Me.conBirthRegistrationPerson.Location = New System.Drawing.Point(308, 8)
        Me.conBirthRegistrationPerson.Margin = New System.Windows.Forms.Padding(4)
        Me.conBirthRegistrationPerson.Name = "conBirthRegistrationPerson"
        Me.conBirthRegistrationPerson.Size = New System.Drawing.Size(209, 98)
        Me.conBirthRegistrationPerson.TabIndex = 23
        Me.conBirthRegistrationPerson.Value = AncestralSources.ASBirthRegistrationPerson.RegistrationPersonEnum.None
        '
        'ConSpouseMotherAgeBirthDay
        '
        Me.ConSpouseMotherAgeBirthDay.AllowRange = False
        Me.ConSpouseMotherAgeBirthDay.BirthDateVisible = True
        Me.ConSpouseMotherAgeBirthDay.IndividualDescription = "Spouse Mother"
        Me.ConSpouseMotherAgeBirthDay.Location = New System.Drawing.Point(195, 151)
        Me.ConSpouseMotherAgeBirthDay.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseMotherAgeBirthDay.Name = "ConSpouseMotherAgeBirthDay"
        Me.ConSpouseMotherAgeBirthDay.Size = New System.Drawing.Size(251, 53)
        Me.ConSpouseMotherAgeBirthDay.TabIndex = 22
        '
        'ConSpouseFatherAgeBirthDay
        '
        Me.ConSpouseFatherAgeBirthDay.AllowRange = False
        Me.ConSpouseFatherAgeBirthDay.BirthDateVisible = True
        Me.ConSpouseFatherAgeBirthDay.IndividualDescription = "Spouse Father"
        Me.ConSpouseFatherAgeBirthDay.Location = New System.Drawing.Point(187, 143)
        Me.ConSpouseFatherAgeBirthDay.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseFatherAgeBirthDay.Name = "ConSpouseFatherAgeBirthDay"
        Me.ConSpouseFatherAgeBirthDay.Size = New System.Drawing.Size(251, 53)
        Me.ConSpouseFatherAgeBirthDay.TabIndex = 21
        '
        'ConMotherAgeBirthDay
        '
        Me.ConMotherAgeBirthDay.AllowRange = False
        Me.ConMotherAgeBirthDay.BirthDateVisible = True
        Me.ConMotherAgeBirthDay.IndividualDescription = "Mother"
        Me.ConMotherAgeBirthDay.Location = New System.Drawing.Point(179, 135)
        Me.ConMotherAgeBirthDay.Margin = New System.Windows.Forms.Padding(4)
        Me.ConMotherAgeBirthDay.Name = "ConMotherAgeBirthDay"
        Me.ConMotherAgeBirthDay.Size = New System.Drawing.Size(251, 53)
        Me.ConMotherAgeBirthDay.TabIndex = 20
        '
        'conFatherAgeBirthDay
        '
        Me.conFatherAgeBirthDay.AllowRange = False
        Me.conFatherAgeBirthDay.BirthDateVisible = True
        Me.conFatherAgeBirthDay.IndividualDescription = "Father"
        Me.conFatherAgeBirthDay.Location = New System.Drawing.Point(343, 89)
        Me.conFatherAgeBirthDay.Margin = New System.Windows.Forms.Padding(4)
        Me.conFatherAgeBirthDay.Name = "conFatherAgeBirthDay"
        Me.conFatherAgeBirthDay.Size = New System.Drawing.Size(251, 53)
        Me.conFatherAgeBirthDay.TabIndex = 19
        '
        'conSpouseMotherBirthPlace
        '
        Me.conSpouseMotherBirthPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conSpouseMotherBirthPlace.Caption = "Spouse Mother's Birthplace"
        Me.conSpouseMotherBirthPlace.Checked = False
        Me.conSpouseMotherBirthPlace.CheckEnabled = True
        Me.conSpouseMotherBirthPlace.Edited = False
        Me.conSpouseMotherBirthPlace.Location = New System.Drawing.Point(127, 89)
        Me.conSpouseMotherBirthPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.conSpouseMotherBirthPlace.Name = "conSpouseMotherBirthPlace"
        Me.conSpouseMotherBirthPlace.Size = New System.Drawing.Size(406, 78)
        Me.conSpouseMotherBirthPlace.TabIndex = 18
        Me.conSpouseMotherBirthPlace.Visible = False
        '
        'conSpouseFatherBirthPlace
        '
        Me.conSpouseFatherBirthPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conSpouseFatherBirthPlace.Caption = "Spouse Father's Birthplace"
        Me.conSpouseFatherBirthPlace.Checked = False
        Me.conSpouseFatherBirthPlace.CheckEnabled = True
        Me.conSpouseFatherBirthPlace.Edited = False
        Me.conSpouseFatherBirthPlace.Location = New System.Drawing.Point(76, 41)
        Me.conSpouseFatherBirthPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.conSpouseFatherBirthPlace.Name = "conSpouseFatherBirthPlace"
        Me.conSpouseFatherBirthPlace.Size = New System.Drawing.Size(406, 78)
        Me.conSpouseFatherBirthPlace.TabIndex = 17
        Me.conSpouseFatherBirthPlace.Visible = False
        '
        'ConMotherBirthPlace
        '
        Me.ConMotherBirthPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ConMotherBirthPlace.Caption = "Individual Mother's Birthplace"
        Me.ConMotherBirthPlace.Checked = False
        Me.ConMotherBirthPlace.CheckEnabled = True
        Me.ConMotherBirthPlace.Edited = False
        Me.ConMotherBirthPlace.Location = New System.Drawing.Point(205, 176)
        Me.ConMotherBirthPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.ConMotherBirthPlace.Name = "ConMotherBirthPlace"
        Me.ConMotherBirthPlace.Size = New System.Drawing.Size(406, 78)
        Me.ConMotherBirthPlace.TabIndex = 16
        Me.ConMotherBirthPlace.Visible = False
        '
        'conFatherBirthPlace
        '
        Me.conFatherBirthPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conFatherBirthPlace.Caption = "Individual Father's Birthplace"
        Me.conFatherBirthPlace.Checked = False
        Me.conFatherBirthPlace.CheckEnabled = True
        Me.conFatherBirthPlace.Edited = False
        Me.conFatherBirthPlace.Location = New System.Drawing.Point(3, 181)
        Me.conFatherBirthPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.conFatherBirthPlace.Name = "conFatherBirthPlace"
        Me.conFatherBirthPlace.Size = New System.Drawing.Size(406, 78)
        Me.conFatherBirthPlace.TabIndex = 15
        Me.conFatherBirthPlace.Visible = False
        '
        'ConSpouseMotherOccupation
        '
        Me.ConSpouseMotherOccupation.IndividualID = CType(-1, Long)
        Me.ConSpouseMotherOccupation.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain2Mother
        Me.ConSpouseMotherOccupation.Location = New System.Drawing.Point(1264, 125)
        Me.ConSpouseMotherOccupation.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseMotherOccupation.Name = "ConSpouseMotherOccupation"
        Me.ConSpouseMotherOccupation.OccupationCaption = "Spouse's Mother's Occupation:"
        Me.ConSpouseMotherOccupation.Size = New System.Drawing.Size(252, 53)
        Me.ConSpouseMotherOccupation.TabIndex = 14
        '
        'ConSpouseFatherOccupation
        '
        Me.ConSpouseFatherOccupation.IndividualID = CType(-1, Long)
        Me.ConSpouseFatherOccupation.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain2Father
        Me.ConSpouseFatherOccupation.Location = New System.Drawing.Point(1264, 66)
        Me.ConSpouseFatherOccupation.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseFatherOccupation.Name = "ConSpouseFatherOccupation"
        Me.ConSpouseFatherOccupation.OccupationCaption = "Spouse's Father's Occupation:"
        Me.ConSpouseFatherOccupation.Size = New System.Drawing.Size(252, 53)
        Me.ConSpouseFatherOccupation.TabIndex = 13
        '
        'ConSpouseMotherNameID
        '
        Me.ConSpouseMotherNameID.AllowEdit = False
        Me.ConSpouseMotherNameID.AllowReset = True
        Me.ConSpouseMotherNameID.Checked = False
        Me.ConSpouseMotherNameID.CheckEnabled = True
        Me.ConSpouseMotherNameID.CustomID = False
        Me.ConSpouseMotherNameID.Deceased = False
        Me.ConSpouseMotherNameID.DefaultGender = ASIndividualNameID.EnumDefaultGender.Female
        Me.ConSpouseMotherNameID.IndividualCaption = "Sp. Mother:"
        Me.ConSpouseMotherNameID.IndividualGender = "F"
        Me.ConSpouseMotherNameID.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain2Mother
        Me.ConSpouseMotherNameID.Location = New System.Drawing.Point(4, 125)
        Me.ConSpouseMotherNameID.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseMotherNameID.Name = "ConSpouseMotherNameID"
        Me.ConSpouseMotherNameID.OriginalValue = ""
        Me.ConSpouseMotherNameID.ReplaceEntry = False
        Me.ConSpouseMotherNameID.Size = New System.Drawing.Size(394, 53)
        Me.ConSpouseMotherNameID.TabIndex = 11
        '
        'ConSpouseFatherNameID
        '
        Me.ConSpouseFatherNameID.AllowEdit = False
        Me.ConSpouseFatherNameID.AllowReset = True
        Me.ConSpouseFatherNameID.Checked = False
        Me.ConSpouseFatherNameID.CheckEnabled = True
        Me.ConSpouseFatherNameID.CustomID = False
        Me.ConSpouseFatherNameID.Deceased = False
        Me.ConSpouseFatherNameID.DefaultGender = ASIndividualNameID.EnumDefaultGender.Male
        Me.ConSpouseFatherNameID.IndividualCaption = "Sp. Father:"
        Me.ConSpouseFatherNameID.IndividualGender = "M"
        Me.ConSpouseFatherNameID.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndMain2Father
        Me.ConSpouseFatherNameID.Location = New System.Drawing.Point(4, 66)
        Me.ConSpouseFatherNameID.Margin = New System.Windows.Forms.Padding(4)
        Me.ConSpouseFatherNameID.Name = "ConSpouseFatherNameID"
        Me.ConSpouseFatherNameID.OriginalValue = ""
        Me.ConSpouseFatherNameID.ReplaceEntry = False
        Me.ConSpouseFatherNameID.Size = New System.Drawing.Size(394, 53)
        Me.ConSpouseFatherNameID.TabIndex = 10
        '
        'TabReference
        '
        Me.TabReference.Controls.Add(Me.ConLinkedIndividuals)
        Me.TabReference.Controls.Add(Me.ConMinister)
        Me.TabReference.Location = New System.Drawing.Point(4, 22)
        Me.TabReference.Name = "TabReference"
        Me.TabReference.Size = New System.Drawing.Size(591, 162)
        Me.TabReference.TabIndex = 3
        Me.TabReference.Text = "Further Info"
        Me.TabReference.UseVisualStyleBackColor = True
        '
        'ConLinkedIndividuals
        '
        Me.ConLinkedIndividuals.Location = New System.Drawing.Point(4, 60)
        Me.ConLinkedIndividuals.Margin = New System.Windows.Forms.Padding(4)
        Me.ConLinkedIndividuals.Name = "ConLinkedIndividuals"
        Me.ConLinkedIndividuals.Size = New System.Drawing.Size(654, 190)
        Me.ConLinkedIndividuals.TabIndex = 1
        '
        'ConMinister
        '
        Me.ConMinister.LabelText = "Minister:"
        Me.ConMinister.Location = New System.Drawing.Point(-24364, 4)
        Me.ConMinister.Margin = New System.Windows.Forms.Padding(4)
        Me.ConMinister.Name = "ConMinister"
        Me.ConMinister.Size = New System.Drawing.Size(252, 53)
        Me.ConMinister.TabIndex = 0
        '
        'PanCensusMain
        '
        Me.PanCensusMain.Controls.Add(Me.PanSource)
        Me.PanCensusMain.Controls.Add(Me.ConRefIDOther)
        Me.PanCensusMain.Controls.Add(Me.ConPlaceAddress)
        Me.PanCensusMain.Controls.Add(Me.GrdCensus)
        Me.PanCensusMain.Controls.Add(Me.PanImages)
        Me.PanCensusMain.Controls.Add(Me.PanCensusDate)
        Me.PanCensusMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanCensusMain.Location = New System.Drawing.Point(0, 0)
        Me.PanCensusMain.Name = "PanCensusMain"
        Me.PanCensusMain.Size = New System.Drawing.Size(598, 312)
        Me.PanCensusMain.TabIndex = 13
        Me.PanCensusMain.Visible = False
        '
        'PanSource
        '
        Me.PanSource.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(174, Byte), Integer))
        Me.PanSource.Controls.Add(Me.lnkSourceTemplate2)
        Me.PanSource.Controls.Add(Me.lnkSourceTemplate)
        Me.PanSource.Controls.Add(Me.lnkTitleLabel)
        Me.PanSource.Controls.Add(Me.LabRepositoryLabel)
        Me.PanSource.Controls.Add(Me.LabSourceID)
        Me.PanSource.Controls.Add(Me.DDLSources)
        Me.PanSource.Controls.Add(Me.TxtTitle)
        Me.PanSource.Controls.Add(Me.LabSourceLabel)
        Me.PanSource.Controls.Add(Me.LabTitleLabel)
        Me.PanSource.Controls.Add(Me.LabSourceIDLabel)
        Me.PanSource.Controls.Add(Me.lnkRepository)
        Me.PanSource.Controls.Add(Me.LabRepository)
        Me.PanSource.Location = New System.Drawing.Point(4, 3)
        Me.PanSource.Name = "PanSource"
        Me.PanSource.Size = New System.Drawing.Size(377, 80)
        Me.PanSource.TabIndex = 0
        '
        'lnkSourceTemplate2
        '
        Me.lnkSourceTemplate2.AutoSize = True
        Me.lnkSourceTemplate2.Location = New System.Drawing.Point(277, 30)
        Me.lnkSourceTemplate2.Name = "lnkSourceTemplate2"
        Me.lnkSourceTemplate2.Size = New System.Drawing.Size(97, 13)
        Me.lnkSourceTemplate2.TabIndex = 13
        Me.lnkSourceTemplate2.TabStop = True
        Me.lnkSourceTemplate2.Text = "Template Source..."
        '
        'lnkSourceTemplate
        '
        Me.lnkSourceTemplate.AutoSize = True
        Me.lnkSourceTemplate.Location = New System.Drawing.Point(73, 6)
        Me.lnkSourceTemplate.Name = "lnkSourceTemplate"
        Me.lnkSourceTemplate.Size = New System.Drawing.Size(124, 13)
        Me.lnkSourceTemplate.TabIndex = 12
        Me.lnkSourceTemplate.TabStop = True
        Me.lnkSourceTemplate.Text = "Edit Templated Source..."
        Me.lnkSourceTemplate.Visible = False
        '
        'lnkTitleLabel
        '
        Me.lnkTitleLabel.AutoSize = True
        Me.lnkTitleLabel.Location = New System.Drawing.Point(4, 53)
        Me.lnkTitleLabel.Name = "lnkTitleLabel"
        Me.lnkTitleLabel.Size = New System.Drawing.Size(57, 13)
        Me.lnkTitleLabel.TabIndex = 10
        Me.lnkTitleLabel.TabStop = True
        Me.lnkTitleLabel.Text = "Long Title:"
        Me.aToolTip.SetToolTip(Me.lnkTitleLabel, "Click to view or edit the Short Title")
        Me.lnkTitleLabel.Visible = False
        '
        'LabRepositoryLabel
        '
        Me.LabRepositoryLabel.AutoSize = True
        Me.LabRepositoryLabel.Location = New System.Drawing.Point(101, 30)
        Me.LabRepositoryLabel.Name = "LabRepositoryLabel"
        Me.LabRepositoryLabel.Size = New System.Drawing.Size(60, 13)
        Me.LabRepositoryLabel.TabIndex = 7
        Me.LabRepositoryLabel.Text = "Repository:"
        '
        'LabSourceID
        '
        Me.LabSourceID.Location = New System.Drawing.Point(27, 30)
        Me.LabSourceID.Name = "LabSourceID"
        Me.LabSourceID.Size = New System.Drawing.Size(68, 13)
        Me.LabSourceID.TabIndex = 6
        '
        'DDLSources
        '
        Me.DDLSources.AutoComplete = False
        Me.DDLSources.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DDLSources.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.DDLSources.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DDLSources.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DDLSources.FormattingEnabled = True
        Me.DDLSources.Location = New System.Drawing.Point(73, 4)
        Me.DDLSources.MaxDropDownItems = 14
        Me.DDLSources.Name = "DDLSources"
        Me.DDLSources.Size = New System.Drawing.Size(291, 21)
        Me.DDLSources.Sorted = True
        Me.DDLSources.TabIndex = 0
        Me.aToolTip.SetToolTip(Me.DDLSources, "Select the source for this entry")
        '
        'TxtTitle
        '
        Me.TxtTitle.AllowAccents = True
        Me.TxtTitle.Location = New System.Drawing.Point(73, 50)
        Me.TxtTitle.Name = "TxtTitle"
        Me.TxtTitle.Size = New System.Drawing.Size(299, 20)
        Me.TxtTitle.TabIndex = 2
        Me.aToolTip.SetToolTip(Me.TxtTitle, "The title of the source")
        '
        'LabSourceLabel
        '
        Me.LabSourceLabel.AutoSize = True
        Me.LabSourceLabel.Location = New System.Drawing.Point(4, 7)
        Me.LabSourceLabel.Name = "LabSourceLabel"
        Me.LabSourceLabel.Size = New System.Drawing.Size(44, 13)
        Me.LabSourceLabel.TabIndex = 2
        Me.LabSourceLabel.Text = "Source:"
        '
        'LabTitleLabel
        '
        Me.LabTitleLabel.AutoSize = True
        Me.LabTitleLabel.Location = New System.Drawing.Point(4, 53)
        Me.LabTitleLabel.Name = "LabTitleLabel"
        Me.LabTitleLabel.Size = New System.Drawing.Size(30, 13)
        Me.LabTitleLabel.TabIndex = 1
        Me.LabTitleLabel.Text = "Title:"
        '
        'LabSourceIDLabel
        '
        Me.LabSourceIDLabel.AutoSize = True
        Me.LabSourceIDLabel.Location = New System.Drawing.Point(4, 30)
        Me.LabSourceIDLabel.Name = "LabSourceIDLabel"
        Me.LabSourceIDLabel.Size = New System.Drawing.Size(21, 13)
        Me.LabSourceIDLabel.TabIndex = 0
        Me.LabSourceIDLabel.Text = "ID:"
        '
        'lnkRepository
        '
        Me.lnkRepository.Location = New System.Drawing.Point(166, 30)
        Me.lnkRepository.Name = "lnkRepository"
        Me.lnkRepository.Size = New System.Drawing.Size(190, 15)
        Me.lnkRepository.TabIndex = 9
        '
        'LabRepository
        '
        Me.LabRepository.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(174, Byte), Integer))
        Me.LabRepository.Location = New System.Drawing.Point(164, 30)
        Me.LabRepository.Name = "LabRepository"
        Me.LabRepository.Size = New System.Drawing.Size(127, 15)
        Me.LabRepository.TabIndex = 8
        '
        'ConRefIDOther
        '
        Me.ConRefIDOther.Index = ""
        Me.ConRefIDOther.IndexVisible = True
        Me.ConRefIDOther.Location = New System.Drawing.Point(4, 146)
        Me.ConRefIDOther.Margin = New System.Windows.Forms.Padding(2)
        Me.ConRefIDOther.Name = "ConRefIDOther"
        Me.ConRefIDOther.Other = ""
        Me.ConRefIDOther.Reference = ""
        Me.ConRefIDOther.Size = New System.Drawing.Size(381, 56)
        Me.ConRefIDOther.TabIndex = 13
        Me.ConRefIDOther.Type = ""
        Me.ConRefIDOther.TypeReadOnly = False
        Me.ConRefIDOther.TypeVisible = False
        '
        'ConPlaceAddress
        '
        Me.ConPlaceAddress.ChurchChecked = False
        Me.ConPlaceAddress.ChurchOnlyButton = False
        Me.ConPlaceAddress.IndentedFields = True
        Me.ConPlaceAddress.Location = New System.Drawing.Point(5, 85)
        Me.ConPlaceAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.ConPlaceAddress.Name = "ConPlaceAddress"
        Me.ConPlaceAddress.Size = New System.Drawing.Size(390, 53)
        Me.ConPlaceAddress.TabIndex = 8
        Me.aToolTip.SetToolTip(Me.ConPlaceAddress, "The place and address where this event occurred")
        '
        'GrdCensus
        '
        Me.GrdCensus.AllowUserToAddRows = False
        Me.GrdCensus.AllowUserToDeleteRows = False
        Me.GrdCensus.AllowUserToResizeRows = False
        Me.GrdCensus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrdCensus.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.GrdCensus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GrdCensus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrdCensus.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.GrdCensus.Enabled = False
        Me.GrdCensus.Location = New System.Drawing.Point(4, 200)
        Me.GrdCensus.Name = "GrdCensus"
        Me.GrdCensus.RowHeadersVisible = False
        Me.GrdCensus.RowHeadersWidth = 51
        Me.GrdCensus.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.GrdCensus.Size = New System.Drawing.Size(590, 106)
        Me.GrdCensus.TabIndex = 12
        '
        'PanImages
        '
        Me.PanImages.Controls.Add(Me.LnkImages)
        Me.PanImages.Controls.Add(Me.Label17)
        Me.PanImages.Controls.Add(Me.LabImageCount)
        Me.PanImages.Controls.Add(Me.PicImage2)
        Me.PanImages.Controls.Add(Me.PicImage1)
        Me.PanImages.Location = New System.Drawing.Point(389, 112)
        Me.PanImages.Name = "PanImages"
        Me.PanImages.Size = New System.Drawing.Size(204, 90)
        Me.PanImages.TabIndex = 10
        '
        'LnkImages
        '
        Me.LnkImages.AutoSize = True
        Me.LnkImages.Location = New System.Drawing.Point(98, 6)
        Me.LnkImages.Name = "LnkImages"
        Me.LnkImages.Size = New System.Drawing.Size(100, 13)
        Me.LnkImages.TabIndex = 11
        Me.LnkImages.TabStop = True
        Me.LnkImages.Text = "Add/View Images..."
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(3, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(76, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Linked Images"
        '
        'LabImageCount
        '
        Me.LabImageCount.AutoSize = True
        Me.LabImageCount.Location = New System.Drawing.Point(3, 91)
        Me.LabImageCount.Name = "LabImageCount"
        Me.LabImageCount.Size = New System.Drawing.Size(0, 13)
        Me.LabImageCount.TabIndex = 6
        '
        'PicImage2
        '
        Me.PicImage2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicImage2.Location = New System.Drawing.Point(105, 26)
        Me.PicImage2.Name = "PicImage2"
        Me.PicImage2.Size = New System.Drawing.Size(93, 58)
        Me.PicImage2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicImage2.TabIndex = 5
        Me.PicImage2.TabStop = False
        Me.aToolTip.SetToolTip(Me.PicImage2, "Images that will be linked to this entry.")
        '
        'PicImage1
        '
        Me.PicImage1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicImage1.Location = New System.Drawing.Point(6, 26)
        Me.PicImage1.Name = "PicImage1"
        Me.PicImage1.Size = New System.Drawing.Size(93, 58)
        Me.PicImage1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicImage1.TabIndex = 4
        Me.PicImage1.TabStop = False
        Me.aToolTip.SetToolTip(Me.PicImage1, "Images that will be linked to this entry.")
        '
        'PanCensusDate
        '
        Me.PanCensusDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(174, Byte), Integer))
        Me.PanCensusDate.Controls.Add(Me.Label9)
        Me.PanCensusDate.Controls.Add(Me.ddlRecordType)
        Me.PanCensusDate.Controls.Add(Me.Label12)
        Me.PanCensusDate.Controls.Add(Me.Label11)
        Me.PanCensusDate.Controls.Add(Me.Label10)
        Me.PanCensusDate.Controls.Add(Me.txtcensusdate)
        Me.PanCensusDate.Controls.Add(Me.DDLCensusYear)
        Me.PanCensusDate.Controls.Add(Me.DDLCensusCountries)
        Me.PanCensusDate.Location = New System.Drawing.Point(389, 3)
        Me.PanCensusDate.Name = "PanCensusDate"
        Me.PanCensusDate.Size = New System.Drawing.Size(204, 103)
        Me.PanCensusDate.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Type:"
        '
        'ddlRecordType
        '
        Me.ddlRecordType.AutoComplete = False
        Me.ddlRecordType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlRecordType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlRecordType.FormattingEnabled = True
        Me.ddlRecordType.Location = New System.Drawing.Point(55, 4)
        Me.ddlRecordType.Name = "ddlRecordType"
        Me.ddlRecordType.Size = New System.Drawing.Size(143, 21)
        Me.ddlRecordType.Sorted = True
        Me.ddlRecordType.TabIndex = 0
        Me.aToolTip.SetToolTip(Me.ddlRecordType, "County or region where this census was taken")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 81)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Date:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Year:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Region:"
        '
        'txtcensusdate
        '
        Me.txtcensusdate.AllowAccents = False
        Me.txtcensusdate.Location = New System.Drawing.Point(55, 78)
        Me.txtcensusdate.Name = "txtcensusdate"
        Me.txtcensusdate.Size = New System.Drawing.Size(85, 20)
        Me.txtcensusdate.TabIndex = 3
        Me.aToolTip.SetToolTip(Me.txtcensusdate, "The date on which this census entry was taken")
        '
        'DDLCensusYear
        '
        Me.DDLCensusYear.AutoComplete = False
        Me.DDLCensusYear.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DDLCensusYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DDLCensusYear.FormattingEnabled = True
        Me.DDLCensusYear.Location = New System.Drawing.Point(55, 50)
        Me.DDLCensusYear.Name = "DDLCensusYear"
        Me.DDLCensusYear.Size = New System.Drawing.Size(107, 21)
        Me.DDLCensusYear.Sorted = True
        Me.DDLCensusYear.TabIndex = 2
        Me.aToolTip.SetToolTip(Me.DDLCensusYear, "The year that this census entry was taken")
        '
        'DDLCensusCountries
        '
        Me.DDLCensusCountries.AutoComplete = False
        Me.DDLCensusCountries.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DDLCensusCountries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DDLCensusCountries.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DDLCensusCountries.FormattingEnabled = True
        Me.DDLCensusCountries.Location = New System.Drawing.Point(55, 27)
        Me.DDLCensusCountries.Name = "DDLCensusCountries"
        Me.DDLCensusCountries.Size = New System.Drawing.Size(143, 21)
        Me.DDLCensusCountries.Sorted = True
        Me.DDLCensusCountries.TabIndex = 1
        Me.aToolTip.SetToolTip(Me.DDLCensusCountries, "Country or region where this census was taken")
        '
        'PanEditMain
        '
        Me.PanEditMain.Controls.Add(Me.PanEditSource)
        Me.PanEditMain.Controls.Add(Me.PanEditFilter)
        Me.PanEditMain.Controls.Add(Me.PanEditFactsList)
        Me.PanEditMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanEditMain.Location = New System.Drawing.Point(0, 0)
        Me.PanEditMain.Name = "PanEditMain"
        Me.PanEditMain.Size = New System.Drawing.Size(598, 312)
        Me.PanEditMain.TabIndex = 14
        Me.PanEditMain.Visible = False
        '
        'PanEditSource
        '
        Me.PanEditSource.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(174, Byte), Integer))
        Me.PanEditSource.Controls.Add(Me.cmdFilter)
        Me.PanEditSource.Controls.Add(Me.txtEditFilter)
        Me.PanEditSource.Controls.Add(Me.LabEditFilterCaption)
        Me.PanEditSource.Controls.Add(Me.LabEditFilter)
        Me.PanEditSource.Controls.Add(Me.chkEditSourceNoImages)
        Me.PanEditSource.Controls.Add(Me.ddlEditSourceType)
        Me.PanEditSource.Controls.Add(Me.Label1)
        Me.PanEditSource.Controls.Add(Me.ddlEditSourceList)
        Me.PanEditSource.Controls.Add(Me.Label4)
        Me.PanEditSource.Location = New System.Drawing.Point(4, 3)
        Me.PanEditSource.Name = "PanEditSource"
        Me.PanEditSource.Size = New System.Drawing.Size(583, 95)
        Me.PanEditSource.TabIndex = 1
        '
        'cmdFilter
        '
        Me.cmdFilter.Location = New System.Drawing.Point(398, 5)
        Me.cmdFilter.Name = "cmdFilter"
        Me.cmdFilter.Size = New System.Drawing.Size(69, 23)
        Me.cmdFilter.TabIndex = 7
        Me.cmdFilter.Text = "Apply Filter"
        Me.aToolTip.SetToolTip(Me.cmdFilter, "Filter the sources based on the text entered. If a number is entered then it wil" &
        "l filter on Source ID")
        Me.cmdFilter.UseVisualStyleBackColor = True
        '
        'txtEditFilter
        '
        Me.txtEditFilter.AllowAccents = True
        Me.txtEditFilter.Location = New System.Drawing.Point(385, 6)
        Me.txtEditFilter.Name = "txtEditFilter"
        Me.txtEditFilter.Size = New System.Drawing.Size(180, 20)
        Me.txtEditFilter.TabIndex = 6
        '
        'LabEditFilterCaption
        '
        Me.LabEditFilterCaption.AutoSize = True
        Me.LabEditFilterCaption.Location = New System.Drawing.Point(344, 8)
        Me.LabEditFilterCaption.Name = "LabEditFilterCaption"
        Me.LabEditFilterCaption.Size = New System.Drawing.Size(32, 13)
        Me.LabEditFilterCaption.TabIndex = 7
        Me.LabEditFilterCaption.Text = "Filter:"
        '
        'LabEditFilter
        '
        Me.LabEditFilter.Location = New System.Drawing.Point(10, 58)
        Me.LabEditFilter.Name = "LabEditFilter"
        Me.LabEditFilter.Size = New System.Drawing.Size(353, 31)
        Me.LabEditFilter.TabIndex = 6
        '
        'chkEditSourceNoImages
        '
        Me.chkEditSourceNoImages.AutoSize = True
        Me.chkEditSourceNoImages.Location = New System.Drawing.Point(194, 8)
        Me.chkEditSourceNoImages.Name = "chkEditSourceNoImages"
        Me.chkEditSourceNoImages.Size = New System.Drawing.Size(138, 17)
        Me.chkEditSourceNoImages.TabIndex = 5
        Me.chkEditSourceNoImages.Text = "Sources without images"
        Me.aToolTip.SetToolTip(Me.chkEditSourceNoImages, "Tick to only display sources which do not have images attached")
        Me.chkEditSourceNoImages.UseVisualStyleBackColor = True
        Me.chkEditSourceNoImages.Visible = False
        '
        'ddlEditSourceType
        '
        Me.ddlEditSourceType.AutoComplete = False
        Me.ddlEditSourceType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlEditSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlEditSourceType.FormattingEnabled = True
        Me.ddlEditSourceType.Location = New System.Drawing.Point(40, 5)
        Me.ddlEditSourceType.Name = "ddlEditSourceType"
        Me.ddlEditSourceType.Size = New System.Drawing.Size(144, 21)
        Me.ddlEditSourceType.Sorted = True
        Me.ddlEditSourceType.TabIndex = 4
        Me.aToolTip.SetToolTip(Me.ddlEditSourceType, "Select the source document type to add images to")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Type:"
        '
        'ddlEditSourceList
        '
        Me.ddlEditSourceList.AutoComplete = False
        Me.ddlEditSourceList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlEditSourceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlEditSourceList.FormattingEnabled = True
        Me.ddlEditSourceList.Location = New System.Drawing.Point(56, 30)
        Me.ddlEditSourceList.MaxDropDownItems = 14
        Me.ddlEditSourceList.Name = "ddlEditSourceList"
        Me.ddlEditSourceList.Size = New System.Drawing.Size(305, 21)
        Me.ddlEditSourceList.Sorted = True
        Me.ddlEditSourceList.TabIndex = 8
        Me.aToolTip.SetToolTip(Me.ddlEditSourceList, "Shows all sources of the selected document type")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Source:"
        '
        'PanEditFilter
        '
        Me.PanEditFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(174, Byte), Integer))
        Me.PanEditFilter.Controls.Add(Me.ddlEditFilterDate)
        Me.PanEditFilter.Controls.Add(Me.Label19)
        Me.PanEditFilter.Controls.Add(Me.Label18)
        Me.PanEditFilter.Controls.Add(Me.ddlEditFilterWhereInSource)
        Me.PanEditFilter.Controls.Add(Me.Label13)
        Me.PanEditFilter.Controls.Add(Me.ddlEditFilterPlace)
        Me.PanEditFilter.Controls.Add(Me.Label14)
        Me.PanEditFilter.Location = New System.Drawing.Point(4, 104)
        Me.PanEditFilter.Name = "PanEditFilter"
        Me.PanEditFilter.Size = New System.Drawing.Size(537, 108)
        Me.PanEditFilter.TabIndex = 3
        '
        'ddlEditFilterDate
        '
        Me.ddlEditFilterDate.AutoComplete = False
        Me.ddlEditFilterDate.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlEditFilterDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlEditFilterDate.FormattingEnabled = True
        Me.ddlEditFilterDate.Location = New System.Drawing.Point(79, 81)
        Me.ddlEditFilterDate.Name = "ddlEditFilterDate"
        Me.ddlEditFilterDate.Size = New System.Drawing.Size(118, 21)
        Me.ddlEditFilterDate.Sorted = True
        Me.ddlEditFilterDate.TabIndex = 7
        Me.aToolTip.SetToolTip(Me.ddlEditFilterDate, "Apply a filter to the entries below to show only facts that have a date that matc" &
        "hes. Method 2 only.")
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(24, 84)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(33, 13)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "Date:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(22, 29)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 13)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Where in source:"
        '
        'ddlEditFilterWhereInSource
        '
        Me.ddlEditFilterWhereInSource.AutoComplete = False
        Me.ddlEditFilterWhereInSource.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlEditFilterWhereInSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlEditFilterWhereInSource.FormattingEnabled = True
        Me.ddlEditFilterWhereInSource.Location = New System.Drawing.Point(127, 26)
        Me.ddlEditFilterWhereInSource.Name = "ddlEditFilterWhereInSource"
        Me.ddlEditFilterWhereInSource.Size = New System.Drawing.Size(293, 21)
        Me.ddlEditFilterWhereInSource.Sorted = True
        Me.ddlEditFilterWhereInSource.TabIndex = 4
        Me.aToolTip.SetToolTip(Me.ddlEditFilterWhereInSource, "Apply a filter to the entries below to show only elements that have a citation '" &
        "where in source' that matches. Method 2 only.")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(4, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Citation Filters"
        '
        'ddlEditFilterPlace
        '
        Me.ddlEditFilterPlace.AutoComplete = False
        Me.ddlEditFilterPlace.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlEditFilterPlace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlEditFilterPlace.FormattingEnabled = True
        Me.ddlEditFilterPlace.Location = New System.Drawing.Point(79, 54)
        Me.ddlEditFilterPlace.Name = "ddlEditFilterPlace"
        Me.ddlEditFilterPlace.Size = New System.Drawing.Size(341, 21)
        Me.ddlEditFilterPlace.Sorted = True
        Me.ddlEditFilterPlace.TabIndex = 5
        Me.aToolTip.SetToolTip(Me.ddlEditFilterPlace, "Apply a filter to the entries below to show only facts with places that match. Me" &
        "thod 2 only.")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(22, 57)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Place:"
        '
        'PanEditFactsList
        '
        Me.PanEditFactsList.Controls.Add(Me.lvwEditCitations)
        Me.PanEditFactsList.Location = New System.Drawing.Point(4, 218)
        Me.PanEditFactsList.Name = "PanEditFactsList"
        Me.PanEditFactsList.Size = New System.Drawing.Size(593, 79)
        Me.PanEditFactsList.TabIndex = 2
        '
        'lvwEditCitations
        '
        Me.lvwEditCitations.AllowColumnReorder = True
        Me.lvwEditCitations.CheckBoxes = True
        Me.lvwEditCitations.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColType, Me.ColIndividual, Me.ColFact, Me.ColInfo, Me.ColDate, Me.ColPlace, Me.ColAddress, Me.ColWhereInSource, Me.ColImageCount})
        Me.lvwEditCitations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwEditCitations.FullRowSelect = True
        Me.lvwEditCitations.HideSelection = False
        Me.lvwEditCitations.Location = New System.Drawing.Point(0, 0)
        Me.lvwEditCitations.Name = "lvwEditCitations"
        Me.lvwEditCitations.Size = New System.Drawing.Size(593, 79)
        Me.lvwEditCitations.TabIndex = 4
        Me.aToolTip.SetToolTip(Me.lvwEditCitations, "Shows a list of all facts, individuals, etc. with citations that link to the sele" &
        "cted source. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If method 2 is being used you need to select the records " &
        "to link the images to.")
        Me.lvwEditCitations.UseCompatibleStateImageBehavior = False
        Me.lvwEditCitations.View = System.Windows.Forms.View.Details
        '
        'ColType
        '
        Me.ColType.Text = "Type"
        Me.ColType.Width = 111
        '
        'ColIndividual
        '
        Me.ColIndividual.Text = "Individual(s) or IDs"
        Me.ColIndividual.Width = 130
        '
        'ColFact
        '
        Me.ColFact.Text = "Fact"
        Me.ColFact.Width = 100
        '
        'ColInfo
        '
        Me.ColInfo.Text = "Info"
        '
        'ColDate
        '
        Me.ColDate.Text = "Date"
        Me.ColDate.Width = 100
        '
        'ColPlace
        '
        Me.ColPlace.Text = "Place"
        Me.ColPlace.Width = 140
        '
        'ColAddress
        '
        Me.ColAddress.Text = "Address"
        Me.ColAddress.Width = 140
        '
        'ColWhereInSource
        '
        Me.ColWhereInSource.Text = "Where in Source"
        Me.ColWhereInSource.Width = 94
        '
        'ColImageCount
        '
        Me.ColImageCount.Text = "Linked Images"
        '
        'conTreeView
        '
        Me.conTreeView.AllowMultiSelect = False
        Me.conTreeView.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.conTreeView.DisplayIndividual = CType(-1, Long)
        Me.conTreeView.Location = New System.Drawing.Point(0, 0)
        Me.conTreeView.Margin = New System.Windows.Forms.Padding(4)
        Me.conTreeView.Name = "conTreeView"
        Me.conTreeView.Size = New System.Drawing.Size(626, 537)
        Me.conTreeView.TabIndex = 13
        Me.conTreeView.Visible = False
        '
        'PanProbateMIMain
        '
        Me.PanProbateMIMain.Controls.Add(Me.conProbateMI)
        Me.PanProbateMIMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanProbateMIMain.Location = New System.Drawing.Point(0, 0)
        Me.PanProbateMIMain.Name = "PanProbateMIMain"
        Me.PanProbateMIMain.Size = New System.Drawing.Size(598, 312)
        Me.PanProbateMIMain.TabIndex = 13
        Me.PanProbateMIMain.Visible = False
        '
        'conProbateMI
        '
        Me.conProbateMI.Location = New System.Drawing.Point(0, 114)
        Me.conProbateMI.Margin = New System.Windows.Forms.Padding(4)
        Me.conProbateMI.Name = "conProbateMI"
        Me.conProbateMI.ProbateWillMode = AncestralSourcesGlobals.EnumWillProbate.WillOnly
        Me.conProbateMI.Size = New System.Drawing.Size(601, 177)
        Me.conProbateMI.TabIndex = 13
        '
        'SpltSourceTextNote
        '
        Me.SpltSourceTextNote.BackColor = System.Drawing.SystemColors.Control
        Me.SpltSourceTextNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpltSourceTextNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.SpltSourceTextNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpltSourceTextNote.Location = New System.Drawing.Point(0, 0)
        Me.SpltSourceTextNote.Name = "SpltSourceTextNote"
        Me.SpltSourceTextNote.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SpltSourceTextNote.Panel1
        '
        Me.SpltSourceTextNote.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.SpltSourceTextNote.Panel1.Controls.Add(Me.rtfSource)
        Me.SpltSourceTextNote.Panel1.Controls.Add(Me.cmdFit)
        Me.SpltSourceTextNote.Panel1.Controls.Add(Me.chkAuto)
        Me.SpltSourceTextNote.Panel1.Controls.Add(Me.lnkText)
        Me.SpltSourceTextNote.Panel1.Controls.Add(Me.CmdAutoText)
        Me.SpltSourceTextNote.Panel1.Controls.Add(Me.txtSourceText)
        '
        'SpltSourceTextNote.Panel2
        '
        Me.SpltSourceTextNote.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.SpltSourceTextNote.Panel2.Controls.Add(Me.rtfNote)
        Me.SpltSourceTextNote.Panel2.Controls.Add(Me.lnknote)
        Me.SpltSourceTextNote.Panel2.Controls.Add(Me.txtSourceNote)
        Me.SpltSourceTextNote.Size = New System.Drawing.Size(600, 219)
        Me.SpltSourceTextNote.SplitterDistance = 176
        Me.SpltSourceTextNote.TabIndex = 0
        '
        'rtfSource
        '
        Me.rtfSource.BackColor = System.Drawing.Color.White
        Me.rtfSource.DarkMode = False
        Me.rtfSource.FontRTF = New System.Drawing.Font("Tahoma", 10.0!)
        Me.rtfSource.Location = New System.Drawing.Point(60, 0)
        Me.rtfSource.Margin = New System.Windows.Forms.Padding(4)
        Me.rtfSource.Name = "rtfSource"
        Me.rtfSource.ReadOnlyText = False
        Me.rtfSource.ShowToolbar = False
        Me.rtfSource.Size = New System.Drawing.Size(507, 100)
        Me.rtfSource.TabIndex = 18
        Me.rtfSource.TextPlain = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rtfSource.TextRTF = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang2057{\fonttbl{\f0\fnil Tahoma;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{\*\generator Riched20 10.0.26100}\viewkind4\u" &
            "c1 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\pard\f0\fs20\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdFit
        '
        Me.cmdFit.Location = New System.Drawing.Point(7, 59)
        Me.cmdFit.Name = "cmdFit"
        Me.cmdFit.Size = New System.Drawing.Size(31, 23)
        Me.cmdFit.TabIndex = 20
        Me.cmdFit.Text = "Fit"
        Me.cmdFit.UseVisualStyleBackColor = True
        Me.cmdFit.Visible = False
        '
        'chkAuto
        '
        Me.chkAuto.AutoSize = True
        Me.chkAuto.CheckAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkAuto.Location = New System.Drawing.Point(5, 50)
        Me.chkAuto.Name = "chkAuto"
        Me.chkAuto.Size = New System.Drawing.Size(33, 31)
        Me.chkAuto.TabIndex = 17
        Me.chkAuto.Text = "Auto"
        Me.chkAuto.UseVisualStyleBackColor = True
        Me.chkAuto.Visible = False
        '
        'lnkText
        '
        Me.lnkText.AutoSize = True
        Me.lnkText.Location = New System.Drawing.Point(3, 4)
        Me.lnkText.Name = "lnkText"
        Me.lnkText.Size = New System.Drawing.Size(31, 13)
        Me.lnkText.TabIndex = 14
        Me.lnkText.TabStop = True
        Me.lnkText.Text = "Text:"
        Me.aToolTip.SetToolTip(Me.lnkText, "Edit the source text in a separate window")
        '
        'CmdAutoText
        '
        Me.CmdAutoText.Location = New System.Drawing.Point(3, 21)
        Me.CmdAutoText.Name = "CmdAutoText"
        Me.CmdAutoText.Size = New System.Drawing.Size(41, 23)
        Me.CmdAutoText.TabIndex = 15
        Me.CmdAutoText.Text = "Auto"
        Me.aToolTip.SetToolTip(Me.CmdAutoText, "Ancestral Sources will automatically generate the source text using the informati" &
        "on entered above")
        Me.CmdAutoText.UseVisualStyleBackColor = True
        '
        'txtSourceText
        '
        Me.txtSourceText.AcceptsReturn = True
        Me.txtSourceText.AcceptsTab = True
        Me.txtSourceText.AllowAccents = True
        Me.txtSourceText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSourceText.Location = New System.Drawing.Point(46, 0)
        Me.txtSourceText.Multiline = True
        Me.txtSourceText.Name = "txtSourceText"
        Me.txtSourceText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSourceText.Size = New System.Drawing.Size(505, 89)
        Me.txtSourceText.TabIndex = 16
        Me.aToolTip.SetToolTip(Me.txtSourceText, "Data entered in here will appear in the source text of either the source itself o" &
        "r the citation, depending on the options chosen.")
        '
        'rtfNote
        '
        Me.rtfNote.BackColor = System.Drawing.Color.White
        Me.rtfNote.DarkMode = False
        Me.rtfNote.FontRTF = New System.Drawing.Font("Tahoma", 10.0!)
        Me.rtfNote.Location = New System.Drawing.Point(60, 0)
        Me.rtfNote.Margin = New System.Windows.Forms.Padding(4)
        Me.rtfNote.Name = "rtfNote"
        Me.rtfNote.ReadOnlyText = False
        Me.rtfNote.ShowToolbar = False
        Me.rtfNote.Size = New System.Drawing.Size(556, 93)
        Me.rtfNote.TabIndex = 19
        Me.rtfNote.TextPlain = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rtfNote.TextRTF = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang2057{\fonttbl{\f0\fnil Tahoma;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{\*\generator Riched20 10.0.26100}\viewkind4\u" &
            "c1 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\pard\f0\fs20\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lnknote
        '
        Me.lnknote.AutoSize = True
        Me.lnknote.Location = New System.Drawing.Point(3, 2)
        Me.lnknote.Name = "lnknote"
        Me.lnknote.Size = New System.Drawing.Size(33, 13)
        Me.lnknote.TabIndex = 17
        Me.lnknote.TabStop = True
        Me.lnknote.Text = "Note:"
        Me.aToolTip.SetToolTip(Me.lnknote, "Edit the note text in a separate window")
        '
        'txtSourceNote
        '
        Me.txtSourceNote.AcceptsReturn = True
        Me.txtSourceNote.AcceptsTab = True
        Me.txtSourceNote.AllowAccents = True
        Me.txtSourceNote.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSourceNote.Location = New System.Drawing.Point(46, 0)
        Me.txtSourceNote.Multiline = True
        Me.txtSourceNote.Name = "txtSourceNote"
        Me.txtSourceNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSourceNote.Size = New System.Drawing.Size(557, 70)
        Me.txtSourceNote.TabIndex = 18
        Me.aToolTip.SetToolTip(Me.txtSourceNote, "Data entered in here will appear in the note field of the source if recording met" &
        "hod 1 is used.")
        '
        'LblAllIndividuals
        '
        Me.LblAllIndividuals.AutoSize = True
        Me.LblAllIndividuals.Location = New System.Drawing.Point(-110, 77)
        Me.LblAllIndividuals.Name = "LblAllIndividuals"
        Me.LblAllIndividuals.Size = New System.Drawing.Size(74, 13)
        Me.LblAllIndividuals.TabIndex = 3
        Me.LblAllIndividuals.Text = "All Individuals:"
        '
        'SpltIndividuals
        '
        Me.SpltIndividuals.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SpltIndividuals.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpltIndividuals.Cursor = System.Windows.Forms.Cursors.Default
        Me.SpltIndividuals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpltIndividuals.Location = New System.Drawing.Point(0, 0)
        Me.SpltIndividuals.Name = "SpltIndividuals"
        Me.SpltIndividuals.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SpltIndividuals.Panel1
        '
        Me.SpltIndividuals.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SpltIndividuals.Panel1.Controls.Add(Me.lstAllIndividuals)
        Me.SpltIndividuals.Panel1.Controls.Add(Me.txtFindID)
        Me.SpltIndividuals.Panel1.Controls.Add(Me.txtFindName)
        Me.SpltIndividuals.Panel1.Controls.Add(Me.Label2)
        Me.SpltIndividuals.Panel1.Controls.Add(Me.lblFindID)
        '
        'SpltIndividuals.Panel2
        '
        Me.SpltIndividuals.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SpltIndividuals.Panel2.Controls.Add(Me.SplitIndividual)
        Me.SpltIndividuals.Size = New System.Drawing.Size(350, 537)
        Me.SpltIndividuals.SplitterDistance = 113
        Me.SpltIndividuals.TabIndex = 0
        '
        'lstAllIndividuals
        '
        Me.lstAllIndividuals.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstAllIndividuals.FormattingEnabled = True
        Me.lstAllIndividuals.Location = New System.Drawing.Point(6, 44)
        Me.lstAllIndividuals.Name = "lstAllIndividuals"
        Me.lstAllIndividuals.Size = New System.Drawing.Size(332, 13)
        Me.lstAllIndividuals.Sorted = True
        Me.lstAllIndividuals.TabIndex = 27
        '
        'txtFindID
        '
        Me.txtFindID.AllowAccents = True
        Me.txtFindID.Location = New System.Drawing.Point(260, 19)
        Me.txtFindID.MaxLength = 9
        Me.txtFindID.Name = "txtFindID"
        Me.txtFindID.Size = New System.Drawing.Size(78, 20)
        Me.txtFindID.TabIndex = 26
        Me.aToolTip.SetToolTip(Me.txtFindID, "Type in the ID number of the individual you wish to find")
        '
        'txtFindName
        '
        Me.txtFindName.AllowAccents = True
        Me.txtFindName.Location = New System.Drawing.Point(6, 19)
        Me.txtFindName.MinimumSize = New System.Drawing.Size(4, 20)
        Me.txtFindName.Name = "txtFindName"
        Me.txtFindName.Size = New System.Drawing.Size(214, 20)
        Me.txtFindName.TabIndex = 25
        Me.aToolTip.SetToolTip(Me.txtFindName, "Type in the name of the individual you wish to find in the format: Surname, First" &
        " name(s)")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Find Name:"
        '
        'lblFindID
        '
        Me.lblFindID.AutoSize = True
        Me.lblFindID.Location = New System.Drawing.Point(257, 3)
        Me.lblFindID.Name = "lblFindID"
        Me.lblFindID.Size = New System.Drawing.Size(44, 13)
        Me.lblFindID.TabIndex = 7
        Me.lblFindID.Text = "Find ID:"
        '
        'SplitIndividual
        '
        Me.SplitIndividual.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitIndividual.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitIndividual.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitIndividual.Location = New System.Drawing.Point(0, 0)
        Me.SplitIndividual.Name = "SplitIndividual"
        Me.SplitIndividual.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitIndividual.Panel1
        '
        Me.SplitIndividual.Panel1.Controls.Add(Me.cmdTreeView)
        Me.SplitIndividual.Panel1.Controls.Add(Me.lnkNameChange)
        Me.SplitIndividual.Panel1.Controls.Add(Me.LabIndDeathDate)
        Me.SplitIndividual.Panel1.Controls.Add(Me.labIndNameTitleFont)
        Me.SplitIndividual.Panel1.Controls.Add(Me.labIndBirthDate)
        Me.SplitIndividual.Panel1.Controls.Add(Me.PanCensusBMD)
        Me.SplitIndividual.Panel1.Controls.Add(Me.ChkFocusIndividual)
        Me.SplitIndividual.Panel1.Controls.Add(Me.CmdSelectIndividual)
        Me.SplitIndividual.Panel1.Controls.Add(Me.LabIndBirthTitle)
        Me.SplitIndividual.Panel1.Controls.Add(Me.LabIndDeathTitle)
        '
        'SplitIndividual.Panel2
        '
        Me.SplitIndividual.Panel2.Controls.Add(Me.SpltFamily)
        Me.SplitIndividual.Size = New System.Drawing.Size(350, 420)
        Me.SplitIndividual.SplitterDistance = 138
        Me.SplitIndividual.TabIndex = 11
        '
        'cmdTreeView
        '
        Me.cmdTreeView.Location = New System.Drawing.Point(75, 153)
        Me.cmdTreeView.Name = "cmdTreeView"
        Me.cmdTreeView.Size = New System.Drawing.Size(66, 23)
        Me.cmdTreeView.TabIndex = 40
        Me.cmdTreeView.Text = "Tree"
        Me.aToolTip.SetToolTip(Me.cmdTreeView, "Show descendant tree for this individual")
        Me.cmdTreeView.UseVisualStyleBackColor = True
        '
        'lnkNameChange
        '
        Me.lnkNameChange.AutoSize = True
        Me.lnkNameChange.Location = New System.Drawing.Point(260, 153)
        Me.lnkNameChange.Name = "lnkNameChange"
        Me.lnkNameChange.Size = New System.Drawing.Size(84, 13)
        Me.lnkNameChange.TabIndex = 42
        Me.lnkNameChange.TabStop = True
        Me.lnkNameChange.Text = "Change Name..."
        Me.aToolTip.SetToolTip(Me.lnkNameChange, "Change the name of the current individual")
        '
        'LabIndDeathDate
        '
        Me.LabIndDeathDate.AutoSize = True
        Me.LabIndDeathDate.Location = New System.Drawing.Point(53, 44)
        Me.LabIndDeathDate.Name = "LabIndDeathDate"
        Me.LabIndDeathDate.Size = New System.Drawing.Size(0, 13)
        Me.LabIndDeathDate.TabIndex = 7
        '
        'labIndNameTitleFont
        '
        Me.labIndNameTitleFont.Location = New System.Drawing.Point(4, 4)
        Me.labIndNameTitleFont.Name = "labIndNameTitleFont"
        Me.labIndNameTitleFont.Size = New System.Drawing.Size(334, 18)
        Me.labIndNameTitleFont.TabIndex = 3
        '
        'labIndBirthDate
        '
        Me.labIndBirthDate.AutoSize = True
        Me.labIndBirthDate.Location = New System.Drawing.Point(53, 26)
        Me.labIndBirthDate.Name = "labIndBirthDate"
        Me.labIndBirthDate.Size = New System.Drawing.Size(0, 13)
        Me.labIndBirthDate.TabIndex = 4
        '
        'PanCensusBMD
        '
        Me.PanCensusBMD.Controls.Add(Me.lstCensusBMDHistory)
        Me.PanCensusBMD.Controls.Add(Me.LabCensusBMDPanel)
        Me.PanCensusBMD.Location = New System.Drawing.Point(6, 64)
        Me.PanCensusBMD.Name = "PanCensusBMD"
        Me.PanCensusBMD.Size = New System.Drawing.Size(335, 22)
        Me.PanCensusBMD.TabIndex = 8
        Me.PanCensusBMD.Visible = False
        '
        'lstCensusBMDHistory
        '
        Me.lstCensusBMDHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstCensusBMDHistory.FormattingEnabled = True
        Me.lstCensusBMDHistory.Location = New System.Drawing.Point(6, 16)
        Me.lstCensusBMDHistory.Name = "lstCensusBMDHistory"
        Me.lstCensusBMDHistory.Size = New System.Drawing.Size(326, 13)
        Me.lstCensusBMDHistory.Sorted = True
        Me.lstCensusBMDHistory.TabIndex = 28
        '
        'LabCensusBMDPanel
        '
        Me.LabCensusBMDPanel.AutoSize = True
        Me.LabCensusBMDPanel.Location = New System.Drawing.Point(3, 0)
        Me.LabCensusBMDPanel.Name = "LabCensusBMDPanel"
        Me.LabCensusBMDPanel.Size = New System.Drawing.Size(77, 13)
        Me.LabCensusBMDPanel.TabIndex = 9
        Me.LabCensusBMDPanel.Text = "Census History"
        '
        'ChkFocusIndividual
        '
        Me.ChkFocusIndividual.AutoSize = True
        Me.ChkFocusIndividual.Location = New System.Drawing.Point(146, 153)
        Me.ChkFocusIndividual.Name = "ChkFocusIndividual"
        Me.ChkFocusIndividual.Size = New System.Drawing.Size(83, 17)
        Me.ChkFocusIndividual.TabIndex = 41
        Me.ChkFocusIndividual.Text = "Keep Focus"
        Me.aToolTip.SetToolTip(Me.ChkFocusIndividual, "If the Keep Focus option is ticked then this individual will always be re-selecte" &
        "d immediately after any other individual is added to the entry being made.")
        Me.ChkFocusIndividual.UseVisualStyleBackColor = True
        '
        'CmdSelectIndividual
        '
        Me.CmdSelectIndividual.Location = New System.Drawing.Point(6, 153)
        Me.CmdSelectIndividual.Margin = New System.Windows.Forms.Padding(1)
        Me.CmdSelectIndividual.Name = "CmdSelectIndividual"
        Me.CmdSelectIndividual.Size = New System.Drawing.Size(66, 23)
        Me.CmdSelectIndividual.TabIndex = 39
        Me.CmdSelectIndividual.Text = "<< Select"
        Me.aToolTip.SetToolTip(Me.CmdSelectIndividual, "Add this individual to the entry.")
        Me.CmdSelectIndividual.UseVisualStyleBackColor = True
        '
        'LabIndBirthTitle
        '
        Me.LabIndBirthTitle.AutoSize = True
        Me.LabIndBirthTitle.Location = New System.Drawing.Point(10, 26)
        Me.LabIndBirthTitle.Name = "LabIndBirthTitle"
        Me.LabIndBirthTitle.Size = New System.Drawing.Size(32, 13)
        Me.LabIndBirthTitle.TabIndex = 5
        Me.LabIndBirthTitle.Text = "Born:"
        Me.LabIndBirthTitle.Visible = False
        '
        'LabIndDeathTitle
        '
        Me.LabIndDeathTitle.AutoSize = True
        Me.LabIndDeathTitle.Location = New System.Drawing.Point(10, 44)
        Me.LabIndDeathTitle.Name = "LabIndDeathTitle"
        Me.LabIndDeathTitle.Size = New System.Drawing.Size(32, 13)
        Me.LabIndDeathTitle.TabIndex = 6
        Me.LabIndDeathTitle.Text = "Died:"
        Me.LabIndDeathTitle.Visible = False
        '
        'SpltFamily
        '
        Me.SpltFamily.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpltFamily.Cursor = System.Windows.Forms.Cursors.Default
        Me.SpltFamily.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpltFamily.Location = New System.Drawing.Point(0, 0)
        Me.SpltFamily.Name = "SpltFamily"
        Me.SpltFamily.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SpltFamily.Panel1
        '
        Me.SpltFamily.Panel1.Controls.Add(Me.PanSiblings)
        Me.SpltFamily.Panel1.Controls.Add(Me.PanSpouses)
        Me.SpltFamily.Panel1.Controls.Add(Me.PanParents)
        '
        'SpltFamily.Panel2
        '
        Me.SpltFamily.Panel2.Controls.Add(Me.PanChildren)
        Me.SpltFamily.Size = New System.Drawing.Size(350, 278)
        Me.SpltFamily.SplitterDistance = 186
        Me.SpltFamily.TabIndex = 0
        '
        'PanSiblings
        '
        Me.PanSiblings.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.PanSiblings.Controls.Add(Me.lnkAddSibling)
        Me.PanSiblings.Controls.Add(Me.LstSiblings)
        Me.PanSiblings.Controls.Add(Me.Label8)
        Me.PanSiblings.Location = New System.Drawing.Point(7, 138)
        Me.PanSiblings.Name = "PanSiblings"
        Me.PanSiblings.Size = New System.Drawing.Size(299, 58)
        Me.PanSiblings.TabIndex = 13
        '
        'lnkAddSibling
        '
        Me.lnkAddSibling.AutoSize = True
        Me.lnkAddSibling.Location = New System.Drawing.Point(218, 0)
        Me.lnkAddSibling.Name = "lnkAddSibling"
        Me.lnkAddSibling.Size = New System.Drawing.Size(69, 13)
        Me.lnkAddSibling.TabIndex = 39
        Me.lnkAddSibling.TabStop = True
        Me.lnkAddSibling.Text = "Add Sibling..."
        Me.aToolTip.SetToolTip(Me.lnkAddSibling, "Create a new sibling for the current individual")
        '
        'LstSiblings
        '
        Me.LstSiblings.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LstSiblings.FormattingEnabled = True
        Me.LstSiblings.Location = New System.Drawing.Point(6, 20)
        Me.LstSiblings.Name = "LstSiblings"
        Me.LstSiblings.Size = New System.Drawing.Size(289, 26)
        Me.LstSiblings.TabIndex = 38
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(172, 17)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Siblings"
        '
        'PanSpouses
        '
        Me.PanSpouses.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.PanSpouses.Controls.Add(Me.LnkAddSpouse)
        Me.PanSpouses.Controls.Add(Me.lstSpouses)
        Me.PanSpouses.Controls.Add(Me.Label6)
        Me.PanSpouses.Location = New System.Drawing.Point(6, 73)
        Me.PanSpouses.Name = "PanSpouses"
        Me.PanSpouses.Size = New System.Drawing.Size(335, 59)
        Me.PanSpouses.TabIndex = 12
        '
        'LnkAddSpouse
        '
        Me.LnkAddSpouse.AutoSize = True
        Me.LnkAddSpouse.Location = New System.Drawing.Point(254, 0)
        Me.LnkAddSpouse.Name = "LnkAddSpouse"
        Me.LnkAddSpouse.Size = New System.Drawing.Size(74, 13)
        Me.LnkAddSpouse.TabIndex = 33
        Me.LnkAddSpouse.TabStop = True
        Me.LnkAddSpouse.Text = "Add Spouse..."
        Me.aToolTip.SetToolTip(Me.LnkAddSpouse, "Create a new spouse for the current individual")
        '
        'lstSpouses
        '
        Me.lstSpouses.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSpouses.FormattingEnabled = True
        Me.lstSpouses.Location = New System.Drawing.Point(6, 20)
        Me.lstSpouses.Name = "lstSpouses"
        Me.lstSpouses.Size = New System.Drawing.Size(289, 39)
        Me.lstSpouses.TabIndex = 32
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(206, 17)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Spouses"
        '
        'PanParents
        '
        Me.PanParents.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.PanParents.Controls.Add(Me.LnkAddParent)
        Me.PanParents.Controls.Add(Me.lstParents)
        Me.PanParents.Controls.Add(Me.Label5)
        Me.PanParents.Location = New System.Drawing.Point(8, 8)
        Me.PanParents.Name = "PanParents"
        Me.PanParents.Size = New System.Drawing.Size(332, 59)
        Me.PanParents.TabIndex = 11
        '
        'LnkAddParent
        '
        Me.LnkAddParent.AutoSize = True
        Me.LnkAddParent.Location = New System.Drawing.Point(248, 0)
        Me.LnkAddParent.Name = "LnkAddParent"
        Me.LnkAddParent.Size = New System.Drawing.Size(69, 13)
        Me.LnkAddParent.TabIndex = 31
        Me.LnkAddParent.TabStop = True
        Me.LnkAddParent.Text = "Add Parent..."
        Me.aToolTip.SetToolTip(Me.LnkAddParent, "Create a new parent for the current individual")
        '
        'lstParents
        '
        Me.lstParents.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstParents.FormattingEnabled = True
        Me.lstParents.Location = New System.Drawing.Point(6, 20)
        Me.lstParents.Name = "lstParents"
        Me.lstParents.Size = New System.Drawing.Size(320, 39)
        Me.lstParents.TabIndex = 30
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(203, 17)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Parents"
        '
        'PanChildren
        '
        Me.PanChildren.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.PanChildren.Controls.Add(Me.LnkAddChild)
        Me.PanChildren.Controls.Add(Me.lstChildren)
        Me.PanChildren.Controls.Add(Me.Label7)
        Me.PanChildren.Location = New System.Drawing.Point(6, 6)
        Me.PanChildren.Name = "PanChildren"
        Me.PanChildren.Size = New System.Drawing.Size(299, 63)
        Me.PanChildren.TabIndex = 14
        '
        'LnkAddChild
        '
        Me.LnkAddChild.AutoSize = True
        Me.LnkAddChild.Location = New System.Drawing.Point(218, 0)
        Me.LnkAddChild.Name = "LnkAddChild"
        Me.LnkAddChild.Size = New System.Drawing.Size(61, 13)
        Me.LnkAddChild.TabIndex = 35
        Me.LnkAddChild.TabStop = True
        Me.LnkAddChild.Text = "Add Child..."
        Me.aToolTip.SetToolTip(Me.LnkAddChild, "Create a new child for the current individual")
        '
        'lstChildren
        '
        Me.lstChildren.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstChildren.FormattingEnabled = True
        Me.lstChildren.Location = New System.Drawing.Point(6, 20)
        Me.lstChildren.Name = "lstChildren"
        Me.lstChildren.Size = New System.Drawing.Size(289, 26)
        Me.lstChildren.TabIndex = 34
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(172, 17)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Children"
        '
        'tstMainToolbar
        '
        Me.tstMainToolbar.BackColor = System.Drawing.SystemColors.Control
        Me.tstMainToolbar.Dock = System.Windows.Forms.DockStyle.None
        Me.tstMainToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tstMainToolbar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tstMainToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsbOpenFile, Me.tsbSaveFile, Me.tsbSep1, Me.tsbCut, Me.tsbCopy, Me.tsbPaste, Me.tsbSep2, Me.tsbAddUnrelatedIndividual, Me.tsbAddJustNameRow, Me.tsbSep3, Me.tsbCensus, Me.tsbBirth, Me.tsbBaptism, Me.tsbMarriage, Me.tsbDeath, Me.tsbBurial, Me.tsbMI, Me.tsbProbate, Me.tsbAddImagesToExistingSource, Me.tsbCensusGridSep, Me.tsbCensusGridDelete, Me.tsbCensusGridMoveUp, Me.tsbCensusGridMoveDown, Me.tsbCensusFillDown, Me.tsbKeyPerson, Me.tsbExpansionSep, Me.tsbExpansionSwitch, Me.tsbSep4, Me.tsbHelp})
        Me.tstMainToolbar.Location = New System.Drawing.Point(0, 0)
        Me.tstMainToolbar.MaximumSize = New System.Drawing.Size(10000, 10000)
        Me.tstMainToolbar.Name = "tstMainToolbar"
        Me.tstMainToolbar.Size = New System.Drawing.Size(956, 39)
        Me.tstMainToolbar.Stretch = True
        Me.tstMainToolbar.TabIndex = 1
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 39)
        '
        'tsbOpenFile
        '
        Me.tsbOpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpenFile.Image = My.Resources.ASResources.open
        Me.tsbOpenFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenFile.Name = "tsbOpenFile"
        Me.tsbOpenFile.Size = New System.Drawing.Size(36, 36)
        Me.tsbOpenFile.Text = "ToolStripButton2"
        Me.tsbOpenFile.ToolTipText = "Open File"
        '
        'tsbSaveFile
        '
        Me.tsbSaveFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveFile.Image = My.Resources.ASResources.save
        Me.tsbSaveFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSaveFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveFile.Name = "tsbSaveFile"
        Me.tsbSaveFile.Size = New System.Drawing.Size(36, 36)
        Me.tsbSaveFile.Text = "ToolStripButton3"
        Me.tsbSaveFile.ToolTipText = "Save File"
        '
        'tsbSep1
        '
        Me.tsbSep1.Name = "tsbSep1"
        Me.tsbSep1.Size = New System.Drawing.Size(6, 39)
        '
        'tsbCut
        '
        Me.tsbCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCut.Image = My.Resources.ASResources.cut
        Me.tsbCut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCut.Name = "tsbCut"
        Me.tsbCut.Size = New System.Drawing.Size(36, 36)
        Me.tsbCut.Text = "ToolStripButton11"
        Me.tsbCut.ToolTipText = "Cut text"
        '
        'tsbCopy
        '
        Me.tsbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopy.Image = My.Resources.ASResources.copy
        Me.tsbCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsbCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(36, 36)
        Me.tsbCopy.Text = "ToolStripButton12"
        Me.tsbCopy.ToolTipText = "Copy text"
        '
        'tsbPaste
        '
        Me.tsbPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPaste.Image = My.Resources.ASResources.paste
        Me.tsbPaste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPaste.Name = "tsbPaste"
        Me.tsbPaste.Size = New System.Drawing.Size(36, 36)
        Me.tsbPaste.Text = "ToolStripButton13"
        Me.tsbPaste.ToolTipText = "Paste text"
        '
        'tsbSep2
        '
        Me.tsbSep2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tsbSep2.ForeColor = System.Drawing.Color.Yellow
        Me.tsbSep2.Name = "tsbSep2"
        Me.tsbSep2.Size = New System.Drawing.Size(6, 39)
        '
        'tsbAddUnrelatedIndividual
        '
        Me.tsbAddUnrelatedIndividual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddUnrelatedIndividual.Image = My.Resources.ASResources.addperson
        Me.tsbAddUnrelatedIndividual.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAddUnrelatedIndividual.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddUnrelatedIndividual.Name = "tsbAddUnrelatedIndividual"
        Me.tsbAddUnrelatedIndividual.Size = New System.Drawing.Size(36, 36)
        Me.tsbAddUnrelatedIndividual.Text = "ToolStripButton1"
        Me.tsbAddUnrelatedIndividual.ToolTipText = "Add unrelated individual"
        '
        'tsbAddJustNameRow
        '
        Me.tsbAddJustNameRow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddJustNameRow.Image = My.Resources.ASResources.addunlinked
        Me.tsbAddJustNameRow.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAddJustNameRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddJustNameRow.Name = "tsbAddJustNameRow"
        Me.tsbAddJustNameRow.Size = New System.Drawing.Size(36, 36)
        Me.tsbAddJustNameRow.Text = "Add New "
        Me.tsbAddJustNameRow.ToolTipText = "Add new empty row (person not in file)"
        '
        'tsbSep3
        '
        Me.tsbSep3.Name = "tsbSep3"
        Me.tsbSep3.Size = New System.Drawing.Size(6, 39)
        '
        'tsbCensus
        '
        Me.tsbCensus.Image = My.Resources.ASResources.census
        Me.tsbCensus.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCensus.ImageTransparentColor = System.Drawing.Color.Maroon
        Me.tsbCensus.Name = "tsbCensus"
        Me.tsbCensus.Size = New System.Drawing.Size(36, 36)
        Me.tsbCensus.ToolTipText = "Create census entries"
        '
        'tsbBirth
        '
        Me.tsbBirth.Image = My.Resources.ASResources.birth
        Me.tsbBirth.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbBirth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBirth.Name = "tsbBirth"
        Me.tsbBirth.Size = New System.Drawing.Size(36, 36)
        Me.tsbBirth.ToolTipText = "Create birth entries"
        '
        'tsbBaptism
        '
        Me.tsbBaptism.Image = My.Resources.ASResources.christening
        Me.tsbBaptism.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbBaptism.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBaptism.Name = "tsbBaptism"
        Me.tsbBaptism.Size = New System.Drawing.Size(36, 36)
        Me.tsbBaptism.ToolTipText = "Create baptism entries"
        '
        'tsbMarriage
        '
        Me.tsbMarriage.Image = My.Resources.ASResources.marriage
        Me.tsbMarriage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbMarriage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMarriage.Name = "tsbMarriage"
        Me.tsbMarriage.Size = New System.Drawing.Size(36, 36)
        Me.tsbMarriage.ToolTipText = "Create marriage entries"
        '
        'tsbDeath
        '
        Me.tsbDeath.Image = My.Resources.ASResources.death
        Me.tsbDeath.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeath.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeath.Name = "tsbDeath"
        Me.tsbDeath.Size = New System.Drawing.Size(36, 36)
        Me.tsbDeath.ToolTipText = "Create death entries"
        '
        'tsbBurial
        '
        Me.tsbBurial.Image = My.Resources.ASResources.burial
        Me.tsbBurial.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbBurial.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBurial.Name = "tsbBurial"
        Me.tsbBurial.Size = New System.Drawing.Size(36, 36)
        Me.tsbBurial.ToolTipText = "Create burial or cremation entries"
        '
        'tsbMI
        '
        Me.tsbMI.Image = My.Resources.ASResources.MI
        Me.tsbMI.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbMI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMI.Name = "tsbMI"
        Me.tsbMI.Size = New System.Drawing.Size(36, 36)
        Me.tsbMI.ToolTipText = "Create Monumental/Memorial Inscriptions"
        '
        'tsbProbate
        '
        Me.tsbProbate.Enabled = False
        Me.tsbProbate.Image = My.Resources.ASResources.willprobate
        Me.tsbProbate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbProbate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbProbate.Name = "tsbProbate"
        Me.tsbProbate.Size = New System.Drawing.Size(36, 36)
        Me.tsbProbate.ToolTipText = "Create will/probate entries"
        '
        'tsbAddImagesToExistingSource
        '
        Me.tsbAddImagesToExistingSource.Image = My.Resources.ASResources.Addimage
        Me.tsbAddImagesToExistingSource.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAddImagesToExistingSource.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddImagesToExistingSource.Name = "tsbAddImagesToExistingSource"
        Me.tsbAddImagesToExistingSource.Size = New System.Drawing.Size(36, 36)
        Me.tsbAddImagesToExistingSource.ToolTipText = "Add images to existing sources"
        '
        'tsbCensusGridSep
        '
        Me.tsbCensusGridSep.Name = "tsbCensusGridSep"
        Me.tsbCensusGridSep.Size = New System.Drawing.Size(6, 39)
        Me.tsbCensusGridSep.Visible = False
        '
        'tsbCensusGridDelete
        '
        Me.tsbCensusGridDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCensusGridDelete.Image = My.Resources.ASResources.listremove
        Me.tsbCensusGridDelete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCensusGridDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCensusGridDelete.Name = "tsbCensusGridDelete"
        Me.tsbCensusGridDelete.Size = New System.Drawing.Size(36, 36)
        Me.tsbCensusGridDelete.Text = "ToolStripButton1"
        Me.tsbCensusGridDelete.ToolTipText = "Remove selected individual from entry"
        Me.tsbCensusGridDelete.Visible = False
        '
        'tsbCensusGridMoveUp
        '
        Me.tsbCensusGridMoveUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCensusGridMoveUp.Image = My.Resources.ASResources.listmoveup
        Me.tsbCensusGridMoveUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCensusGridMoveUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCensusGridMoveUp.Name = "tsbCensusGridMoveUp"
        Me.tsbCensusGridMoveUp.Size = New System.Drawing.Size(36, 36)
        Me.tsbCensusGridMoveUp.ToolTipText = "Move selected row up in the census grid"
        Me.tsbCensusGridMoveUp.Visible = False
        '
        'tsbCensusGridMoveDown
        '
        Me.tsbCensusGridMoveDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCensusGridMoveDown.Image = My.Resources.ASResources.listmovedown
        Me.tsbCensusGridMoveDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCensusGridMoveDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCensusGridMoveDown.Name = "tsbCensusGridMoveDown"
        Me.tsbCensusGridMoveDown.Size = New System.Drawing.Size(36, 36)
        Me.tsbCensusGridMoveDown.ToolTipText = "Move selected row down in the census grid"
        Me.tsbCensusGridMoveDown.Visible = False
        '
        'tsbCensusFillDown
        '
        Me.tsbCensusFillDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCensusFillDown.Image = My.Resources.ASResources.FillDownMain
        Me.tsbCensusFillDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCensusFillDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCensusFillDown.Name = "tsbCensusFillDown"
        Me.tsbCensusFillDown.Size = New System.Drawing.Size(36, 36)
        Me.tsbCensusFillDown.Text = "ToolStripButton1"
        Me.tsbCensusFillDown.ToolTipText = "Fill data down selected cells"
        Me.tsbCensusFillDown.Visible = False
        '
        'tsbKeyPerson
        '
        Me.tsbKeyPerson.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbKeyPerson.Image = My.Resources.ASResources.KeySelected
        Me.tsbKeyPerson.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbKeyPerson.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbKeyPerson.Name = "tsbKeyPerson"
        Me.tsbKeyPerson.Size = New System.Drawing.Size(36, 36)
        Me.tsbKeyPerson.Text = "ToolStripButton1"
        Me.tsbKeyPerson.ToolTipText = "Indicates the KEYPERSON for this census entry"
        Me.tsbKeyPerson.Visible = False
        '
        'tsbExpansionSep
        '
        Me.tsbExpansionSep.Name = "tsbExpansionSep"
        Me.tsbExpansionSep.Size = New System.Drawing.Size(6, 39)
        '
        'tsbExpansionSwitch
        '
        Me.tsbExpansionSwitch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExpansionSwitch.Image = My.Resources.ASResources.expand
        Me.tsbExpansionSwitch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbExpansionSwitch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExpansionSwitch.Name = "tsbExpansionSwitch"
        Me.tsbExpansionSwitch.Size = New System.Drawing.Size(36, 36)
        Me.tsbExpansionSwitch.Text = "ToolStripButton1"
        Me.tsbExpansionSwitch.ToolTipText = "Show/hide parent birth date, age and place fields"
        '
        'tsbSep4
        '
        Me.tsbSep4.Name = "tsbSep4"
        Me.tsbSep4.Size = New System.Drawing.Size(6, 39)
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp.Image = My.Resources.ASResources.help
        Me.tsbHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(36, 36)
        Me.tsbHelp.Text = "Help"
        Me.tsbHelp.ToolTipText = "Ancestral Sources Help"
        '
        'MenuStripTop
        '
        Me.MenuStripTop.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MenuStripTop.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStripTop.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStripTop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.menEdit, Me.menView, Me.MenTools, Me.HelpToolStripMenuItem1})
        Me.MenuStripTop.Location = New System.Drawing.Point(0, 39)
        Me.MenuStripTop.MaximumSize = New System.Drawing.Size(10000, 10000)
        Me.MenuStripTop.Name = "MenuStripTop"
        Me.MenuStripTop.Size = New System.Drawing.Size(956, 24)
        Me.MenuStripTop.TabIndex = 4
        Me.MenuStripTop.Text = "MenuStrip2"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenOpenProject, Me.MenOpenFile, Me.menDefaultFile, Me.ToolStripMenuItem4, Me.menSave, Me.ToolStripSeparator1, Me.menCloseFile, Me.ToolStripMenuItem3, Me.menRecentProjectsTop, Me.menRecentFilesTop, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem1})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(37, 20)
        Me.ToolStripMenuItem2.Text = "&File"
        '
        'MenOpenProject
        '
        Me.MenOpenProject.Name = "MenOpenProject"
        Me.MenOpenProject.Size = New System.Drawing.Size(187, 22)
        Me.MenOpenProject.Text = "Open FH Project..."
        '
        'MenOpenFile
        '
        Me.MenOpenFile.Name = "MenOpenFile"
        Me.MenOpenFile.Size = New System.Drawing.Size(187, 22)
        Me.MenOpenFile.Text = "&Open GEDCOM File..."
        '
        'menDefaultFile
        '
        Me.menDefaultFile.CheckOnClick = True
        Me.menDefaultFile.Name = "menDefaultFile"
        Me.menDefaultFile.Size = New System.Drawing.Size(187, 22)
        Me.menDefaultFile.Text = "Current File Is &Default"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menCloseAfterSave, Me.menMinimiseAfterSave})
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(187, 22)
        Me.ToolStripMenuItem4.Text = "After Save..."
        '
        'menCloseAfterSave
        '
        Me.menCloseAfterSave.Name = "menCloseAfterSave"
        Me.menCloseAfterSave.Size = New System.Drawing.Size(193, 22)
        Me.menCloseAfterSave.Text = "Close AS after save"
        '
        'menMinimiseAfterSave
        '
        Me.menMinimiseAfterSave.Name = "menMinimiseAfterSave"
        Me.menMinimiseAfterSave.Size = New System.Drawing.Size(193, 22)
        Me.menMinimiseAfterSave.Text = "Minimise AS after save"
        '
        'menSave
        '
        Me.menSave.Image = My.Resources.ASResources.save
        Me.menSave.Name = "menSave"
        Me.menSave.Size = New System.Drawing.Size(187, 22)
        Me.menSave.Text = "&Save Entry To File"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(184, 6)
        '
        'menCloseFile
        '
        Me.menCloseFile.Enabled = False
        Me.menCloseFile.Name = "menCloseFile"
        Me.menCloseFile.Size = New System.Drawing.Size(187, 22)
        Me.menCloseFile.Text = "&Close GEDCOM file"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(184, 6)
        '
        'menRecentProjectsTop
        '
        Me.menRecentProjectsTop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menRecentProjects1, Me.menRecentProjects2, Me.menRecentProjects3, Me.menRecentProjects4})
        Me.menRecentProjectsTop.Name = "menRecentProjectsTop"
        Me.menRecentProjectsTop.Size = New System.Drawing.Size(187, 22)
        Me.menRecentProjectsTop.Text = "Recent Projects"
        '
        'menRecentProjects1
        '
        Me.menRecentProjects1.Name = "menRecentProjects1"
        Me.menRecentProjects1.Size = New System.Drawing.Size(158, 22)
        Me.menRecentProjects1.Text = "RecentProjects1"
        Me.menRecentProjects1.Visible = False
        '
        'menRecentProjects2
        '
        Me.menRecentProjects2.Name = "menRecentProjects2"
        Me.menRecentProjects2.Size = New System.Drawing.Size(158, 22)
        Me.menRecentProjects2.Text = "RecentProjects2"
        Me.menRecentProjects2.Visible = False
        '
        'menRecentProjects3
        '
        Me.menRecentProjects3.Name = "menRecentProjects3"
        Me.menRecentProjects3.Size = New System.Drawing.Size(158, 22)
        Me.menRecentProjects3.Text = "RecentProjects3"
        Me.menRecentProjects3.Visible = False
        '
        'menRecentProjects4
        '
        Me.menRecentProjects4.Name = "menRecentProjects4"
        Me.menRecentProjects4.Size = New System.Drawing.Size(158, 22)
        Me.menRecentProjects4.Text = "RecentProjects4"
        Me.menRecentProjects4.Visible = False
        '
        'menRecentFilesTop
        '
        Me.menRecentFilesTop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menRecentFiles1, Me.menRecentFiles2, Me.menRecentFiles3, Me.menRecentFiles4})
        Me.menRecentFilesTop.Name = "menRecentFilesTop"
        Me.menRecentFilesTop.Size = New System.Drawing.Size(187, 22)
        Me.menRecentFilesTop.Text = "Recent Files"
        '
        'menRecentFiles1
        '
        Me.menRecentFiles1.Name = "menRecentFiles1"
        Me.menRecentFiles1.Size = New System.Drawing.Size(139, 22)
        Me.menRecentFiles1.Text = "RecentFiles1"
        Me.menRecentFiles1.Visible = False
        '
        'menRecentFiles2
        '
        Me.menRecentFiles2.Name = "menRecentFiles2"
        Me.menRecentFiles2.Size = New System.Drawing.Size(139, 22)
        Me.menRecentFiles2.Text = "RecentFiles2"
        Me.menRecentFiles2.Visible = False
        '
        'menRecentFiles3
        '
        Me.menRecentFiles3.Name = "menRecentFiles3"
        Me.menRecentFiles3.Size = New System.Drawing.Size(139, 22)
        Me.menRecentFiles3.Text = "RecentFiles3"
        Me.menRecentFiles3.Visible = False
        '
        'menRecentFiles4
        '
        Me.menRecentFiles4.Name = "menRecentFiles4"
        Me.menRecentFiles4.Size = New System.Drawing.Size(139, 22)
        Me.menRecentFiles4.Text = "RecentFiles4"
        Me.menRecentFiles4.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(184, 6)
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(187, 22)
        Me.ExitToolStripMenuItem1.Text = "E&xit"
        '
        'menEdit
        '
        Me.menEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menCut, Me.menCopy, Me.menPaste, Me.menDelete, Me.menSepEdit1, Me.menAddNewUnrelatedIndividualToolStripMenuItem, Me.menAddNewRow, Me.menDeleteNewIndividuals, Me.menSepEdit2, Me.menAddCurrentIndividualToTheEntry, Me.menAddNewParent, Me.menAddNewSpouse, Me.menAddNewSibling, Me.menAddNewChild, Me.ToolStripSeparator7, Me.menRemoveSelectedIndividualFromEntry, Me.menCensusGridMoveUp, Me.menCensusGridMoveDown, Me.menKeyPerson, Me.menCensusFillDown, Me.menFit, Me.menSepEdit3, Me.menAutoText, Me.menAddViewImages, Me.menTemplatedSource, Me.menRepository, Me.menSourceText, Me.menSourceNote, Me.MenSepEdit4, Me.MenClearResetCurrentEntry})
        Me.menEdit.Name = "menEdit"
        Me.menEdit.Size = New System.Drawing.Size(39, 20)
        Me.menEdit.Text = "&Edit"
        '
        'menCut
        '
        Me.menCut.Image = My.Resources.ASResources.cut
        Me.menCut.Name = "menCut"
        Me.menCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.menCut.Size = New System.Drawing.Size(314, 22)
        Me.menCut.Text = "Cu&t"
        '
        'menCopy
        '
        Me.menCopy.Image = My.Resources.ASResources.copy
        Me.menCopy.Name = "menCopy"
        Me.menCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.menCopy.Size = New System.Drawing.Size(314, 22)
        Me.menCopy.Text = "&Copy"
        '
        'menPaste
        '
        Me.menPaste.Image = My.Resources.ASResources.paste
        Me.menPaste.Name = "menPaste"
        Me.menPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.menPaste.Size = New System.Drawing.Size(314, 22)
        Me.menPaste.Text = "&Paste"
        '
        'menDelete
        '
        Me.menDelete.Name = "menDelete"
        Me.menDelete.ShortcutKeyDisplayString = "Del"
        Me.menDelete.Size = New System.Drawing.Size(314, 22)
        Me.menDelete.Text = "&Delete"
        '
        'menSepEdit1
        '
        Me.menSepEdit1.Name = "menSepEdit1"
        Me.menSepEdit1.Size = New System.Drawing.Size(311, 6)
        '
        'menAddNewUnrelatedIndividualToolStripMenuItem
        '
        Me.menAddNewUnrelatedIndividualToolStripMenuItem.Image = My.Resources.ASResources.addperson
        Me.menAddNewUnrelatedIndividualToolStripMenuItem.Name = "menAddNewUnrelatedIndividualToolStripMenuItem"
        Me.menAddNewUnrelatedIndividualToolStripMenuItem.Size = New System.Drawing.Size(314, 22)
        Me.menAddNewUnrelatedIndividualToolStripMenuItem.Text = "&New unrelated individual..."
        '
        'menAddNewRow
        '
        Me.menAddNewRow.Image = My.Resources.ASResources.addunlinked
        Me.menAddNewRow.Name = "menAddNewRow"
        Me.menAddNewRow.Size = New System.Drawing.Size(314, 22)
        Me.menAddNewRow.Text = "Add new row (person not in file)"
        '
        'menDeleteNewIndividuals
        '
        Me.menDeleteNewIndividuals.Name = "menDeleteNewIndividuals"
        Me.menDeleteNewIndividuals.Size = New System.Drawing.Size(314, 22)
        Me.menDeleteNewIndividuals.Text = "Re&view/remove individual data changes..."
        '
        'menSepEdit2
        '
        Me.menSepEdit2.Name = "menSepEdit2"
        Me.menSepEdit2.Size = New System.Drawing.Size(311, 6)
        '
        'menAddCurrentIndividualToTheEntry
        '
        Me.menAddCurrentIndividualToTheEntry.Name = "menAddCurrentIndividualToTheEntry"
        Me.menAddCurrentIndividualToTheEntry.Size = New System.Drawing.Size(314, 22)
        Me.menAddCurrentIndividualToTheEntry.Text = "&Add current individual to the entry"
        '
        'menAddNewParent
        '
        Me.menAddNewParent.Name = "menAddNewParent"
        Me.menAddNewParent.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.menAddNewParent.Size = New System.Drawing.Size(314, 22)
        Me.menAddNewParent.Text = "Add New Parent..."
        '
        'menAddNewSpouse
        '
        Me.menAddNewSpouse.Name = "menAddNewSpouse"
        Me.menAddNewSpouse.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.menAddNewSpouse.Size = New System.Drawing.Size(314, 22)
        Me.menAddNewSpouse.Text = "Add New Spouse..."
        '
        'menAddNewSibling
        '
        Me.menAddNewSibling.Name = "menAddNewSibling"
        Me.menAddNewSibling.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.menAddNewSibling.Size = New System.Drawing.Size(314, 22)
        Me.menAddNewSibling.Text = "Add New Sibling..."
        '
        'menAddNewChild
        '
        Me.menAddNewChild.Name = "menAddNewChild"
        Me.menAddNewChild.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.menAddNewChild.Size = New System.Drawing.Size(314, 22)
        Me.menAddNewChild.Text = "Add New Child..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(311, 6)
        '
        'menRemoveSelectedIndividualFromEntry
        '
        Me.menRemoveSelectedIndividualFromEntry.Image = My.Resources.ASResources.listremove
        Me.menRemoveSelectedIndividualFromEntry.Name = "menRemoveSelectedIndividualFromEntry"
        Me.menRemoveSelectedIndividualFromEntry.Size = New System.Drawing.Size(314, 22)
        Me.menRemoveSelectedIndividualFromEntry.Text = "&Remove selected individual from entry"
        '
        'menCensusGridMoveUp
        '
        Me.menCensusGridMoveUp.Image = My.Resources.ASResources.listmoveup
        Me.menCensusGridMoveUp.Name = "menCensusGridMoveUp"
        Me.menCensusGridMoveUp.Size = New System.Drawing.Size(314, 22)
        Me.menCensusGridMoveUp.Text = "Move selected individual &up in census grid"
        '
        'menCensusGridMoveDown
        '
        Me.menCensusGridMoveDown.Image = My.Resources.ASResources.listmovedown
        Me.menCensusGridMoveDown.Name = "menCensusGridMoveDown"
        Me.menCensusGridMoveDown.Size = New System.Drawing.Size(314, 22)
        Me.menCensusGridMoveDown.Text = "Move selected individual &down in census grid"
        '
        'menKeyPerson
        '
        Me.menKeyPerson.Enabled = False
        Me.menKeyPerson.Image = My.Resources.ASResources.KeyDeselected
        Me.menKeyPerson.Name = "menKeyPerson"
        Me.menKeyPerson.Size = New System.Drawing.Size(314, 22)
        Me.menKeyPerson.Text = "Key Person not selected"
        Me.menKeyPerson.Visible = False
        '
        'menCensusFillDown
        '
        Me.menCensusFillDown.Image = My.Resources.ASResources.FillDownMain
        Me.menCensusFillDown.Name = "menCensusFillDown"
        Me.menCensusFillDown.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.menCensusFillDown.Size = New System.Drawing.Size(314, 22)
        Me.menCensusFillDown.Text = "Fill data &down selected cells"
        Me.menCensusFillDown.Visible = False
        '
        'menFit
        '
        Me.menFit.Name = "menFit"
        Me.menFit.Size = New System.Drawing.Size(314, 22)
        Me.menFit.Text = "&Fit column widths"
        '
        'menSepEdit3
        '
        Me.menSepEdit3.Name = "menSepEdit3"
        Me.menSepEdit3.Size = New System.Drawing.Size(311, 6)
        '
        'menAutoText
        '
        Me.menAutoText.Name = "menAutoText"
        Me.menAutoText.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.menAutoText.Size = New System.Drawing.Size(314, 22)
        Me.menAutoText.Text = "A&uto Text"
        '
        'menAddViewImages
        '
        Me.menAddViewImages.Name = "menAddViewImages"
        Me.menAddViewImages.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.menAddViewImages.Size = New System.Drawing.Size(314, 22)
        Me.menAddViewImages.Text = "Add/View &Images..."
        '
        'menTemplatedSource
        '
        Me.menTemplatedSource.Name = "menTemplatedSource"
        Me.menTemplatedSource.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.menTemplatedSource.Size = New System.Drawing.Size(314, 22)
        Me.menTemplatedSource.Text = "Edit &Templated Source..."
        '
        'menRepository
        '
        Me.menRepository.Name = "menRepository"
        Me.menRepository.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.menRepository.Size = New System.Drawing.Size(314, 22)
        Me.menRepository.Text = "Link a &Repository..."
        '
        'menSourceText
        '
        Me.menSourceText.Name = "menSourceText"
        Me.menSourceText.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.menSourceText.Size = New System.Drawing.Size(314, 22)
        Me.menSourceText.Text = "Edit &Source Text..."
        '
        'menSourceNote
        '
        Me.menSourceNote.Name = "menSourceNote"
        Me.menSourceNote.Size = New System.Drawing.Size(314, 22)
        Me.menSourceNote.Text = "Edit Source Note..."
        '
        'MenSepEdit4
        '
        Me.MenSepEdit4.Name = "MenSepEdit4"
        Me.MenSepEdit4.Size = New System.Drawing.Size(311, 6)
        '
        'MenClearResetCurrentEntry
        '
        Me.MenClearResetCurrentEntry.Name = "MenClearResetCurrentEntry"
        Me.MenClearResetCurrentEntry.Size = New System.Drawing.Size(314, 22)
        Me.MenClearResetCurrentEntry.Text = "Clear/Re&set Current Entry"
        '
        'menView
        '
        Me.menView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menCensus, Me.menBirth, Me.menBaptism, Me.menMarriage, Me.menDeath, Me.menBurial, Me.menMI, Me.menProbate, Me.menAddImagesToExistingSource, Me.menShowAdditionalFieldsDivider, Me.menShowAdditionalFields})
        Me.menView.Name = "menView"
        Me.menView.Size = New System.Drawing.Size(44, 20)
        Me.menView.Text = "&View"
        '
        'menCensus
        '
        Me.menCensus.Image = My.Resources.ASResources.census
        Me.menCensus.Name = "menCensus"
        Me.menCensus.Size = New System.Drawing.Size(238, 22)
        Me.menCensus.Text = "&Census Editor"
        '
        'menBirth
        '
        Me.menBirth.Image = My.Resources.ASResources.birth
        Me.menBirth.Name = "menBirth"
        Me.menBirth.Size = New System.Drawing.Size(238, 22)
        Me.menBirth.Text = "&Birth Editor"
        '
        'menBaptism
        '
        Me.menBaptism.Image = My.Resources.ASResources.christening
        Me.menBaptism.Name = "menBaptism"
        Me.menBaptism.Size = New System.Drawing.Size(238, 22)
        Me.menBaptism.Text = "B&aptism Editor"
        '
        'menMarriage
        '
        Me.menMarriage.Image = My.Resources.ASResources.marriage
        Me.menMarriage.Name = "menMarriage"
        Me.menMarriage.Size = New System.Drawing.Size(238, 22)
        Me.menMarriage.Text = "&Marriage Editor"
        '
        'menDeath
        '
        Me.menDeath.Image = My.Resources.ASResources.death
        Me.menDeath.Name = "menDeath"
        Me.menDeath.Size = New System.Drawing.Size(238, 22)
        Me.menDeath.Text = "&Death Editor"
        '
        'menBurial
        '
        Me.menBurial.Image = My.Resources.ASResources.burial
        Me.menBurial.Name = "menBurial"
        Me.menBurial.Size = New System.Drawing.Size(238, 22)
        Me.menBurial.Text = "B&urial Editor"
        '
        'menMI
        '
        Me.menMI.Image = My.Resources.ASResources.MI
        Me.menMI.Name = "menMI"
        Me.menMI.Size = New System.Drawing.Size(238, 22)
        Me.menMI.Text = "Monumental Inscription Editor"
        '
        'menProbate
        '
        Me.menProbate.Enabled = False
        Me.menProbate.Image = My.Resources.ASResources.willprobate
        Me.menProbate.Name = "menProbate"
        Me.menProbate.Size = New System.Drawing.Size(238, 22)
        Me.menProbate.Text = "Will/Probate Editor"
        '
        'menAddImagesToExistingSource
        '
        Me.menAddImagesToExistingSource.Image = My.Resources.ASResources.Addimage
        Me.menAddImagesToExistingSource.Name = "menAddImagesToExistingSource"
        Me.menAddImagesToExistingSource.Size = New System.Drawing.Size(238, 22)
        Me.menAddImagesToExistingSource.Text = "Add &Images to Existing Sources"
        '
        'menShowAdditionalFieldsDivider
        '
        Me.menShowAdditionalFieldsDivider.Name = "menShowAdditionalFieldsDivider"
        Me.menShowAdditionalFieldsDivider.Size = New System.Drawing.Size(235, 6)
        '
        'menShowAdditionalFields
        '
        Me.menShowAdditionalFields.Name = "menShowAdditionalFields"
        Me.menShowAdditionalFields.Size = New System.Drawing.Size(238, 22)
        Me.menShowAdditionalFields.Text = "&Show parent birth fields"
        '
        'MenTools
        '
        Me.MenTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menAutoTextTemplateEditor, Me.MenCensusTemplateEditor, Me.menSourceTemplateEditor, Me.ToolStripSeparator10, Me.menFlags, Me.menFlagBatchAdd, Me.menSourceConvert, Me.menAddressMerge, Me.ToolStripSeparator5, Me.CustomiseToolStripMenuItem, Me.EditListsMenuItem, Me.ViewLogFilesToolStripMenuItem, Me.menProjectComputerReferences, Me.menOptions, Me.ToolStripSeparator9, Me.BackupExportOptionsToolStripMenuItem, Me.RestoreImportOptionsToolStripMenuItem, Me.menDebugInformation})
        Me.MenTools.Name = "MenTools"
        Me.MenTools.Size = New System.Drawing.Size(47, 20)
        Me.MenTools.Text = "&Tools"
        '
        'menAutoTextTemplateEditor
        '
        Me.menAutoTextTemplateEditor.Name = "menAutoTextTemplateEditor"
        Me.menAutoTextTemplateEditor.Size = New System.Drawing.Size(214, 22)
        Me.menAutoTextTemplateEditor.Text = "&Autotext Template Editor..."
        '
        'MenCensusTemplateEditor
        '
        Me.MenCensusTemplateEditor.Name = "MenCensusTemplateEditor"
        Me.MenCensusTemplateEditor.Size = New System.Drawing.Size(214, 22)
        Me.MenCensusTemplateEditor.Text = "Census &Templates..."
        '
        'menSourceTemplateEditor
        '
        Me.menSourceTemplateEditor.Name = "menSourceTemplateEditor"
        Me.menSourceTemplateEditor.Size = New System.Drawing.Size(214, 22)
        Me.menSourceTemplateEditor.Text = "&Source Template Editor..."
        Me.menSourceTemplateEditor.Visible = False
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(211, 6)
        '
        'menFlags
        '
        Me.menFlags.Name = "menFlags"
        Me.menFlags.Size = New System.Drawing.Size(214, 22)
        Me.menFlags.Text = "&Flag Assignment..."
        '
        'menFlagBatchAdd
        '
        Me.menFlagBatchAdd.Name = "menFlagBatchAdd"
        Me.menFlagBatchAdd.Size = New System.Drawing.Size(214, 22)
        Me.menFlagBatchAdd.Text = "Flag Batch Add..."
        '
        'menSourceConvert
        '
        Me.menSourceConvert.Name = "menSourceConvert"
        Me.menSourceConvert.ShowShortcutKeys = False
        Me.menSourceConvert.Size = New System.Drawing.Size(214, 22)
        Me.menSourceConvert.Text = "Census Source Convert..."
        '
        'menAddressMerge
        '
        Me.menAddressMerge.Name = "menAddressMerge"
        Me.menAddressMerge.Size = New System.Drawing.Size(214, 22)
        Me.menAddressMerge.Text = "Address Merge..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(211, 6)
        '
        'CustomiseToolStripMenuItem
        '
        Me.CustomiseToolStripMenuItem.Name = "CustomiseToolStripMenuItem"
        Me.CustomiseToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.CustomiseToolStripMenuItem.Text = "&Customise..."
        '
        'EditListsMenuItem
        '
        Me.EditListsMenuItem.Name = "EditListsMenuItem"
        Me.EditListsMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.EditListsMenuItem.Text = "Edit &Lists..."
        '
        'ViewLogFilesToolStripMenuItem
        '
        Me.ViewLogFilesToolStripMenuItem.Name = "ViewLogFilesToolStripMenuItem"
        Me.ViewLogFilesToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.ViewLogFilesToolStripMenuItem.Text = "&View Log Files..."
        '
        'menProjectComputerReferences
        '
        Me.menProjectComputerReferences.Name = "menProjectComputerReferences"
        Me.menProjectComputerReferences.Size = New System.Drawing.Size(214, 22)
        Me.menProjectComputerReferences.Text = "&Project Specific Settings..."
        '
        'menOptions
        '
        Me.menOptions.Name = "menOptions"
        Me.menOptions.Size = New System.Drawing.Size(214, 22)
        Me.menOptions.Text = "&Options..."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(211, 6)
        '
        'BackupExportOptionsToolStripMenuItem
        '
        Me.BackupExportOptionsToolStripMenuItem.Name = "BackupExportOptionsToolStripMenuItem"
        Me.BackupExportOptionsToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.BackupExportOptionsToolStripMenuItem.Text = "&Backup A.S. Options..."
        '
        'RestoreImportOptionsToolStripMenuItem
        '
        Me.RestoreImportOptionsToolStripMenuItem.Name = "RestoreImportOptionsToolStripMenuItem"
        Me.RestoreImportOptionsToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.RestoreImportOptionsToolStripMenuItem.Text = "&Restore A.S. Options..."
        '
        'menDebugInformation
        '
        Me.menDebugInformation.Name = "menDebugInformation"
        Me.menDebugInformation.Size = New System.Drawing.Size(214, 22)
        Me.menDebugInformation.Text = "Debug Information..."
        Me.menDebugInformation.Visible = False
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenHelpGettingStarted, Me.MenHelpContents, Me.MenHelpIndex, Me.MenHelpSearch, Me.ToolStripSeparator8, Me.menSupportForum, Me.menYouTube, Me.menSupportEmail, Me.menWelcome, Me.ToolStripSeparator4, Me.menUpdates, Me.menDonate, Me.menBeta, Me.ToolStripSeparator3, Me.MenAbout})
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem1.Text = "&Help"
        '
        'MenHelpGettingStarted
        '
        Me.MenHelpGettingStarted.Name = "MenHelpGettingStarted"
        Me.MenHelpGettingStarted.Size = New System.Drawing.Size(214, 22)
        Me.MenHelpGettingStarted.Text = "&Getting started..."
        '
        'MenHelpContents
        '
        Me.MenHelpContents.Name = "MenHelpContents"
        Me.MenHelpContents.Size = New System.Drawing.Size(214, 22)
        Me.MenHelpContents.Text = "Contents.."
        '
        'MenHelpIndex
        '
        Me.MenHelpIndex.Name = "MenHelpIndex"
        Me.MenHelpIndex.Size = New System.Drawing.Size(214, 22)
        Me.MenHelpIndex.Text = "Index..."
        '
        'MenHelpSearch
        '
        Me.MenHelpSearch.Name = "MenHelpSearch"
        Me.MenHelpSearch.Size = New System.Drawing.Size(214, 22)
        Me.MenHelpSearch.Text = "Search..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(211, 6)
        '
        'menSupportForum
        '
        Me.menSupportForum.Name = "menSupportForum"
        Me.menSupportForum.Size = New System.Drawing.Size(214, 22)
        Me.menSupportForum.Text = "Ancestral Sources &Forum..."
        '
        'menYouTube
        '
        Me.menYouTube.Name = "menYouTube"
        Me.menYouTube.Size = New System.Drawing.Size(214, 22)
        Me.menYouTube.Text = "AS on &YouTube..."
        '
        'menSupportEmail
        '
        Me.menSupportEmail.Name = "menSupportEmail"
        Me.menSupportEmail.Size = New System.Drawing.Size(214, 22)
        Me.menSupportEmail.Text = "&Email Support..."
        '
        'menWelcome
        '
        Me.menWelcome.Name = "menWelcome"
        Me.menWelcome.Size = New System.Drawing.Size(214, 22)
        Me.menWelcome.Text = "Show &Welcome Screen..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(211, 6)
        '
        'menUpdates
        '
        Me.menUpdates.Name = "menUpdates"
        Me.menUpdates.Size = New System.Drawing.Size(214, 22)
        Me.menUpdates.Text = "Check for Updates..."
        '
        'menDonate
        '
        Me.menDonate.Name = "menDonate"
        Me.menDonate.Size = New System.Drawing.Size(214, 22)
        Me.menDonate.Text = "Make a &Donation..."
        '
        'menBeta
        '
        Me.menBeta.Name = "menBeta"
        Me.menBeta.Size = New System.Drawing.Size(214, 22)
        Me.menBeta.Text = "Beta Testing..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(211, 6)
        '
        'MenAbout
        '
        Me.MenAbout.Name = "MenAbout"
        Me.MenAbout.Size = New System.Drawing.Size(214, 22)
        Me.MenAbout.Text = "&About Ancestral Sources..."
        '
        'ContextMenuGrdCensus
        '
        Me.ContextMenuGrdCensus.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuGrdCensus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuGrdCensusDeleteRow})
        Me.ContextMenuGrdCensus.Name = "ContextMenuGrdCensus"
        Me.ContextMenuGrdCensus.Size = New System.Drawing.Size(216, 26)
        '
        'ContextMenuGrdCensusDeleteRow
        '
        Me.ContextMenuGrdCensusDeleteRow.Name = "ContextMenuGrdCensusDeleteRow"
        Me.ContextMenuGrdCensusDeleteRow.Size = New System.Drawing.Size(215, 22)
        Me.ContextMenuGrdCensusDeleteRow.Tag = ""
        Me.ContextMenuGrdCensusDeleteRow.Text = "Remove from census entry"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.SaveToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.NewUnrelatedIndividualToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(204, 6)
        '
        'NewUnrelatedIndividualToolStripMenuItem
        '
        Me.NewUnrelatedIndividualToolStripMenuItem.Name = "NewUnrelatedIndividualToolStripMenuItem"
        Me.NewUnrelatedIndividualToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.NewUnrelatedIndividualToolStripMenuItem.Text = "New Unrelated Individual"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'aToolTip
        '
        Me.aToolTip.AutoPopDelay = 20000
        Me.aToolTip.InitialDelay = 500
        Me.aToolTip.ReshowDelay = 100
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.FileName = "OpenFileDialog1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(23, 36)
        Me.ToolStripButton10.Text = "ToolStripButton10"
        '
        'ToolStripProgressBar2
        '
        Me.ToolStripProgressBar2.Name = "ToolStripProgressBar2"
        Me.ToolStripProgressBar2.Size = New System.Drawing.Size(100, 16)
        '
        'ContextMenuIndividualSelect
        '
        Me.ContextMenuIndividualSelect.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuIndividualSelect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuIndividualIndividual, Me.ContextMenuIndividualFather, Me.ContextMenuIndividualMother, Me.ContextMenuIndividualSpouse})
        Me.ContextMenuIndividualSelect.Name = "ContextMenuIndividualSelect"
        Me.ContextMenuIndividualSelect.ShowImageMargin = False
        Me.ContextMenuIndividualSelect.Size = New System.Drawing.Size(102, 92)
        '
        'ContextMenuIndividualIndividual
        '
        Me.ContextMenuIndividualIndividual.Name = "ContextMenuIndividualIndividual"
        Me.ContextMenuIndividualIndividual.Size = New System.Drawing.Size(101, 22)
        Me.ContextMenuIndividualIndividual.Text = "&Individual"
        '
        'ContextMenuIndividualFather
        '
        Me.ContextMenuIndividualFather.Name = "ContextMenuIndividualFather"
        Me.ContextMenuIndividualFather.Size = New System.Drawing.Size(101, 22)
        Me.ContextMenuIndividualFather.Text = "&Father"
        '
        'ContextMenuIndividualMother
        '
        Me.ContextMenuIndividualMother.Name = "ContextMenuIndividualMother"
        Me.ContextMenuIndividualMother.Size = New System.Drawing.Size(101, 22)
        Me.ContextMenuIndividualMother.Text = "&Mother"
        '
        'ContextMenuIndividualSpouse
        '
        Me.ContextMenuIndividualSpouse.Name = "ContextMenuIndividualSpouse"
        Me.ContextMenuIndividualSpouse.Size = New System.Drawing.Size(101, 22)
        Me.ContextMenuIndividualSpouse.Text = "&Spouse"
        '
        'ContextMenuAutoText
        '
        Me.ContextMenuAutoText.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuAutoText.Name = "ContextMenuAutoText"
        Me.ContextMenuAutoText.Size = New System.Drawing.Size(61, 4)
        '
        'ErrEntryDate
        '
        Me.ErrEntryDate.ContainerControl = Me.SpltMain
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(956, 622)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(99998, 99941)
        Me.MinimumSize = New System.Drawing.Size(800, 558)
        Me.Name = "frmMain"
        Me.Text = "frmMain"
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.StatMain.ResumeLayout(False)
        Me.StatMain.PerformLayout()
        Me.SpltMain.Panel1.ResumeLayout(False)
        Me.SpltMain.Panel2.ResumeLayout(False)
        Me.SpltMain.Panel2.PerformLayout()
        CType(Me.SpltMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpltMain.ResumeLayout(False)
        Me.SpltMainLeft.Panel1.ResumeLayout(False)
        Me.SpltMainLeft.Panel2.ResumeLayout(False)
        CType(Me.SpltMainLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpltMainLeft.ResumeLayout(False)
        Me.PanBMDMain.ResumeLayout(False)
        Me.TabMainDetails.ResumeLayout(False)
        Me.TabMainTab.ResumeLayout(False)
        Me.TabResidence.ResumeLayout(False)
        Me.TabResidence.PerformLayout()
        Me.TabParents.ResumeLayout(False)
        Me.TabReference.ResumeLayout(False)
        Me.PanCensusMain.ResumeLayout(False)
        Me.PanSource.ResumeLayout(False)
        Me.PanSource.PerformLayout()
        CType(Me.GrdCensus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanImages.ResumeLayout(False)
        Me.PanImages.PerformLayout()
        CType(Me.PicImage2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImage1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanCensusDate.ResumeLayout(False)
        Me.PanCensusDate.PerformLayout()
        Me.PanEditMain.ResumeLayout(False)
        Me.PanEditSource.ResumeLayout(False)
        Me.PanEditSource.PerformLayout()
        Me.PanEditFilter.ResumeLayout(False)
        Me.PanEditFilter.PerformLayout()
        Me.PanEditFactsList.ResumeLayout(False)
        Me.PanProbateMIMain.ResumeLayout(False)
        Me.SpltSourceTextNote.Panel1.ResumeLayout(False)
        Me.SpltSourceTextNote.Panel1.PerformLayout()
        Me.SpltSourceTextNote.Panel2.ResumeLayout(False)
        Me.SpltSourceTextNote.Panel2.PerformLayout()
        CType(Me.SpltSourceTextNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpltSourceTextNote.ResumeLayout(False)
        Me.SpltIndividuals.Panel1.ResumeLayout(False)
        Me.SpltIndividuals.Panel1.PerformLayout()
        Me.SpltIndividuals.Panel2.ResumeLayout(False)
        CType(Me.SpltIndividuals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpltIndividuals.ResumeLayout(False)
        Me.SplitIndividual.Panel1.ResumeLayout(False)
        Me.SplitIndividual.Panel1.PerformLayout()
        Me.SplitIndividual.Panel2.ResumeLayout(False)
        CType(Me.SplitIndividual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitIndividual.ResumeLayout(False)
        Me.PanCensusBMD.ResumeLayout(False)
        Me.PanCensusBMD.PerformLayout()
        Me.SpltFamily.Panel1.ResumeLayout(False)
        Me.SpltFamily.Panel2.ResumeLayout(False)
        CType(Me.SpltFamily, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpltFamily.ResumeLayout(False)
        Me.PanSiblings.ResumeLayout(False)
        Me.PanSiblings.PerformLayout()
        Me.PanSpouses.ResumeLayout(False)
        Me.PanSpouses.PerformLayout()
        Me.PanParents.ResumeLayout(False)
        Me.PanParents.PerformLayout()
        Me.PanChildren.ResumeLayout(False)
        Me.PanChildren.PerformLayout()
        Me.tstMainToolbar.ResumeLayout(False)
        Me.tstMainToolbar.PerformLayout()
        Me.MenuStripTop.ResumeLayout(False)
        Me.MenuStripTop.PerformLayout()
        Me.ContextMenuGrdCensus.ResumeLayout(False)
        Me.ContextMenuIndividualSelect.ResumeLayout(False)
        CType(Me.ErrEntryDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
