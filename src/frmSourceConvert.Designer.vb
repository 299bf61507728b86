Partial Class frmSourceConvert
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSourceConvert))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.panSave = New System.Windows.Forms.Panel
        Me.picHelp = New System.Windows.Forms.PictureBox
        Me.lblNoWorkToDo = New System.Windows.Forms.Label
        Me.lblSourceConverted = New System.Windows.Forms.Label
        Me.chkAutoNextSource = New System.Windows.Forms.CheckBox
        Me.cmdConfirm = New clsExtendedButton
        Me.spltTop = New clsExtendedSplitContainer
        Me.conFilter = New ASSourcePicker
        Me.ContextMenuCensusIndividuals = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TimSave = New System.Windows.Forms.Timer(Me.components)
        Me.spltBottom = New clsExtendedSplitContainer
        Me.panDatePlaceAddress = New System.Windows.Forms.Panel
        Me.lblSourceTemplate = New System.Windows.Forms.Label
        Me.lnkSourceTemplate = New System.Windows.Forms.LinkLabel
        Me.lblSourceImage = New System.Windows.Forms.Label
        Me.lnkImages = New System.Windows.Forms.LinkLabel
        Me.conPlaceAddress = New ASPlaceAddressControl
        Me.txtDate = New clsExtendedTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.panBeforeAfter = New System.Windows.Forms.Panel
        Me.txtAfterGrid = New clsExtendedTextBox
        Me.txtPreGrid = New clsExtendedTextBox
        Me.lblBeforeGrid = New System.Windows.Forms.Label
        Me.lblAfterGrid = New System.Windows.Forms.Label
        Me.txtOther = New clsExtendedTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ddlAutoTemplate = New clsExtendedComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lvwPeople = New System.Windows.Forms.ListView
        Me.colName = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colAge = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colID = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colConfidence = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbCut = New System.Windows.Forms.ToolStripButton
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbPaste = New System.Windows.Forms.ToolStripButton
        Me.tssInsertHeaders = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmGedcomCensusInsert = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbUndo = New System.Windows.Forms.ToolStripButton
        Me.tsbRedo = New System.Windows.Forms.ToolStripButton
        Me.tsbLeft = New System.Windows.Forms.ToolStripButton
        Me.tsbRight = New System.Windows.Forms.ToolStripButton
        Me.tsbLeftSplit = New System.Windows.Forms.ToolStripButton
        Me.tsbRightSplit = New System.Windows.Forms.ToolStripButton
        Me.tsbInsertColumn = New System.Windows.Forms.ToolStripButton
        Me.tsbDeleteColumn = New System.Windows.Forms.ToolStripButton
        Me.tsbFillDown = New System.Windows.Forms.ToolStripButton
        Me.tsbFillRight = New System.Windows.Forms.ToolStripButton
        Me.txtRefID = New clsExtendedTextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ddlCensus = New clsExtendedComboBox
        Me.lblcensus = New System.Windows.Forms.Label
        Me.GrdCensus = New ASDataGridView
        Me.TabSourceText = New clsExtendedTabControl
        Me.TabOriginal = New System.Windows.Forms.TabPage
        Me.cmdScan = New clsExtendedButton
        Me.lnkPlainText = New System.Windows.Forms.LinkLabel
        Me.txtOriginal = New clsExtendedTextBox
        Me.TabRTF = New System.Windows.Forms.TabPage
        Me.PanRTFHolder = New System.Windows.Forms.Panel
        Me.conRTF = New ASRichText
        Me.cmdFit = New clsExtendedButton
        Me.chkAuto = New System.Windows.Forms.CheckBox
        Me.lnkText = New System.Windows.Forms.LinkLabel
        Me.ContextMenuColumnHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menNameColumn = New System.Windows.Forms.ToolStripMenuItem
        Me.MenFillGender = New System.Windows.Forms.ToolStripMenuItem
        Me.panSave.SuspendLayout()
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spltTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spltTop.Panel1.SuspendLayout()
        Me.spltTop.Panel2.SuspendLayout()
        Me.spltTop.SuspendLayout()
        CType(Me.spltBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spltBottom.Panel1.SuspendLayout()
        Me.spltBottom.Panel2.SuspendLayout()
        Me.spltBottom.SuspendLayout()
        Me.panDatePlaceAddress.SuspendLayout()
        Me.panBeforeAfter.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.GrdCensus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSourceText.SuspendLayout()
        Me.TabOriginal.SuspendLayout()
        Me.TabRTF.SuspendLayout()
        Me.PanRTFHolder.SuspendLayout()
        Me.ContextMenuColumnHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'panSave
        '
        Me.panSave.Controls.Add(Me.picHelp)
        Me.panSave.Controls.Add(Me.lblNoWorkToDo)
        Me.panSave.Controls.Add(Me.lblSourceConverted)
        Me.panSave.Controls.Add(Me.chkAutoNextSource)
        Me.panSave.Controls.Add(Me.cmdConfirm)
        Me.panSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSave.Location = New System.Drawing.Point(0, 0)
        Me.panSave.Margin = New System.Windows.Forms.Padding(2)
        Me.panSave.Name = "panSave"
        Me.panSave.Size = New System.Drawing.Size(365, 143)
        Me.panSave.TabIndex = 31
        '
        'picHelp
        '
        Me.picHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picHelp.Image = My.Resources.ASResources.help
        Me.picHelp.Location = New System.Drawing.Point(328, 4)
        Me.picHelp.Name = "picHelp"
        Me.picHelp.Size = New System.Drawing.Size(28, 28)
        Me.picHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHelp.TabIndex = 28
        Me.picHelp.TabStop = False
        '
        'lblNoWorkToDo
        '
        Me.lblNoWorkToDo.AutoSize = True
        Me.lblNoWorkToDo.Location = New System.Drawing.Point(16, 10)
        Me.lblNoWorkToDo.Name = "lblNoWorkToDo"
        Me.lblNoWorkToDo.Size = New System.Drawing.Size(127, 13)
        Me.lblNoWorkToDo.TabIndex = 27
        Me.lblNoWorkToDo.Text = "No conversion necessary"
        Me.lblNoWorkToDo.Visible = False
        '
        'lblSourceConverted
        '
        Me.lblSourceConverted.AutoSize = True
        Me.lblSourceConverted.Location = New System.Drawing.Point(173, 11)
        Me.lblSourceConverted.Name = "lblSourceConverted"
        Me.lblSourceConverted.Size = New System.Drawing.Size(93, 13)
        Me.lblSourceConverted.TabIndex = 26
        Me.lblSourceConverted.Text = "Source Converted"
        Me.lblSourceConverted.Visible = False
        '
        'chkAutoNextSource
        '
        Me.chkAutoNextSource.AutoSize = True
        Me.chkAutoNextSource.Checked = True
        Me.chkAutoNextSource.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoNextSource.Location = New System.Drawing.Point(86, 10)
        Me.chkAutoNextSource.Name = "chkAutoNextSource"
        Me.chkAutoNextSource.Size = New System.Drawing.Size(85, 17)
        Me.chkAutoNextSource.TabIndex = 3
        Me.chkAutoNextSource.Text = "Next Source"
        Me.chkAutoNextSource.UseVisualStyleBackColor = True
        '
        'cmdConfirm
        '
        Me.cmdConfirm.Location = New System.Drawing.Point(9, 4)
        Me.cmdConfirm.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdConfirm.Name = "cmdConfirm"
        Me.cmdConfirm.Size = New System.Drawing.Size(56, 27)
        Me.cmdConfirm.TabIndex = 0
        Me.cmdConfirm.Text = "Save"
        Me.cmdConfirm.UseVisualStyleBackColor = True
        '
        'spltTop
        '
        Me.spltTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.spltTop.Location = New System.Drawing.Point(0, 0)
        Me.spltTop.Name = "spltTop"
        '
        'spltTop.Panel1
        '
        Me.spltTop.Panel1.Controls.Add(Me.conFilter)
        '
        'spltTop.Panel2
        '
        Me.spltTop.Panel2.Controls.Add(Me.panSave)
        Me.spltTop.Size = New System.Drawing.Size(818, 145)
        Me.spltTop.SplitterDistance = 447
        Me.spltTop.TabIndex = 20
        '
        'conFilter
        '
        Me.conFilter.AllowExpandContract = True
        Me.conFilter.AllowSourceTypeChange = True
        Me.conFilter.ExpandedView = True
        Me.conFilter.Location = New System.Drawing.Point(0, 0)
        Me.conFilter.Margin = New System.Windows.Forms.Padding(4)
        Me.conFilter.Name = "conFilter"
        Me.conFilter.SelectedRecordType = "00"
        Me.conFilter.ShowAllSourcesOption = True
        Me.conFilter.ShowGenericSourceOption = True
        Me.conFilter.ShowPlainTextOption = True
        Me.conFilter.Size = New System.Drawing.Size(504, 138)
        Me.conFilter.TabIndex = 0
        '
        'ContextMenuCensusIndividuals
        '
        Me.ContextMenuCensusIndividuals.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuCensusIndividuals.Name = "ContextMenuCensusIndividuals"
        Me.ContextMenuCensusIndividuals.Size = New System.Drawing.Size(61, 4)
        '
        'TimSave
        '
        Me.TimSave.Interval = 3000
        '
        'spltBottom
        '
        Me.spltBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.spltBottom.Location = New System.Drawing.Point(0, 141)
        Me.spltBottom.Name = "spltBottom"
        Me.spltBottom.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spltBottom.Panel1
        '
        Me.spltBottom.Panel1.Controls.Add(Me.panDatePlaceAddress)
        Me.spltBottom.Panel1.Controls.Add(Me.panBeforeAfter)
        Me.spltBottom.Panel1.Controls.Add(Me.txtOther)
        Me.spltBottom.Panel1.Controls.Add(Me.Label2)
        Me.spltBottom.Panel1.Controls.Add(Me.ddlAutoTemplate)
        Me.spltBottom.Panel1.Controls.Add(Me.Label1)
        Me.spltBottom.Panel1.Controls.Add(Me.lvwPeople)
        Me.spltBottom.Panel1.Controls.Add(Me.ToolStrip1)
        Me.spltBottom.Panel1.Controls.Add(Me.txtRefID)
        Me.spltBottom.Panel1.Controls.Add(Me.Label7)
        Me.spltBottom.Panel1.Controls.Add(Me.ddlCensus)
        Me.spltBottom.Panel1.Controls.Add(Me.lblcensus)
        Me.spltBottom.Panel1.Controls.Add(Me.GrdCensus)
        '
        'spltBottom.Panel2
        '
        Me.spltBottom.Panel2.Controls.Add(Me.TabSourceText)
        Me.spltBottom.Size = New System.Drawing.Size(821, 420)
        Me.spltBottom.SplitterDistance = 272
        Me.spltBottom.TabIndex = 16
        '
        'panDatePlaceAddress
        '
        Me.panDatePlaceAddress.Controls.Add(Me.lblSourceTemplate)
        Me.panDatePlaceAddress.Controls.Add(Me.lnkSourceTemplate)
        Me.panDatePlaceAddress.Controls.Add(Me.lblSourceImage)
        Me.panDatePlaceAddress.Controls.Add(Me.lnkImages)
        Me.panDatePlaceAddress.Controls.Add(Me.conPlaceAddress)
        Me.panDatePlaceAddress.Controls.Add(Me.txtDate)
        Me.panDatePlaceAddress.Controls.Add(Me.Label3)
        Me.panDatePlaceAddress.Location = New System.Drawing.Point(444, 3)
        Me.panDatePlaceAddress.Name = "panDatePlaceAddress"
        Me.panDatePlaceAddress.Size = New System.Drawing.Size(373, 138)
        Me.panDatePlaceAddress.TabIndex = 19
        '
        'lblSourceTemplate
        '
        Me.lblSourceTemplate.AutoSize = True
        Me.lblSourceTemplate.Location = New System.Drawing.Point(7, 116)
        Me.lblSourceTemplate.Name = "lblSourceTemplate"
        Me.lblSourceTemplate.Size = New System.Drawing.Size(91, 13)
        Me.lblSourceTemplate.TabIndex = 10
        Me.lblSourceTemplate.Text = "Source Template:"
        '
        'lnkSourceTemplate
        '
        Me.lnkSourceTemplate.AutoSize = True
        Me.lnkSourceTemplate.Location = New System.Drawing.Point(102, 116)
        Me.lnkSourceTemplate.Name = "lnkSourceTemplate"
        Me.lnkSourceTemplate.Size = New System.Drawing.Size(109, 13)
        Me.lnkSourceTemplate.TabIndex = 9
        Me.lnkSourceTemplate.TabStop = True
        Me.lnkSourceTemplate.Text = "Edit Source Template"
        Me.lnkSourceTemplate.Visible = False
        '
        'lblSourceImage
        '
        Me.lblSourceImage.AutoSize = True
        Me.lblSourceImage.Location = New System.Drawing.Point(7, 96)
        Me.lblSourceImage.Name = "lblSourceImage"
        Me.lblSourceImage.Size = New System.Drawing.Size(81, 13)
        Me.lblSourceImage.TabIndex = 8
        Me.lblSourceImage.Text = "Source Images:"
        '
        'lnkImages
        '
        Me.lnkImages.AutoSize = True
        Me.lnkImages.Enabled = False
        Me.lnkImages.Location = New System.Drawing.Point(102, 96)
        Me.lnkImages.Name = "lnkImages"
        Me.lnkImages.Size = New System.Drawing.Size(58, 13)
        Me.lnkImages.TabIndex = 7
        Me.lnkImages.TabStop = True
        Me.lnkImages.Text = "No Images"
        '
        'conPlaceAddress
        '
        Me.conPlaceAddress.ChurchChecked = False
        Me.conPlaceAddress.ChurchOnlyButton = False
        Me.conPlaceAddress.IndentedFields = False
        Me.conPlaceAddress.Location = New System.Drawing.Point(2, 31)
        Me.conPlaceAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.conPlaceAddress.Name = "conPlaceAddress"
        Me.conPlaceAddress.Size = New System.Drawing.Size(376, 58)
        Me.conPlaceAddress.TabIndex = 6
        '
        'txtDate
        '
        Me.txtDate.AllowAccents = True
        Me.txtDate.Location = New System.Drawing.Point(45, 6)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(202, 20)
        Me.txtDate.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Date:"
        '
        'panBeforeAfter
        '
        Me.panBeforeAfter.Controls.Add(Me.txtAfterGrid)
        Me.panBeforeAfter.Controls.Add(Me.txtPreGrid)
        Me.panBeforeAfter.Controls.Add(Me.lblBeforeGrid)
        Me.panBeforeAfter.Controls.Add(Me.lblAfterGrid)
        Me.panBeforeAfter.Location = New System.Drawing.Point(0, 218)
        Me.panBeforeAfter.Name = "panBeforeAfter"
        Me.panBeforeAfter.Size = New System.Drawing.Size(813, 49)
        Me.panBeforeAfter.TabIndex = 30
        '
        'txtAfterGrid
        '
        Me.txtAfterGrid.AllowAccents = True
        Me.txtAfterGrid.Location = New System.Drawing.Point(484, 8)
        Me.txtAfterGrid.Multiline = True
        Me.txtAfterGrid.Name = "txtAfterGrid"
        Me.txtAfterGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAfterGrid.Size = New System.Drawing.Size(308, 31)
        Me.txtAfterGrid.TabIndex = 16
        '
        'txtPreGrid
        '
        Me.txtPreGrid.AllowAccents = True
        Me.txtPreGrid.Location = New System.Drawing.Point(75, 8)
        Me.txtPreGrid.Multiline = True
        Me.txtPreGrid.Name = "txtPreGrid"
        Me.txtPreGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPreGrid.Size = New System.Drawing.Size(357, 31)
        Me.txtPreGrid.TabIndex = 15
        '
        'lblBeforeGrid
        '
        Me.lblBeforeGrid.Location = New System.Drawing.Point(0, 8)
        Me.lblBeforeGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBeforeGrid.Name = "lblBeforeGrid"
        Me.lblBeforeGrid.Size = New System.Drawing.Size(65, 31)
        Me.lblBeforeGrid.TabIndex = 17
        Me.lblBeforeGrid.Text = "Text Before Grid:"
        Me.lblBeforeGrid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAfterGrid
        '
        Me.lblAfterGrid.Location = New System.Drawing.Point(419, 8)
        Me.lblAfterGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAfterGrid.Name = "lblAfterGrid"
        Me.lblAfterGrid.Size = New System.Drawing.Size(65, 31)
        Me.lblAfterGrid.TabIndex = 18
        Me.lblAfterGrid.Text = "Text After Grid:"
        Me.lblAfterGrid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOther
        '
        Me.txtOther.AllowAccents = True
        Me.txtOther.Location = New System.Drawing.Point(53, 88)
        Me.txtOther.Name = "txtOther"
        Me.txtOther.Size = New System.Drawing.Size(237, 20)
        Me.txtOther.TabIndex = 28
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Other:"
        '
        'ddlAutoTemplate
        '
        Me.ddlAutoTemplate.AutoComplete = False
        Me.ddlAutoTemplate.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlAutoTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlAutoTemplate.FormattingEnabled = True
        Me.ddlAutoTemplate.Location = New System.Drawing.Point(53, 9)
        Me.ddlAutoTemplate.Name = "ddlAutoTemplate"
        Me.ddlAutoTemplate.Size = New System.Drawing.Size(307, 21)
        Me.ddlAutoTemplate.TabIndex = 26
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Auto:"
        '
        'lvwPeople
        '
        Me.lvwPeople.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwPeople.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colAge, Me.colID, Me.colConfidence})
        Me.lvwPeople.HideSelection = False
        Me.lvwPeople.Location = New System.Drawing.Point(385, 9)
        Me.lvwPeople.MultiSelect = False
        Me.lvwPeople.Name = "lvwPeople"
        Me.lvwPeople.Size = New System.Drawing.Size(19, 30)
        Me.lvwPeople.TabIndex = 24
        Me.lvwPeople.UseCompatibleStateImageBehavior = False
        Me.lvwPeople.View = System.Windows.Forms.View.Details
        Me.lvwPeople.Visible = False
        '
        'colName
        '
        Me.colName.Text = "Name"
        '
        'colAge
        '
        Me.colAge.Text = "Age"
        '
        'colID
        '
        Me.colID.Text = "ID"
        '
        'colConfidence
        '
        Me.colConfidence.Text = "Confidence"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCut, Me.tsbCopy, Me.tsbPaste, Me.tssInsertHeaders, Me.tsbUndo, Me.tsbRedo, Me.tsbLeft, Me.tsbRight, Me.tsbLeftSplit, Me.tsbRightSplit, Me.tsbInsertColumn, Me.tsbDeleteColumn, Me.tsbFillDown, Me.tsbFillRight})
        Me.ToolStrip1.Location = New System.Drawing.Point(4, 114)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(422, 27)
        Me.ToolStrip1.TabIndex = 23
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbCut
        '
        Me.tsbCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCut.Image = My.Resources.ASRTFButtons.imgcut
        Me.tsbCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCut.Name = "tsbCut"
        Me.tsbCut.Size = New System.Drawing.Size(24, 24)
        Me.tsbCut.Text = "ToolStripButton2"
        Me.tsbCut.ToolTipText = "Cut selected cell data"
        '
        'tsbCopy
        '
        Me.tsbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopy.Image = My.Resources.ASRTFButtons.imgcopy
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(24, 24)
        Me.tsbCopy.Text = "ToolStripButton3"
        Me.tsbCopy.ToolTipText = "Copy selected cell data"
        '
        'tsbPaste
        '
        Me.tsbPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPaste.Image = My.Resources.ASRTFButtons.imgpaste
        Me.tsbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPaste.Name = "tsbPaste"
        Me.tsbPaste.Size = New System.Drawing.Size(24, 24)
        Me.tsbPaste.Text = "ToolStripButton1"
        Me.tsbPaste.ToolTipText = "Paste selected data"
        '
        'tssInsertHeaders
        '
        Me.tssInsertHeaders.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssInsertHeaders.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmGedcomCensusInsert})
        Me.tssInsertHeaders.Image = CType(resources.GetObject("tssInsertHeaders.Image"), System.Drawing.Image)
        Me.tssInsertHeaders.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssInsertHeaders.Name = "tssInsertHeaders"
        Me.tssInsertHeaders.Size = New System.Drawing.Size(98, 24)
        Me.tssInsertHeaders.Text = "Insert Headers"
        Me.tssInsertHeaders.ToolTipText = "Insert census headers"
        '
        'tsmGedcomCensusInsert
        '
        Me.tsmGedcomCensusInsert.Name = "tsmGedcomCensusInsert"
        Me.tsmGedcomCensusInsert.Size = New System.Drawing.Size(131, 22)
        Me.tsmGedcomCensusInsert.Text = "GC Header"
        '
        'tsbUndo
        '
        Me.tsbUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUndo.Image = My.Resources.ASRTFButtons.imgUndo
        Me.tsbUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUndo.Name = "tsbUndo"
        Me.tsbUndo.Size = New System.Drawing.Size(24, 24)
        Me.tsbUndo.Text = "Undo"
        Me.tsbUndo.ToolTipText = "Undo changes"
        '
        'tsbRedo
        '
        Me.tsbRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRedo.Image = My.Resources.ASRTFButtons.imgRedo
        Me.tsbRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRedo.Name = "tsbRedo"
        Me.tsbRedo.Size = New System.Drawing.Size(24, 24)
        Me.tsbRedo.Text = "Redo"
        Me.tsbRedo.ToolTipText = "Redo changes"
        '
        'tsbLeft
        '
        Me.tsbLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLeft.Image = My.Resources.ASResources.LeftArrow
        Me.tsbLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLeft.Name = "tsbLeft"
        Me.tsbLeft.Size = New System.Drawing.Size(24, 24)
        Me.tsbLeft.Text = "<-"
        Me.tsbLeft.ToolTipText = "Move selected cell data to the left"
        '
        'tsbRight
        '
        Me.tsbRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRight.Image = My.Resources.ASResources.RightArrow
        Me.tsbRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRight.Name = "tsbRight"
        Me.tsbRight.Size = New System.Drawing.Size(24, 24)
        Me.tsbRight.Text = "->"
        Me.tsbRight.ToolTipText = "Move selected cell data to the right"
        '
        'tsbLeftSplit
        '
        Me.tsbLeftSplit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLeftSplit.Image = My.Resources.ASResources.LeftArrowSplit
        Me.tsbLeftSplit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLeftSplit.Name = "tsbLeftSplit"
        Me.tsbLeftSplit.Size = New System.Drawing.Size(24, 24)
        Me.tsbLeftSplit.Text = "<-S"
        Me.tsbLeftSplit.ToolTipText = "Split text in selected cell moving text before cursor to the left"
        '
        'tsbRightSplit
        '
        Me.tsbRightSplit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRightSplit.Image = My.Resources.ASResources.RightArrowSplit
        Me.tsbRightSplit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRightSplit.Name = "tsbRightSplit"
        Me.tsbRightSplit.Size = New System.Drawing.Size(24, 24)
        Me.tsbRightSplit.Text = "S->"
        Me.tsbRightSplit.ToolTipText = "Split text in selected cell moving text after cursor to the right"
        '
        'tsbInsertColumn
        '
        Me.tsbInsertColumn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInsertColumn.Image = My.Resources.ASResources.InsertColumn
        Me.tsbInsertColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInsertColumn.Name = "tsbInsertColumn"
        Me.tsbInsertColumn.Size = New System.Drawing.Size(24, 24)
        Me.tsbInsertColumn.Text = "I"
        Me.tsbInsertColumn.ToolTipText = "Insert new column or row"
        '
        'tsbDeleteColumn
        '
        Me.tsbDeleteColumn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteColumn.Image = My.Resources.ASResources.DeleteColumn
        Me.tsbDeleteColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteColumn.Name = "tsbDeleteColumn"
        Me.tsbDeleteColumn.Size = New System.Drawing.Size(24, 24)
        Me.tsbDeleteColumn.Text = "D"
        Me.tsbDeleteColumn.ToolTipText = "Delete selected column or row"
        '
        'tsbFillDown
        '
        Me.tsbFillDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFillDown.Image = My.Resources.ASResources.FillDown
        Me.tsbFillDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFillDown.Name = "tsbFillDown"
        Me.tsbFillDown.Size = New System.Drawing.Size(24, 24)
        Me.tsbFillDown.Text = "Fv"
        Me.tsbFillDown.ToolTipText = "Fill the top selected cell down the selected column"
        '
        'tsbFillRight
        '
        Me.tsbFillRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFillRight.Image = My.Resources.ASResources.FillRight
        Me.tsbFillRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFillRight.Name = "tsbFillRight"
        Me.tsbFillRight.Size = New System.Drawing.Size(24, 24)
        Me.tsbFillRight.Text = "F->"
        Me.tsbFillRight.ToolTipText = "Fill the left-most selected cell right across the selected cells"
        '
        'txtRefID
        '
        Me.txtRefID.AllowAccents = True
        Me.txtRefID.Location = New System.Drawing.Point(53, 62)
        Me.txtRefID.Name = "txtRefID"
        Me.txtRefID.Size = New System.Drawing.Size(237, 20)
        Me.txtRefID.TabIndex = 22
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 65)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Ref Id:"
        '
        'ddlCensus
        '
        Me.ddlCensus.AutoComplete = False
        Me.ddlCensus.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlCensus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCensus.FormattingEnabled = True
        Me.ddlCensus.Location = New System.Drawing.Point(53, 36)
        Me.ddlCensus.Name = "ddlCensus"
        Me.ddlCensus.Size = New System.Drawing.Size(237, 21)
        Me.ddlCensus.TabIndex = 20
        '
        'lblcensus
        '
        Me.lblcensus.AutoSize = True
        Me.lblcensus.Location = New System.Drawing.Point(8, 39)
        Me.lblcensus.Name = "lblcensus"
        Me.lblcensus.Size = New System.Drawing.Size(45, 13)
        Me.lblcensus.TabIndex = 19
        Me.lblcensus.Text = "Census:"
        '
        'GrdCensus
        '
        Me.GrdCensus.AllowUserToOrderColumns = True
        Me.GrdCensus.AllowUserToResizeRows = False
        Me.GrdCensus.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.GrdCensus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GrdCensus.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.GrdCensus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrdCensus.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.GrdCensus.EnableHeadersVisualStyles = False
        Me.GrdCensus.Location = New System.Drawing.Point(3, 144)
        Me.GrdCensus.Name = "GrdCensus"
        Me.GrdCensus.RowHeadersWidth = 51
        Me.GrdCensus.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.GrdCensus.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.ColumnHeaderSelect
        Me.GrdCensus.ShowEditingIcon = False
        Me.GrdCensus.ShowRowErrors = False
        Me.GrdCensus.Size = New System.Drawing.Size(807, 107)
        Me.GrdCensus.TabIndex = 13
        '
        'TabSourceText
        '
        Me.TabSourceText.Controls.Add(Me.TabOriginal)
        Me.TabSourceText.Controls.Add(Me.TabRTF)
        Me.TabSourceText.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabSourceText.Location = New System.Drawing.Point(0, 0)
        Me.TabSourceText.Name = "TabSourceText"
        Me.TabSourceText.SelectedIndex = 0
        Me.TabSourceText.Size = New System.Drawing.Size(819, 142)
        Me.TabSourceText.TabIndex = 15
        '
        'TabOriginal
        '
        Me.TabOriginal.Controls.Add(Me.cmdScan)
        Me.TabOriginal.Controls.Add(Me.lnkPlainText)
        Me.TabOriginal.Controls.Add(Me.txtOriginal)
        Me.TabOriginal.Location = New System.Drawing.Point(4, 22)
        Me.TabOriginal.Name = "TabOriginal"
        Me.TabOriginal.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOriginal.Size = New System.Drawing.Size(811, 116)
        Me.TabOriginal.TabIndex = 0
        Me.TabOriginal.Text = "Original Source Text"
        Me.TabOriginal.UseVisualStyleBackColor = True
        '
        'cmdScan
        '
        Me.cmdScan.AutoSize = True
        Me.cmdScan.Location = New System.Drawing.Point(2, 20)
        Me.cmdScan.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdScan.Name = "cmdScan"
        Me.cmdScan.Size = New System.Drawing.Size(35, 26)
        Me.cmdScan.TabIndex = 17
        Me.cmdScan.Text = "SC"
        Me.cmdScan.UseVisualStyleBackColor = True
        '
        'lnkPlainText
        '
        Me.lnkPlainText.AutoSize = True
        Me.lnkPlainText.Location = New System.Drawing.Point(3, 4)
        Me.lnkPlainText.Name = "lnkPlainText"
        Me.lnkPlainText.Size = New System.Drawing.Size(31, 13)
        Me.lnkPlainText.TabIndex = 16
        Me.lnkPlainText.TabStop = True
        Me.lnkPlainText.Text = "Text:"
        '
        'txtOriginal
        '
        Me.txtOriginal.AcceptsReturn = True
        Me.txtOriginal.AcceptsTab = True
        Me.txtOriginal.AllowAccents = True
        Me.txtOriginal.Location = New System.Drawing.Point(38, 0)
        Me.txtOriginal.Multiline = True
        Me.txtOriginal.Name = "txtOriginal"
        Me.txtOriginal.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOriginal.Size = New System.Drawing.Size(772, 79)
        Me.txtOriginal.TabIndex = 3
        Me.txtOriginal.TabStop = False
        '
        'TabRTF
        '
        Me.TabRTF.BackColor = System.Drawing.Color.Chartreuse
        Me.TabRTF.Controls.Add(Me.PanRTFHolder)
        Me.TabRTF.Controls.Add(Me.cmdFit)
        Me.TabRTF.Controls.Add(Me.chkAuto)
        Me.TabRTF.Controls.Add(Me.lnkText)
        Me.TabRTF.Location = New System.Drawing.Point(4, 22)
        Me.TabRTF.Name = "TabRTF"
        Me.TabRTF.Size = New System.Drawing.Size(811, 116)
        Me.TabRTF.TabIndex = 2
        Me.TabRTF.Text = "Rich Text Version"
        '
        'PanRTFHolder
        '
        Me.PanRTFHolder.BackColor = System.Drawing.Color.IndianRed
        Me.PanRTFHolder.Controls.Add(Me.conRTF)
        Me.PanRTFHolder.Location = New System.Drawing.Point(39, 3)
        Me.PanRTFHolder.Name = "PanRTFHolder"
        Me.PanRTFHolder.Size = New System.Drawing.Size(774, 100)
        Me.PanRTFHolder.TabIndex = 22
        '
        'conRTF
        '
        Me.conRTF.AutoScroll = True
        Me.conRTF.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.conRTF.DarkMode = False
        Me.conRTF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.conRTF.FontRTF = New System.Drawing.Font("Tahoma", 10.0!)
        Me.conRTF.Location = New System.Drawing.Point(0, 0)
        Me.conRTF.Margin = New System.Windows.Forms.Padding(4)
        Me.conRTF.Name = "conRTF"
        Me.conRTF.ReadOnlyText = False
        Me.conRTF.ShowToolbar = False
        Me.conRTF.Size = New System.Drawing.Size(774, 100)
        Me.conRTF.TabIndex = 1
        Me.conRTF.TextPlain = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.conRTF.TextRTF = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang2057{\fonttbl{\f0\fnil Tahoma;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{\*\generator Riched20 10.0.26100}\viewkind4\uc1 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\pard\f0\fs20\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdFit
        '
        Me.cmdFit.Location = New System.Drawing.Point(2, 86)
        Me.cmdFit.Name = "cmdFit"
        Me.cmdFit.Size = New System.Drawing.Size(31, 23)
        Me.cmdFit.TabIndex = 21
        Me.cmdFit.Text = "Fit"
        Me.cmdFit.UseVisualStyleBackColor = True
        '
        'chkAuto
        '
        Me.chkAuto.AutoSize = True
        Me.chkAuto.CheckAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkAuto.Checked = True
        Me.chkAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAuto.Location = New System.Drawing.Point(3, 22)
        Me.chkAuto.Name = "chkAuto"
        Me.chkAuto.Size = New System.Drawing.Size(33, 31)
        Me.chkAuto.TabIndex = 18
        Me.chkAuto.Text = "Auto"
        Me.chkAuto.UseVisualStyleBackColor = True
        '
        'lnkText
        '
        Me.lnkText.AutoSize = True
        Me.lnkText.Location = New System.Drawing.Point(3, 4)
        Me.lnkText.Name = "lnkText"
        Me.lnkText.Size = New System.Drawing.Size(31, 13)
        Me.lnkText.TabIndex = 15
        Me.lnkText.TabStop = True
        Me.lnkText.Text = "Text:"
        '
        'ContextMenuColumnHeader
        '
        Me.ContextMenuColumnHeader.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuColumnHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menNameColumn, Me.MenFillGender})
        Me.ContextMenuColumnHeader.Name = "ContextMenuColumnHeader"
        Me.ContextMenuColumnHeader.ShowImageMargin = False
        Me.ContextMenuColumnHeader.Size = New System.Drawing.Size(161, 48)
        '
        'menNameColumn
        '
        Me.menNameColumn.Name = "menNameColumn"
        Me.menNameColumn.Size = New System.Drawing.Size(160, 22)
        Me.menNameColumn.Text = "Set as Name Column"
        Me.menNameColumn.ToolTipText = "Set this column to be the name column (if the rich text uses hyperlinked individu" & _
            "als)"
        '
        'MenFillGender
        '
        Me.MenFillGender.Name = "MenFillGender"
        Me.MenFillGender.Size = New System.Drawing.Size(160, 22)
        Me.MenFillGender.Text = "Fill Gender"
        Me.MenFillGender.ToolTipText = "Fill the column with the gender of the individuals specified in the row headers"
        '
        'frmSourceConvert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(823, 567)
        Me.Controls.Add(Me.spltBottom)
        Me.Controls.Add(Me.spltTop)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(839, 596)
        Me.Name = "frmSourceConvert"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Source Convert"
        Me.panSave.ResumeLayout(False)
        Me.panSave.PerformLayout()
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spltTop.Panel1.ResumeLayout(False)
        Me.spltTop.Panel2.ResumeLayout(False)
        CType(Me.spltTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spltTop.ResumeLayout(False)
        Me.spltBottom.Panel1.ResumeLayout(False)
        Me.spltBottom.Panel1.PerformLayout()
        Me.spltBottom.Panel2.ResumeLayout(False)
        CType(Me.spltBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spltBottom.ResumeLayout(False)
        Me.panDatePlaceAddress.ResumeLayout(False)
        Me.panDatePlaceAddress.PerformLayout()
        Me.panBeforeAfter.ResumeLayout(False)
        Me.panBeforeAfter.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.GrdCensus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSourceText.ResumeLayout(False)
        Me.TabOriginal.ResumeLayout(False)
        Me.TabOriginal.PerformLayout()
        Me.TabRTF.ResumeLayout(False)
        Me.TabRTF.PerformLayout()
        Me.PanRTFHolder.ResumeLayout(False)
        Me.ContextMenuColumnHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
