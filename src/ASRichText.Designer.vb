Partial Class ASRichText
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmbFontSize = New AncestralSources.clsExtendedComboBox()
        Me.cmbFontList = New AncestralSources.clsExtendedComboBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbCut = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbUndo = New System.Windows.Forms.ToolStripButton()
        Me.tsbRedo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbBold = New System.Windows.Forms.ToolStripButton()
        Me.tsbItalics = New System.Windows.Forms.ToolStripButton()
        Me.tsbUnderline = New System.Windows.Forms.ToolStripButton()
        Me.tsbStrikeThrough = New System.Windows.Forms.ToolStripButton()
        Me.tsbTextColour = New System.Windows.Forms.ToolStripButton()
        Me.tsbHighlightColour = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbBullet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbLeftAlign = New System.Windows.Forms.ToolStripButton()
        Me.tsbCentreAlign = New System.Windows.Forms.ToolStripButton()
        Me.tsbRightAlign = New System.Windows.Forms.ToolStripButton()
        Me.tsbJustify = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbIndentDec = New System.Windows.Forms.ToolStripButton()
        Me.tsbIndentInc = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbTable = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbIndividual = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MenIndividual = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InsertIndividualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRTFcontext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.menCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.menPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.menPasteWebsite = New System.Windows.Forms.ToolStripMenuItem()
        Me.menPasteUnformatted = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.menTableSubMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.menTableInsertAbove = New System.Windows.Forms.ToolStripMenuItem()
        Me.menTableInsertBelow = New System.Windows.Forms.ToolStripMenuItem()
        Me.menTableInsertLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.menTableInsertRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.menTableMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.menTableMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.menTableMoveLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.menTableMoveRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.menTableDeleteRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.menTableDeleteColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColFont = New System.Windows.Forms.ColorDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rtfSource = New AncestralSources.FullRichtextBox()
        Me.rtfHidden = New AncestralSources.FullRichtextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.menRTFcontext.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbFontSize
        '
        Me.cmbFontSize.AutoComplete = False
        Me.cmbFontSize.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFontSize.FormattingEnabled = True
        Me.cmbFontSize.Location = New System.Drawing.Point(245, 3)
        Me.cmbFontSize.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFontSize.Name = "cmbFontSize"
        Me.cmbFontSize.Size = New System.Drawing.Size(100, 21)
        Me.cmbFontSize.TabIndex = 1
        '
        'cmbFontList
        '
        Me.cmbFontList.AutoComplete = False
        Me.cmbFontList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFontList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontList.FormattingEnabled = True
        Me.cmbFontList.Location = New System.Drawing.Point(3, 3)
        Me.cmbFontList.MaxDropDownItems = 10
        Me.cmbFontList.Name = "cmbFontList"
        Me.cmbFontList.Size = New System.Drawing.Size(236, 21)
        Me.cmbFontList.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCut, Me.tsbCopy, Me.tsbPaste, Me.ToolStripSeparator2, Me.tsbUndo, Me.tsbRedo, Me.ToolStripSeparator5, Me.tsbBold, Me.tsbItalics, Me.tsbUnderline, Me.tsbStrikeThrough, Me.tsbTextColour, Me.tsbHighlightColour, Me.ToolStripSeparator3, Me.tsbBullet, Me.ToolStripSeparator6, Me.tsbLeftAlign, Me.tsbCentreAlign, Me.tsbRightAlign, Me.tsbJustify, Me.ToolStripSeparator4, Me.tsbIndentDec, Me.tsbIndentInc, Me.ToolStripSeparator1, Me.tsbTable, Me.tsbIndividual})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 35)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(625, 39)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.TabStop = True
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbCut
        '
        Me.tsbCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCut.Image = My.Resources.ASRTFButtons.imgcut
        Me.tsbCut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCut.Name = "tsbCut"
        Me.tsbCut.Size = New System.Drawing.Size(28, 36)
        Me.tsbCut.Text = "ToolStripButton2"
        Me.tsbCut.ToolTipText = "Cut (Ctrl+X)"
        '
        'tsbCopy
        '
        Me.tsbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopy.Enabled = False
        Me.tsbCopy.Image = My.Resources.ASRTFButtons.imgcopy
        Me.tsbCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(28, 36)
        Me.tsbCopy.Text = "Copy (Ctrl+C)"
        '
        'tsbPaste
        '
        Me.tsbPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPaste.Enabled = False
        Me.tsbPaste.Image = My.Resources.ASRTFButtons.imgpaste
        Me.tsbPaste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPaste.Name = "tsbPaste"
        Me.tsbPaste.Size = New System.Drawing.Size(28, 36)
        Me.tsbPaste.Text = "Paste (Ctrl+V)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tsbUndo
        '
        Me.tsbUndo.AutoToolTip = False
        Me.tsbUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUndo.Enabled = False
        Me.tsbUndo.Image = My.Resources.ASRTFButtons.imgUndo
        Me.tsbUndo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUndo.Name = "tsbUndo"
        Me.tsbUndo.Size = New System.Drawing.Size(28, 36)
        Me.tsbUndo.Text = "Undo (Ctrl+Z)"
        '
        'tsbRedo
        '
        Me.tsbRedo.AutoToolTip = False
        Me.tsbRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRedo.Enabled = False
        Me.tsbRedo.Image = My.Resources.ASRTFButtons.imgRedo
        Me.tsbRedo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRedo.Name = "tsbRedo"
        Me.tsbRedo.Size = New System.Drawing.Size(28, 36)
        Me.tsbRedo.Text = "Redo (Ctrl+Y)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 39)
        '
        'tsbBold
        '
        Me.tsbBold.CheckOnClick = True
        Me.tsbBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbBold.Image = My.Resources.ASRTFButtons.imgBold2
        Me.tsbBold.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBold.Name = "tsbBold"
        Me.tsbBold.Size = New System.Drawing.Size(28, 36)
        Me.tsbBold.Text = "Bold (Ctrl+B)"
        '
        'tsbItalics
        '
        Me.tsbItalics.CheckOnClick = True
        Me.tsbItalics.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbItalics.Image = My.Resources.ASRTFButtons.imgItalics
        Me.tsbItalics.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbItalics.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbItalics.Name = "tsbItalics"
        Me.tsbItalics.Size = New System.Drawing.Size(28, 36)
        Me.tsbItalics.Text = "Italics (Ctrl+I)"
        '
        'tsbUnderline
        '
        Me.tsbUnderline.CheckOnClick = True
        Me.tsbUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUnderline.Image = My.Resources.ASRTFButtons.imgUnderline
        Me.tsbUnderline.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbUnderline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUnderline.Name = "tsbUnderline"
        Me.tsbUnderline.Size = New System.Drawing.Size(28, 36)
        Me.tsbUnderline.Text = "Underline (Ctrl+U)"
        '
        'tsbStrikeThrough
        '
        Me.tsbStrikeThrough.CheckOnClick = True
        Me.tsbStrikeThrough.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStrikeThrough.Image = My.Resources.ASRTFButtons.imgStrikeThrough
        Me.tsbStrikeThrough.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbStrikeThrough.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStrikeThrough.Name = "tsbStrikeThrough"
        Me.tsbStrikeThrough.Size = New System.Drawing.Size(28, 36)
        Me.tsbStrikeThrough.Text = "Strikeout"
        '
        'tsbTextColour
        '
        Me.tsbTextColour.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTextColour.Image = My.Resources.ASRTFButtons.imgFontColour
        Me.tsbTextColour.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbTextColour.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTextColour.Name = "tsbTextColour"
        Me.tsbTextColour.Size = New System.Drawing.Size(28, 36)
        Me.tsbTextColour.Text = "Text Colour"
        '
        'tsbHighlightColour
        '
        Me.tsbHighlightColour.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHighlightColour.Image = My.Resources.ASRTFButtons.imgFontHighlight
        Me.tsbHighlightColour.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbHighlightColour.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHighlightColour.Name = "tsbHighlightColour"
        Me.tsbHighlightColour.Size = New System.Drawing.Size(28, 36)
        Me.tsbHighlightColour.Text = "Highlight Colour"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'tsbBullet
        '
        Me.tsbBullet.CheckOnClick = True
        Me.tsbBullet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbBullet.Image = My.Resources.ASRTFButtons.imgBullets
        Me.tsbBullet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbBullet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBullet.Name = "tsbBullet"
        Me.tsbBullet.Size = New System.Drawing.Size(28, 36)
        Me.tsbBullet.Text = "Bullets"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 39)
        '
        'tsbLeftAlign
        '
        Me.tsbLeftAlign.Checked = True
        Me.tsbLeftAlign.CheckOnClick = True
        Me.tsbLeftAlign.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbLeftAlign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLeftAlign.Image = My.Resources.ASRTFButtons.imgLeft
        Me.tsbLeftAlign.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbLeftAlign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLeftAlign.Name = "tsbLeftAlign"
        Me.tsbLeftAlign.Size = New System.Drawing.Size(28, 36)
        Me.tsbLeftAlign.Text = "Align Left"
        '
        'tsbCentreAlign
        '
        Me.tsbCentreAlign.CheckOnClick = True
        Me.tsbCentreAlign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCentreAlign.Image = My.Resources.ASRTFButtons.imgCentre
        Me.tsbCentreAlign.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCentreAlign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCentreAlign.Name = "tsbCentreAlign"
        Me.tsbCentreAlign.Size = New System.Drawing.Size(28, 36)
        Me.tsbCentreAlign.Text = "Centre"
        '
        'tsbRightAlign
        '
        Me.tsbRightAlign.CheckOnClick = True
        Me.tsbRightAlign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRightAlign.Image = My.Resources.ASRTFButtons.imgRight
        Me.tsbRightAlign.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRightAlign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRightAlign.Name = "tsbRightAlign"
        Me.tsbRightAlign.Size = New System.Drawing.Size(28, 36)
        Me.tsbRightAlign.Text = "Align Right"
        '
        'tsbJustify
        '
        Me.tsbJustify.CheckOnClick = True
        Me.tsbJustify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbJustify.Image = My.Resources.ASRTFButtons.imgJustify
        Me.tsbJustify.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbJustify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbJustify.Name = "tsbJustify"
        Me.tsbJustify.Size = New System.Drawing.Size(28, 36)
        Me.tsbJustify.Text = "Justify"
        Me.tsbJustify.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'tsbIndentDec
        '
        Me.tsbIndentDec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbIndentDec.Image = My.Resources.ASRTFButtons.imgIndentDec
        Me.tsbIndentDec.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbIndentDec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIndentDec.Name = "tsbIndentDec"
        Me.tsbIndentDec.Size = New System.Drawing.Size(28, 36)
        Me.tsbIndentDec.Text = "Decrease Indent"
        '
        'tsbIndentInc
        '
        Me.tsbIndentInc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbIndentInc.Image = My.Resources.ASRTFButtons.imgIndentInc
        Me.tsbIndentInc.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbIndentInc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIndentInc.Name = "tsbIndentInc"
        Me.tsbIndentInc.Size = New System.Drawing.Size(28, 36)
        Me.tsbIndentInc.Text = "Increase Indent"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tsbTable
        '
        Me.tsbTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTable.Image = My.Resources.ASRTFButtons.imgTable
        Me.tsbTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTable.Name = "tsbTable"
        Me.tsbTable.Size = New System.Drawing.Size(37, 36)
        Me.tsbTable.Text = "ToolStripDropDownButton1"
        Me.tsbTable.ToolTipText = "Add Table"
        '
        'tsbIndividual
        '
        Me.tsbIndividual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbIndividual.DropDown = Me.MenIndividual
        Me.tsbIndividual.Image = My.Resources.ASResources.addperson
        Me.tsbIndividual.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbIndividual.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIndividual.Name = "tsbIndividual"
        Me.tsbIndividual.Size = New System.Drawing.Size(45, 36)
        Me.tsbIndividual.Text = "ToolStripDropDownButton1"
        Me.tsbIndividual.ToolTipText = "Add Individual"
        '
        'MenIndividual
        '
        Me.MenIndividual.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenIndividual.Name = "MenIndividual"
        Me.MenIndividual.Size = New System.Drawing.Size(181, 26)
        '
        'InsertIndividualToolStripMenuItem
        '
        Me.InsertIndividualToolStripMenuItem.DropDown = Me.MenIndividual
        Me.InsertIndividualToolStripMenuItem.Name = "InsertIndividualToolStripMenuItem"
        Me.InsertIndividualToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.InsertIndividualToolStripMenuItem.Text = "Insert Individual"
        '
        'menRTFcontext
        '
        Me.menRTFcontext.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.menRTFcontext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menCut, Me.menCopy, Me.menPaste, Me.menPasteWebsite, Me.menPasteUnformatted, Me.ToolStripSeparator7, Me.menTableSubMenu, Me.InsertIndividualToolStripMenuItem})
        Me.menRTFcontext.Name = "menRTFcontext"
        Me.menRTFcontext.Size = New System.Drawing.Size(199, 164)
        '
        'menCut
        '
        Me.menCut.Name = "menCut"
        Me.menCut.Size = New System.Drawing.Size(198, 22)
        Me.menCut.Text = "Cut"
        '
        'menCopy
        '
        Me.menCopy.Name = "menCopy"
        Me.menCopy.Size = New System.Drawing.Size(198, 22)
        Me.menCopy.Text = "Copy"
        '
        'menPaste
        '
        Me.menPaste.Name = "menPaste"
        Me.menPaste.Size = New System.Drawing.Size(198, 22)
        Me.menPaste.Text = "Paste"
        '
        'menPasteWebsite
        '
        Me.menPasteWebsite.Name = "menPasteWebsite"
        Me.menPasteWebsite.Size = New System.Drawing.Size(198, 22)
        Me.menPasteWebsite.Text = "Paste with Website Link"
        '
        'menPasteUnformatted
        '
        Me.menPasteUnformatted.Name = "menPasteUnformatted"
        Me.menPasteUnformatted.Size = New System.Drawing.Size(198, 22)
        Me.menPasteUnformatted.Text = "Paste unformatted text"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(195, 6)
        '
        'menTableSubMenu
        '
        Me.menTableSubMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menTableInsertAbove, Me.menTableInsertBelow, Me.menTableInsertLeft, Me.menTableInsertRight, Me.ToolStripSeparator8, Me.menTableMoveUp, Me.menTableMoveDown, Me.menTableMoveLeft, Me.menTableMoveRight, Me.ToolStripSeparator9, Me.menTableDeleteRow, Me.menTableDeleteColumn})
        Me.menTableSubMenu.Name = "menTableSubMenu"
        Me.menTableSubMenu.Size = New System.Drawing.Size(198, 22)
        Me.menTableSubMenu.Text = "Modify Table"
        '
        'menTableInsertAbove
        '
        Me.menTableInsertAbove.Name = "menTableInsertAbove"
        Me.menTableInsertAbove.Size = New System.Drawing.Size(228, 22)
        Me.menTableInsertAbove.Text = "Insert Rows Above..."
        '
        'menTableInsertBelow
        '
        Me.menTableInsertBelow.Name = "menTableInsertBelow"
        Me.menTableInsertBelow.Size = New System.Drawing.Size(228, 22)
        Me.menTableInsertBelow.Text = "Insert Rows Below..."
        '
        'menTableInsertLeft
        '
        Me.menTableInsertLeft.Name = "menTableInsertLeft"
        Me.menTableInsertLeft.Size = New System.Drawing.Size(228, 22)
        Me.menTableInsertLeft.Text = "Insert Columns to the Left..."
        '
        'menTableInsertRight
        '
        Me.menTableInsertRight.Name = "menTableInsertRight"
        Me.menTableInsertRight.Size = New System.Drawing.Size(228, 22)
        Me.menTableInsertRight.Text = "Insert Columns to the Right..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(225, 6)
        '
        'menTableMoveUp
        '
        Me.menTableMoveUp.Name = "menTableMoveUp"
        Me.menTableMoveUp.Size = New System.Drawing.Size(228, 22)
        Me.menTableMoveUp.Text = "Move Row Up"
        '
        'menTableMoveDown
        '
        Me.menTableMoveDown.Name = "menTableMoveDown"
        Me.menTableMoveDown.Size = New System.Drawing.Size(228, 22)
        Me.menTableMoveDown.Text = "Move Row Down"
        '
        'menTableMoveLeft
        '
        Me.menTableMoveLeft.Name = "menTableMoveLeft"
        Me.menTableMoveLeft.Size = New System.Drawing.Size(228, 22)
        Me.menTableMoveLeft.Text = "Move Column Left"
        '
        'menTableMoveRight
        '
        Me.menTableMoveRight.Name = "menTableMoveRight"
        Me.menTableMoveRight.Size = New System.Drawing.Size(228, 22)
        Me.menTableMoveRight.Text = "Move Column Right"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(225, 6)
        '
        'menTableDeleteRow
        '
        Me.menTableDeleteRow.Name = "menTableDeleteRow"
        Me.menTableDeleteRow.Size = New System.Drawing.Size(228, 22)
        Me.menTableDeleteRow.Text = "Delete Row"
        '
        'menTableDeleteColumn
        '
        Me.menTableDeleteColumn.Name = "menTableDeleteColumn"
        Me.menTableDeleteColumn.Size = New System.Drawing.Size(228, 22)
        Me.menTableDeleteColumn.Text = "Delete Column"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.rtfSource)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(689, 192)
        Me.Panel1.TabIndex = 14
        '
        'rtfSource
        '
        Me.rtfSource.AcceptsTab = True
        Me.rtfSource.AutoWordSelection = True
        Me.rtfSource.BackColor = System.Drawing.SystemColors.Window
        Me.rtfSource.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfSource.ContextMenuStrip = Me.menRTFcontext
        Me.rtfSource.DetectUrls = False
        Me.rtfSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfSource.HideSelection = False
        Me.rtfSource.Location = New System.Drawing.Point(0, 0)
        Me.rtfSource.Margin = New System.Windows.Forms.Padding(4)
        Me.rtfSource.Name = "rtfSource"
        Me.rtfSource.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedBoth
        Me.rtfSource.ShortcutsEnabled = False
        Me.rtfSource.ShowSelectionMargin = True
        Me.rtfSource.Size = New System.Drawing.Size(689, 192)
        Me.rtfSource.TabIndex = 3
        Me.rtfSource.Text = ""
        Me.rtfSource.VScrollPos = 0
        Me.rtfSource.WordWrap = False
        '
        'rtfHidden
        '
        Me.rtfHidden.AutoWordSelection = True
        Me.rtfHidden.DetectUrls = False
        Me.rtfHidden.Location = New System.Drawing.Point(0, 69)
        Me.rtfHidden.Name = "rtfHidden"
        Me.rtfHidden.ShortcutsEnabled = False
        Me.rtfHidden.Size = New System.Drawing.Size(623, 117)
        Me.rtfHidden.TabIndex = 12
        Me.rtfHidden.TabStop = False
        Me.rtfHidden.Text = ""
        Me.rtfHidden.Visible = False
        Me.rtfHidden.VScrollPos = 0
        '
        'ASRichText
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Controls.Add(Me.cmbFontSize)
        Me.Controls.Add(Me.cmbFontList)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.rtfHidden)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ASRichText"
        Me.Size = New System.Drawing.Size(689, 192)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.menRTFcontext.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbUnderline As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbItalics As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStrikeThrough As System.Windows.Forms.ToolStripButton
End Class
