Partial Class frmImageViewer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImageViewer))
        Me.PanTools = New System.Windows.Forms.Panel()
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        Me.cmdClose = New AncestralSources.clsExtendedButton()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.PanZoom = New System.Windows.Forms.Panel()
        Me.CmdFitToPictureWidth = New AncestralSources.clsExtendedButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdZoomIn = New AncestralSources.clsExtendedButton()
        Me.chkMagnifier = New System.Windows.Forms.CheckBox()
        Me.CmdFitToScreen = New AncestralSources.clsExtendedButton()
        Me.CmdZoomOut = New AncestralSources.clsExtendedButton()
        Me.ComZoom = New AncestralSources.clsExtendedComboBox()
        Me.PanThumbnails = New System.Windows.Forms.Panel()
        Me.cmdUnlink = New AncestralSources.clsExtendedButton()
        Me.LabImageUnderline = New System.Windows.Forms.Label()
        Me.cmdAddImage = New AncestralSources.clsExtendedButton()
        Me.PicImage2 = New System.Windows.Forms.PictureBox()
        Me.PicImage1 = New System.Windows.Forms.PictureBox()
        Me.cmdNextImage = New AncestralSources.clsExtendedButton()
        Me.cmdPrevImage = New AncestralSources.clsExtendedButton()
        Me.ConMenPicMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZoomInToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualSize100ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FitToScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FitToPictureWidthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MagnifyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpltImageViewer = New AncestralSources.clsExtendedSplitContainer()
        Me.PanChooseExistingImage = New System.Windows.Forms.Panel()
        Me.txtFilter = New AncestralSources.clsExtendedTextBox()
        Me.chkExistingFilter = New System.Windows.Forms.CheckBox()
        Me.chkShowRelatedImages = New System.Windows.Forms.CheckBox()
        Me.RadShowImageFilenames = New System.Windows.Forms.RadioButton()
        Me.RadShowImageTitles = New System.Windows.Forms.RadioButton()
        Me.lstImages = New System.Windows.Forms.ListBox()
        Me.PanExistingImageDetails = New System.Windows.Forms.Panel()
        Me.LabExistingImageDate = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LabExistingImageTitle = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LabExistingFilePath = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lstdebug = New System.Windows.Forms.ListBox()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PanNeworExistingImage = New System.Windows.Forms.Panel()
        Me.RadExistingImage = New System.Windows.Forms.RadioButton()
        Me.RadNewImage = New System.Windows.Forms.RadioButton()
        Me.CmdHideShowPanel = New AncestralSources.clsExtendedButton()
        Me.PanImageNeworOld = New System.Windows.Forms.Panel()
        Me.PanTitle = New System.Windows.Forms.Panel()
        Me.TxtAdditionalInformation = New AncestralSources.clsExtendedTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdKeyFlatButtonwords = New AncestralSources.clsExtendedButton()
        Me.txtKeywords = New AncestralSources.clsExtendedTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdEditTemplateItems = New AncestralSources.clsExtendedButton()
        Me.TxtCustomTitle = New AncestralSources.clsExtendedTextBox()
        Me.ChkRename = New System.Windows.Forms.CheckBox()
        Me.LabPreviewImageTemplate = New System.Windows.Forms.Label()
        Me.RadTitleCustom = New System.Windows.Forms.RadioButton()
        Me.RadTitleImageTemplate = New System.Windows.Forms.RadioButton()
        Me.LabPreviewSourceTitle = New System.Windows.Forms.Label()
        Me.RadTitleSourceTitle = New System.Windows.Forms.RadioButton()
        Me.LabPreviewFilename = New System.Windows.Forms.Label()
        Me.RadTitleFilename = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanButtons = New System.Windows.Forms.Panel()
        Me.cmdSaveAndCloseImage = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdSaveImage = New AncestralSources.clsExtendedButton()
        Me.PanChooseFile = New System.Windows.Forms.Panel()
        Me.txtFileName = New AncestralSources.clsExtendedTextBox()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.cmdPasteImage = New AncestralSources.clsExtendedButton()
        Me.CmdSelectFile = New AncestralSources.clsExtendedButton()
        Me.LabNewFileName = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.aToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PicOriginal = New AncestralSources.clsASPictureBox()
        Me.PicDrawBuff = New AncestralSources.clsASPictureBox()
        Me.PanTools.SuspendLayout()
        Me.PanZoom.SuspendLayout()
        Me.PanThumbnails.SuspendLayout()
        CType(Me.PicImage2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImage1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConMenPicMain.SuspendLayout()
        CType(Me.SpltImageViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpltImageViewer.Panel1.SuspendLayout()
        Me.SpltImageViewer.Panel2.SuspendLayout()
        Me.SpltImageViewer.SuspendLayout()
        Me.PanChooseExistingImage.SuspendLayout()
        Me.PanExistingImageDetails.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanNeworExistingImage.SuspendLayout()
        Me.PanImageNeworOld.SuspendLayout()
        Me.PanTitle.SuspendLayout()
        Me.PanButtons.SuspendLayout()
        Me.PanChooseFile.SuspendLayout()
        CType(Me.PicOriginal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicDrawBuff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanTools
        '
        Me.PanTools.BackColor = System.Drawing.SystemColors.Control
        Me.PanTools.Controls.Add(Me.chkAlwaysOnTop)
        Me.PanTools.Controls.Add(Me.cmdClose)
        Me.PanTools.Controls.Add(Me.cmdHelp)
        Me.PanTools.Controls.Add(Me.PanZoom)
        Me.PanTools.Controls.Add(Me.PanThumbnails)
        Me.PanTools.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanTools.Location = New System.Drawing.Point(0, 0)
        Me.PanTools.Name = "PanTools"
        Me.PanTools.Size = New System.Drawing.Size(789, 62)
        Me.PanTools.TabIndex = 1
        '
        'chkAlwaysOnTop
        '
        Me.chkAlwaysOnTop.AutoSize = True
        Me.chkAlwaysOnTop.Location = New System.Drawing.Point(596, 23)
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.chkAlwaysOnTop.Size = New System.Drawing.Size(92, 17)
        Me.chkAlwaysOnTop.TabIndex = 10
        Me.chkAlwaysOnTop.Text = "Always &on top"
        Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(702, 5)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 10
        Me.cmdClose.Text = "&Close"
        Me.aToolTip.SetToolTip(Me.cmdClose, "Close the image viewer")
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(702, 30)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(75, 23)
        Me.cmdHelp.TabIndex = 11
        Me.cmdHelp.Text = "&Help"
        Me.aToolTip.SetToolTip(Me.cmdHelp, "Read help page about this screen")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'PanZoom
        '
        Me.PanZoom.Controls.Add(Me.CmdFitToPictureWidth)
        Me.PanZoom.Controls.Add(Me.Label1)
        Me.PanZoom.Controls.Add(Me.CmdZoomIn)
        Me.PanZoom.Controls.Add(Me.chkMagnifier)
        Me.PanZoom.Controls.Add(Me.CmdFitToScreen)
        Me.PanZoom.Controls.Add(Me.CmdZoomOut)
        Me.PanZoom.Controls.Add(Me.ComZoom)
        Me.PanZoom.Location = New System.Drawing.Point(303, 6)
        Me.PanZoom.Name = "PanZoom"
        Me.PanZoom.Size = New System.Drawing.Size(264, MagnifyTarget)
        Me.PanZoom.TabIndex = 5
        '
        'CmdFitToPictureWidth
        '
        Me.CmdFitToPictureWidth.Location = New System.Drawing.Point(98, 25)
        Me.CmdFitToPictureWidth.Name = "CmdFitToPictureWidth"
        Me.CmdFitToPictureWidth.Size = New System.Drawing.Size(86, 23)
        Me.CmdFitToPictureWidth.TabIndex = 9
        Me.CmdFitToPictureWidth.Text = "Fit to &Width"
        Me.aToolTip.SetToolTip(Me.CmdFitToPictureWidth, "Fit the image onto the screen so it shows the entire width of the image")
        Me.CmdFitToPictureWidth.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Zoom"
        '
        'CmdZoomIn
        '
        Me.CmdZoomIn.Location = New System.Drawing.Point(156, 2)
        Me.CmdZoomIn.Name = "CmdZoomIn"
        Me.CmdZoomIn.Size = New System.Drawing.Size(21, 21)
        Me.CmdZoomIn.TabIndex = 7
        Me.CmdZoomIn.Text = "+"
        Me.aToolTip.SetToolTip(Me.CmdZoomIn, "Zoom into the image")
        Me.CmdZoomIn.UseVisualStyleBackColor = True
        '
        'chkMagnifier
        '
        Me.chkMagnifier.AutoSize = True
        Me.chkMagnifier.Location = New System.Drawing.Point(195, 17)
        Me.chkMagnifier.Name = "chkMagnifier"
        Me.chkMagnifier.Size = New System.Drawing.Size(63, 17)
        Me.chkMagnifier.TabIndex = 10
        Me.chkMagnifier.Text = "&Magnify"
        Me.aToolTip.SetToolTip(Me.chkMagnifier, "When magnify is selected, hold the left mouse button down over the image to magni" &
        "fy")
        Me.chkMagnifier.UseVisualStyleBackColor = True
        '
        'CmdFitToScreen
        '
        Me.CmdFitToScreen.Location = New System.Drawing.Point(6, 25)
        Me.CmdFitToScreen.Name = "CmdFitToScreen"
        Me.CmdFitToScreen.Size = New System.Drawing.Size(86, 23)
        Me.CmdFitToScreen.TabIndex = 8
        Me.CmdFitToScreen.Text = "Fi&t to Screen"
        Me.aToolTip.SetToolTip(Me.CmdFitToScreen, "Fit the image onto the screen so that scroll bars are not required")
        Me.CmdFitToScreen.UseVisualStyleBackColor = True
        '
        'CmdZoomOut
        '
        Me.CmdZoomOut.Location = New System.Drawing.Point(56, 2)
        Me.CmdZoomOut.Name = "CmdZoomOut"
        Me.CmdZoomOut.Size = New System.Drawing.Size(21, 21)
        Me.CmdZoomOut.TabIndex = 5
        Me.CmdZoomOut.Text = "-"
        Me.aToolTip.SetToolTip(Me.CmdZoomOut, "Zoom out of the image")
        Me.CmdZoomOut.UseVisualStyleBackColor = True
        '
        'ComZoom
        '
        Me.ComZoom.AutoComplete = False
        Me.ComZoom.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComZoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComZoom.FormattingEnabled = True
        Me.ComZoom.Location = New System.Drawing.Point(83, 3)
        Me.ComZoom.Name = "ComZoom"
        Me.ComZoom.Size = New System.Drawing.Size(67, 21)
        Me.ComZoom.TabIndex = 6
        Me.aToolTip.SetToolTip(Me.ComZoom, "Select the level of zoom")
        '
        'PanThumbnails
        '
        Me.PanThumbnails.Controls.Add(Me.cmdUnlink)
        Me.PanThumbnails.Controls.Add(Me.LabImageUnderline)
        Me.PanThumbnails.Controls.Add(Me.cmdAddImage)
        Me.PanThumbnails.Controls.Add(Me.PicImage2)
        Me.PanThumbnails.Controls.Add(Me.PicImage1)
        Me.PanThumbnails.Controls.Add(Me.cmdNextImage)
        Me.PanThumbnails.Controls.Add(Me.cmdPrevImage)
        Me.PanThumbnails.Location = New System.Drawing.Point(5, 6)
        Me.PanThumbnails.Name = "PanThumbnails"
        Me.PanThumbnails.Size = New System.Drawing.Size(292, MagnifyTarget)
        Me.PanThumbnails.TabIndex = 0
        '
        'cmdUnlink
        '
        Me.cmdUnlink.Enabled = False
        Me.cmdUnlink.Location = New System.Drawing.Point(200, 25)
        Me.cmdUnlink.Name = "cmdUnlink"
        Me.cmdUnlink.Size = New System.Drawing.Size(89, 23)
        Me.cmdUnlink.TabIndex = 3
        Me.cmdUnlink.Text = "&Remove Image"
        Me.aToolTip.SetToolTip(Me.cmdUnlink, "Unlink the current image from the entry")
        Me.cmdUnlink.UseVisualStyleBackColor = True
        '
        'LabImageUnderline
        '
        Me.LabImageUnderline.BackColor = System.Drawing.SystemColors.Highlight
        Me.LabImageUnderline.Location = New System.Drawing.Point(98, 39)
        Me.LabImageUnderline.Name = "LabImageUnderline"
        Me.LabImageUnderline.Size = New System.Drawing.Size(70, 2)
        Me.LabImageUnderline.TabIndex = 5
        '
        'cmdAddImage
        '
        Me.cmdAddImage.Location = New System.Drawing.Point(200, 1)
        Me.cmdAddImage.Name = "cmdAddImage"
        Me.cmdAddImage.Size = New System.Drawing.Size(89, 23)
        Me.cmdAddImage.TabIndex = 2
        Me.cmdAddImage.Text = "&Add Image"
        Me.aToolTip.SetToolTip(Me.cmdAddImage, "Link an image to this entry")
        Me.cmdAddImage.UseVisualStyleBackColor = True
        '
        'PicImage2
        '
        Me.PicImage2.Location = New System.Drawing.Point(101, 7)
        Me.PicImage2.Name = "PicImage2"
        Me.PicImage2.Size = New System.Drawing.Size(70, 37)
        Me.PicImage2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicImage2.TabIndex = 3
        Me.PicImage2.TabStop = False
        '
        'PicImage1
        '
        Me.PicImage1.Location = New System.Drawing.Point(27, 7)
        Me.PicImage1.Name = "PicImage1"
        Me.PicImage1.Size = New System.Drawing.Size(70, 37)
        Me.PicImage1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicImage1.TabIndex = 2
        Me.PicImage1.TabStop = False
        '
        'cmdNextImage
        '
        Me.cmdNextImage.Location = New System.Drawing.Point(176, 15)
        Me.cmdNextImage.Name = "cmdNextImage"
        Me.cmdNextImage.Size = New System.Drawing.Size(21, 21)
        Me.cmdNextImage.TabIndex = 1
        Me.cmdNextImage.Text = "&>"
        Me.aToolTip.SetToolTip(Me.cmdNextImage, "Scroll through linked images")
        Me.cmdNextImage.UseVisualStyleBackColor = True
        '
        'cmdPrevImage
        '
        Me.cmdPrevImage.Location = New System.Drawing.Point(4, 15)
        Me.cmdPrevImage.Name = "cmdPrevImage"
        Me.cmdPrevImage.Size = New System.Drawing.Size(21, 21)
        Me.cmdPrevImage.TabIndex = 0
        Me.cmdPrevImage.Text = "&<"
        Me.aToolTip.SetToolTip(Me.cmdPrevImage, "Scroll through linked images")
        Me.cmdPrevImage.UseVisualStyleBackColor = True
        '
        'ConMenPicMain
        '
        Me.ConMenPicMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ConMenPicMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomInToolStripMenuItem, Me.ZoomOutToolStripMenuItem, Me.ActualSize100ToolStripMenuItem, Me.FitToScreenToolStripMenuItem, Me.FitToPictureWidthToolStripMenuItem, Me.MagnifyToolStripMenuItem})
        Me.ConMenPicMain.Name = "ConMenPicMain"
        Me.ConMenPicMain.Size = New System.Drawing.Size(177, 136)
        '
        'ZoomInToolStripMenuItem
        '
        Me.ZoomInToolStripMenuItem.Name = "ZoomInToolStripMenuItem"
        Me.ZoomInToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ZoomInToolStripMenuItem.Text = "Zoom In (+)"
        '
        'ZoomOutToolStripMenuItem
        '
        Me.ZoomOutToolStripMenuItem.Name = "ZoomOutToolStripMenuItem"
        Me.ZoomOutToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ZoomOutToolStripMenuItem.Text = "Zoom Out (-)"
        '
        'ActualSize100ToolStripMenuItem
        '
        Me.ActualSize100ToolStripMenuItem.Name = "ActualSize100ToolStripMenuItem"
        Me.ActualSize100ToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ActualSize100ToolStripMenuItem.Text = "Actual Size (100%)"
        '
        'FitToScreenToolStripMenuItem
        '
        Me.FitToScreenToolStripMenuItem.Name = "FitToScreenToolStripMenuItem"
        Me.FitToScreenToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.FitToScreenToolStripMenuItem.Text = "Fit to Screen"
        '
        'FitToPictureWidthToolStripMenuItem
        '
        Me.FitToPictureWidthToolStripMenuItem.Name = "FitToPictureWidthToolStripMenuItem"
        Me.FitToPictureWidthToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.FitToPictureWidthToolStripMenuItem.Text = "Fit to Picture Width"
        '
        'MagnifyToolStripMenuItem
        '
        Me.MagnifyToolStripMenuItem.Name = "MagnifyToolStripMenuItem"
        Me.MagnifyToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.MagnifyToolStripMenuItem.Text = "Magnify"
        '
        'SpltImageViewer
        '
        Me.SpltImageViewer.AllowDrop = True
        Me.SpltImageViewer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpltImageViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpltImageViewer.Location = New System.Drawing.Point(0, 62)
        Me.SpltImageViewer.Name = "SpltImageViewer"
        '
        'SpltImageViewer.Panel1
        '
        Me.SpltImageViewer.Panel1.AllowDrop = True
        Me.SpltImageViewer.Panel1.ContextMenuStrip = Me.ConMenPicMain
        Me.SpltImageViewer.Panel1.Controls.Add(Me.PanChooseExistingImage)
        Me.SpltImageViewer.Panel1.Controls.Add(Me.PanExistingImageDetails)
        Me.SpltImageViewer.Panel1.Controls.Add(Me.lstdebug)
        Me.SpltImageViewer.Panel1.Controls.Add(Me.VScrollBar1)
        Me.SpltImageViewer.Panel1.Controls.Add(Me.HScrollBar1)
        '
        'SpltImageViewer.Panel2
        '
        Me.SpltImageViewer.Panel2.AllowDrop = True
        Me.SpltImageViewer.Panel2.Controls.Add(Me.Panel1)
        Me.SpltImageViewer.Panel2MinSize = 5
        Me.SpltImageViewer.Size = New System.Drawing.Size(789, 571)
        Me.SpltImageViewer.SplitterDistance = 474
        Me.SpltImageViewer.TabIndex = 3
        '
        'PanChooseExistingImage
        '
        Me.PanChooseExistingImage.Controls.Add(Me.txtFilter)
        Me.PanChooseExistingImage.Controls.Add(Me.chkExistingFilter)
        Me.PanChooseExistingImage.Controls.Add(Me.chkShowRelatedImages)
        Me.PanChooseExistingImage.Controls.Add(Me.RadShowImageFilenames)
        Me.PanChooseExistingImage.Controls.Add(Me.RadShowImageTitles)
        Me.PanChooseExistingImage.Controls.Add(Me.lstImages)
        Me.PanChooseExistingImage.Location = New System.Drawing.Point(31, 136)
        Me.PanChooseExistingImage.Name = "PanChooseExistingImage"
        Me.PanChooseExistingImage.Size = New System.Drawing.Size(496, 159)
        Me.PanChooseExistingImage.TabIndex = 6
        '
        'txtFilter
        '
        Me.txtFilter.AllowAccents = True
        Me.txtFilter.Location = New System.Drawing.Point(56, 46)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(206, 20)
        Me.txtFilter.TabIndex = 21
        '
        'chkExistingFilter
        '
        Me.chkExistingFilter.AutoSize = True
        Me.chkExistingFilter.Location = New System.Drawing.Point(4, 48)
        Me.chkExistingFilter.Name = "chkExistingFilter"
        Me.chkExistingFilter.Size = New System.Drawing.Size(51, 17)
        Me.chkExistingFilter.TabIndex = 20
        Me.chkExistingFilter.Text = "Filter:"
        Me.chkExistingFilter.UseVisualStyleBackColor = True
        '
        'chkShowRelatedImages
        '
        Me.chkShowRelatedImages.AutoSize = True
        Me.chkShowRelatedImages.Checked = True
        Me.chkShowRelatedImages.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowRelatedImages.Location = New System.Drawing.Point(4, 25)
        Me.chkShowRelatedImages.Name = "chkShowRelatedImages"
        Me.chkShowRelatedImages.Size = New System.Drawing.Size(258, 17)
        Me.chkShowRelatedImages.TabIndex = 18
        Me.chkShowRelatedImages.Text = "Only show images with relevant titles or file paths "
        Me.chkShowRelatedImages.UseVisualStyleBackColor = True
        '
        'RadShowImageFilenames
        '
        Me.RadShowImageFilenames.AutoSize = True
        Me.RadShowImageFilenames.Location = New System.Drawing.Point(117, 5)
        Me.RadShowImageFilenames.Name = "RadShowImageFilenames"
        Me.RadShowImageFilenames.Size = New System.Drawing.Size(133, 17)
        Me.RadShowImageFilenames.TabIndex = 17
        Me.RadShowImageFilenames.Text = "Show image file names"
        Me.RadShowImageFilenames.UseVisualStyleBackColor = True
        '
        'RadShowImageTitles
        '
        Me.RadShowImageTitles.AutoSize = True
        Me.RadShowImageTitles.Checked = True
        Me.RadShowImageTitles.Location = New System.Drawing.Point(4, 5)
        Me.RadShowImageTitles.Name = "RadShowImageTitles"
        Me.RadShowImageTitles.Size = New System.Drawing.Size(107, 17)
        Me.RadShowImageTitles.TabIndex = 16
        Me.RadShowImageTitles.TabStop = True
        Me.RadShowImageTitles.Text = "Show image titles"
        Me.RadShowImageTitles.UseVisualStyleBackColor = True
        '
        'lstImages
        '
        Me.lstImages.FormattingEnabled = True
        Me.lstImages.Location = New System.Drawing.Point(4, 74)
        Me.lstImages.Name = "lstImages"
        Me.lstImages.Size = New System.Drawing.Size(434, 82)
        Me.lstImages.TabIndex = 19
        '
        'PanExistingImageDetails
        '
        Me.PanExistingImageDetails.Controls.Add(Me.LabExistingImageDate)
        Me.PanExistingImageDetails.Controls.Add(Me.Label9)
        Me.PanExistingImageDetails.Controls.Add(Me.LabExistingImageTitle)
        Me.PanExistingImageDetails.Controls.Add(Me.Label7)
        Me.PanExistingImageDetails.Controls.Add(Me.Label6)
        Me.PanExistingImageDetails.Controls.Add(Me.LabExistingFilePath)
        Me.PanExistingImageDetails.Controls.Add(Me.Label4)
        Me.PanExistingImageDetails.Location = New System.Drawing.Point(128, 323)
        Me.PanExistingImageDetails.Name = "PanExistingImageDetails"
        Me.PanExistingImageDetails.Size = New System.Drawing.Size(293, 183)
        Me.PanExistingImageDetails.TabIndex = 15
        '
        'LabExistingImageDate
        '
        Me.LabExistingImageDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabExistingImageDate.Location = New System.Drawing.Point(39, 56)
        Me.LabExistingImageDate.Name = "LabExistingImageDate"
        Me.LabExistingImageDate.Size = New System.Drawing.Size(180, 18)
        Me.LabExistingImageDate.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Date:"
        '
        'LabExistingImageTitle
        '
        Me.LabExistingImageTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabExistingImageTitle.Location = New System.Drawing.Point(40, 29)
        Me.LabExistingImageTitle.Name = "LabExistingImageTitle"
        Me.LabExistingImageTitle.Size = New System.Drawing.Size(247, 18)
        Me.LabExistingImageTitle.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Title:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "File:"
        '
        'LabExistingFilePath
        '
        Me.LabExistingFilePath.Location = New System.Drawing.Point(40, 90)
        Me.LabExistingFilePath.Name = "LabExistingFilePath"
        Me.LabExistingFilePath.Size = New System.Drawing.Size(247, 56)
        Me.LabExistingFilePath.TabIndex = 6
        Me.LabExistingFilePath.Text = "No file currently selected"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(2, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Image Details"
        '
        'lstdebug
        '
        Me.lstdebug.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstdebug.FormattingEnabled = True
        Me.lstdebug.Location = New System.Drawing.Point(105, 161)
        Me.lstdebug.Name = "lstdebug"
        Me.lstdebug.Size = New System.Drawing.Size(314, 121)
        Me.lstdebug.TabIndex = 10
        '
        'VScrollBar1
        '
        Me.VScrollBar1.LargeChange = 101
        Me.VScrollBar1.Location = New System.Drawing.Point(66, -176)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 80)
        Me.VScrollBar1.SmallChange = 20
        Me.VScrollBar1.TabIndex = 7
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 101
        Me.HScrollBar1.Location = New System.Drawing.Point(79, 540)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(80, 17)
        Me.HScrollBar1.SmallChange = 20
        Me.HScrollBar1.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoScrollMinSize = New System.Drawing.Size(0, 525)
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.PanNeworExistingImage)
        Me.Panel1.Controls.Add(Me.CmdHideShowPanel)
        Me.Panel1.Controls.Add(Me.PanImageNeworOld)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(309, 569)
        Me.Panel1.TabIndex = 0
        '
        'PanNeworExistingImage
        '
        Me.PanNeworExistingImage.Controls.Add(Me.RadExistingImage)
        Me.PanNeworExistingImage.Controls.Add(Me.RadNewImage)
        Me.PanNeworExistingImage.Location = New System.Drawing.Point(18, 6)
        Me.PanNeworExistingImage.Name = "PanNeworExistingImage"
        Me.PanNeworExistingImage.Size = New System.Drawing.Size(288, 55)
        Me.PanNeworExistingImage.TabIndex = 13
        '
        'RadExistingImage
        '
        Me.RadExistingImage.AutoSize = True
        Me.RadExistingImage.Location = New System.Drawing.Point(12, 30)
        Me.RadExistingImage.Name = "RadExistingImage"
        Me.RadExistingImage.Size = New System.Drawing.Size(196, 17)
        Me.RadExistingImage.TabIndex = 14
        Me.RadExistingImage.TabStop = True
        Me.RadExistingImage.Text = "Link existing image already in the file"
        Me.aToolTip.SetToolTip(Me.RadExistingImage, "Link an image to the entry that is already a media record within the family histo" &
        "ry file")
        Me.RadExistingImage.UseVisualStyleBackColor = True
        '
        'RadNewImage
        '
        Me.RadNewImage.AutoSize = True
        Me.RadNewImage.Checked = True
        Me.RadNewImage.Location = New System.Drawing.Point(12, 8)
        Me.RadNewImage.Name = "RadNewImage"
        Me.RadNewImage.Size = New System.Drawing.Size(99, 17)
        Me.RadNewImage.TabIndex = 13
        Me.RadNewImage.TabStop = True
        Me.RadNewImage.Text = "Link new image"
        Me.aToolTip.SetToolTip(Me.RadNewImage, "Link an entirely new image to this entry")
        Me.RadNewImage.UseVisualStyleBackColor = True
        '
        'CmdHideShowPanel
        '
        Me.CmdHideShowPanel.Location = New System.Drawing.Point(0, 0)
        Me.CmdHideShowPanel.Name = "CmdHideShowPanel"
        Me.CmdHideShowPanel.Size = New System.Drawing.Size(15, 89)
        Me.CmdHideShowPanel.TabIndex = 12
        Me.CmdHideShowPanel.Text = ">"
        Me.CmdHideShowPanel.UseVisualStyleBackColor = True
        '
        'PanImageNeworOld
        '
        Me.PanImageNeworOld.Controls.Add(Me.PanTitle)
        Me.PanImageNeworOld.Controls.Add(Me.PanButtons)
        Me.PanImageNeworOld.Controls.Add(Me.PanChooseFile)
        Me.PanImageNeworOld.Location = New System.Drawing.Point(18, 67)
        Me.PanImageNeworOld.Name = "PanImageNeworOld"
        Me.PanImageNeworOld.Size = New System.Drawing.Size(288, 490)
        Me.PanImageNeworOld.TabIndex = 1
        '
        'PanTitle
        '
        Me.PanTitle.Controls.Add(Me.TxtAdditionalInformation)
        Me.PanTitle.Controls.Add(Me.Label8)
        Me.PanTitle.Controls.Add(Me.cmdKeyFlatButtonwords)
        Me.PanTitle.Controls.Add(Me.txtKeywords)
        Me.PanTitle.Controls.Add(Me.Label5)
        Me.PanTitle.Controls.Add(Me.cmdEditTemplateItems)
        Me.PanTitle.Controls.Add(Me.TxtCustomTitle)
        Me.PanTitle.Controls.Add(Me.ChkRename)
        Me.PanTitle.Controls.Add(Me.LabPreviewImageTemplate)
        Me.PanTitle.Controls.Add(Me.RadTitleCustom)
        Me.PanTitle.Controls.Add(Me.RadTitleImageTemplate)
        Me.PanTitle.Controls.Add(Me.LabPreviewSourceTitle)
        Me.PanTitle.Controls.Add(Me.RadTitleSourceTitle)
        Me.PanTitle.Controls.Add(Me.LabPreviewFilename)
        Me.PanTitle.Controls.Add(Me.RadTitleFilename)
        Me.PanTitle.Controls.Add(Me.Label2)
        Me.PanTitle.Enabled = False
        Me.PanTitle.Location = New System.Drawing.Point(8, 113)
        Me.PanTitle.Name = "PanTitle"
        Me.PanTitle.Size = New System.Drawing.Size(272, 321)
        Me.PanTitle.TabIndex = 4
        Me.PanTitle.Visible = False
        '
        'TxtAdditionalInformation
        '
        Me.TxtAdditionalInformation.AllowAccents = True
        Me.TxtAdditionalInformation.Enabled = False
        Me.TxtAdditionalInformation.Location = New System.Drawing.Point(36, 295)
        Me.TxtAdditionalInformation.Name = "TxtAdditionalInformation"
        Me.TxtAdditionalInformation.Size = New System.Drawing.Size(223, 20)
        Me.TxtAdditionalInformation.TabIndex = 30
        Me.aToolTip.SetToolTip(Me.TxtAdditionalInformation, "Additional information can be entered here to appear in the image title." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This requires the use of an image templ" &
        "ate including the {IMAGEINFO} key word.")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 279)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(111, 13)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Additional Information:"
        '
        'cmdKeyFlatButtonwords
        '
        Me.cmdKeyFlatButtonwords.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdKeyFlatButtonwords.Location = New System.Drawing.Point(239, 256)
        Me.cmdKeyFlatButtonwords.Name = "cmdKeyFlatButtonwords"
        Me.cmdKeyFlatButtonwords.Size = New System.Drawing.Size(20, 20)
        Me.cmdKeyFlatButtonwords.TabIndex = 28
        Me.cmdKeyFlatButtonwords.Text = "…"
        Me.aToolTip.SetToolTip(Me.cmdKeyFlatButtonwords, "Opens a dialogue window to add or edit keywords to the list.")
        Me.cmdKeyFlatButtonwords.UseVisualStyleBackColor = True
        '
        'txtKeywords
        '
        Me.txtKeywords.AllowAccents = True
        Me.txtKeywords.Location = New System.Drawing.Point(36, 256)
        Me.txtKeywords.Name = "txtKeywords"
        Me.txtKeywords.Size = New System.Drawing.Size(204, 20)
        Me.txtKeywords.TabIndex = 27
        Me.aToolTip.SetToolTip(Me.txtKeywords, "Optionally enter keywords to associate with this image. Each keyword should be se" &
        "parated by commas. Alternatively click the button to select from a list of keywo" &
        "rds.")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 241)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Keywords"
        '
        'cmdEditTemplateItems
        '
        Me.cmdEditTemplateItems.Location = New System.Drawing.Point(142, 118)
        Me.cmdEditTemplateItems.Name = "cmdEditTemplateItems"
        Me.cmdEditTemplateItems.Size = New System.Drawing.Size(117, 23)
        Me.cmdEditTemplateItems.TabIndex = 23
        Me.cmdEditTemplateItems.Text = "&Edit Template Items"
        Me.aToolTip.SetToolTip(Me.cmdEditTemplateItems, "Edit the values that will be filled in to the template to create the new image ti" &
        "tle")
        Me.cmdEditTemplateItems.UseVisualStyleBackColor = True
        Me.cmdEditTemplateItems.Visible = False
        '
        'TxtCustomTitle
        '
        Me.TxtCustomTitle.AllowAccents = True
        Me.TxtCustomTitle.Location = New System.Drawing.Point(36, 191)
        Me.TxtCustomTitle.Name = "TxtCustomTitle"
        Me.TxtCustomTitle.Size = New System.Drawing.Size(223, 20)
        Me.TxtCustomTitle.TabIndex = 25
        '
        'ChkRename
        '
        Me.ChkRename.AutoSize = True
        Me.ChkRename.Location = New System.Drawing.Point(13, 219)
        Me.ChkRename.Name = "ChkRename"
        Me.ChkRename.Size = New System.Drawing.Size(145, 17)
        Me.ChkRename.TabIndex = 26
        Me.ChkRename.Text = "Rename file to match title"
        Me.aToolTip.SetToolTip(Me.ChkRename, "If this option is ticked, when the entry is saved, the file will be renamed to ma" &
        "tch the media title specified.")
        Me.ChkRename.UseVisualStyleBackColor = True
        '
        'LabPreviewImageTemplate
        '
        Me.LabPreviewImageTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabPreviewImageTemplate.Location = New System.Drawing.Point(33, 146)
        Me.LabPreviewImageTemplate.Name = "LabPreviewImageTemplate"
        Me.LabPreviewImageTemplate.Size = New System.Drawing.Size(236, 18)
        Me.LabPreviewImageTemplate.TabIndex = 11
        Me.aToolTip.SetToolTip(Me.LabPreviewImageTemplate, "test")
        Me.LabPreviewImageTemplate.UseMnemonic = False
        '
        'RadTitleCustom
        '
        Me.RadTitleCustom.AutoSize = True
        Me.RadTitleCustom.Location = New System.Drawing.Point(13, 167)
        Me.RadTitleCustom.Name = "RadTitleCustom"
        Me.RadTitleCustom.Size = New System.Drawing.Size(118, 17)
        Me.RadTitleCustom.TabIndex = 24
        Me.RadTitleCustom.Text = "Enter your own title:"
        Me.aToolTip.SetToolTip(Me.RadTitleCustom, "When the entry is saved, the media record created will be given the title specifi" &
        "ed")
        Me.RadTitleCustom.UseVisualStyleBackColor = True
        '
        'RadTitleImageTemplate
        '
        Me.RadTitleImageTemplate.AutoSize = True
        Me.RadTitleImageTemplate.Location = New System.Drawing.Point(13, 121)
        Me.RadTitleImageTemplate.Name = "RadTitleImageTemplate"
        Me.RadTitleImageTemplate.Size = New System.Drawing.Size(123, 17)
        Me.RadTitleImageTemplate.TabIndex = 22
        Me.RadTitleImageTemplate.Text = "Use Image Template"
        Me.aToolTip.SetToolTip(Me.RadTitleImageTemplate, "When the entry is saved, the media record created will be given a title based on " &
        "the image template." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The image template can be specifed on the Options screen (under the too" &
        "ls menu on the main form)")
        Me.RadTitleImageTemplate.UseVisualStyleBackColor = True
        '
        'LabPreviewSourceTitle
        '
        Me.LabPreviewSourceTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabPreviewSourceTitle.Location = New System.Drawing.Point(33, 90)
        Me.LabPreviewSourceTitle.Name = "LabPreviewSourceTitle"
        Me.LabPreviewSourceTitle.Size = New System.Drawing.Size(225, 18)
        Me.LabPreviewSourceTitle.TabIndex = 8
        Me.LabPreviewSourceTitle.UseMnemonic = False
        '
        'RadTitleSourceTitle
        '
        Me.RadTitleSourceTitle.AutoSize = True
        Me.RadTitleSourceTitle.Location = New System.Drawing.Point(13, 70)
        Me.RadTitleSourceTitle.Name = "RadTitleSourceTitle"
        Me.RadTitleSourceTitle.Size = New System.Drawing.Size(242, 17)
        Me.RadTitleSourceTitle.TabIndex = 21
        Me.RadTitleSourceTitle.Text = "Same as source title (recording method 1 only)"
        Me.aToolTip.SetToolTip(Me.RadTitleSourceTitle, resources.GetString("RadTitleSourceTitle.ToolTip"))
        Me.RadTitleSourceTitle.UseVisualStyleBackColor = True
        '
        'LabPreviewFilename
        '
        Me.LabPreviewFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabPreviewFilename.Location = New System.Drawing.Point(33, 49)
        Me.LabPreviewFilename.Name = "LabPreviewFilename"
        Me.LabPreviewFilename.Size = New System.Drawing.Size(225, 18)
        Me.LabPreviewFilename.TabIndex = 6
        Me.LabPreviewFilename.UseMnemonic = False
        '
        'RadTitleFilename
        '
        Me.RadTitleFilename.AutoSize = True
        Me.RadTitleFilename.Checked = True
        Me.RadTitleFilename.Location = New System.Drawing.Point(13, 25)
        Me.RadTitleFilename.Name = "RadTitleFilename"
        Me.RadTitleFilename.Size = New System.Drawing.Size(108, 17)
        Me.RadTitleFilename.TabIndex = 20
        Me.RadTitleFilename.TabStop = True
        Me.RadTitleFilename.Text = "Same as filename"
        Me.aToolTip.SetToolTip(Me.RadTitleFilename, "When the entry is saved, the media record created will have the same title as the" &
        " file")
        Me.RadTitleFilename.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Image (Media Record) Title"
        '
        'PanButtons
        '
        Me.PanButtons.Controls.Add(Me.cmdSaveAndCloseImage)
        Me.PanButtons.Controls.Add(Me.cmdCancel)
        Me.PanButtons.Controls.Add(Me.cmdSaveImage)
        Me.PanButtons.Location = New System.Drawing.Point(8, 440)
        Me.PanButtons.Name = "PanButtons"
        Me.PanButtons.Size = New System.Drawing.Size(272, 38)
        Me.PanButtons.TabIndex = 5
        '
        'cmdSaveAndCloseImage
        '
        Me.cmdSaveAndCloseImage.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSaveAndCloseImage.Enabled = False
        Me.cmdSaveAndCloseImage.Location = New System.Drawing.Point(94, 8)
        Me.cmdSaveAndCloseImage.Name = "cmdSaveAndCloseImage"
        Me.cmdSaveAndCloseImage.Size = New System.Drawing.Size(85, 23)
        Me.cmdSaveAndCloseImage.TabIndex = 30
        Me.cmdSaveAndCloseImage.Text = "Save & Close"
        Me.aToolTip.SetToolTip(Me.cmdSaveAndCloseImage, "Link this image to the entry with options specified")
        Me.cmdSaveAndCloseImage.UseMnemonic = False
        Me.cmdSaveAndCloseImage.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdCancel.Location = New System.Drawing.Point(184, 8)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(85, 23)
        Me.cmdCancel.TabIndex = 31
        Me.cmdCancel.Text = "&Cancel"
        Me.aToolTip.SetToolTip(Me.cmdCancel, "Cancel changes made to this image")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSaveImage
        '
        Me.cmdSaveImage.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSaveImage.Enabled = False
        Me.cmdSaveImage.Location = New System.Drawing.Point(4, 8)
        Me.cmdSaveImage.Name = "cmdSaveImage"
        Me.cmdSaveImage.Size = New System.Drawing.Size(85, 23)
        Me.cmdSaveImage.TabIndex = 29
        Me.cmdSaveImage.Text = "&Save"
        Me.aToolTip.SetToolTip(Me.cmdSaveImage, "Link this image to the entry with options specified")
        Me.cmdSaveImage.UseVisualStyleBackColor = True
        '
        'PanChooseFile
        '
        Me.PanChooseFile.Controls.Add(Me.txtFileName)
        Me.PanChooseFile.Controls.Add(Me.lblFileName)
        Me.PanChooseFile.Controls.Add(Me.cmdPasteImage)
        Me.PanChooseFile.Controls.Add(Me.CmdSelectFile)
        Me.PanChooseFile.Controls.Add(Me.LabNewFileName)
        Me.PanChooseFile.Controls.Add(Me.Label3)
        Me.PanChooseFile.Location = New System.Drawing.Point(8, 7)
        Me.PanChooseFile.Name = "PanChooseFile"
        Me.PanChooseFile.Size = New System.Drawing.Size(272, 101)
        Me.PanChooseFile.TabIndex = 3
        '
        'txtFileName
        '
        Me.txtFileName.AllowAccents = True
        Me.txtFileName.Location = New System.Drawing.Point(57, 37)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(202, 20)
        Me.txtFileName.TabIndex = 26
        Me.txtFileName.Visible = False
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(3, 40)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(52, 13)
        Me.lblFileName.TabIndex = 17
        Me.lblFileName.Text = "Filename:"
        Me.lblFileName.Visible = False
        '
        'cmdPasteImage
        '
        Me.cmdPasteImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPasteImage.Location = New System.Drawing.Point(104, 69)
        Me.cmdPasteImage.Name = "cmdPasteImage"
        Me.cmdPasteImage.Size = New System.Drawing.Size(75, 23)
        Me.cmdPasteImage.TabIndex = 16
        Me.cmdPasteImage.Text = "Paste Image"
        Me.aToolTip.SetToolTip(Me.cmdPasteImage, "Select the file to be linked")
        Me.cmdPasteImage.UseVisualStyleBackColor = True
        '
        'CmdSelectFile
        '
        Me.CmdSelectFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSelectFile.Location = New System.Drawing.Point(183, 69)
        Me.CmdSelectFile.Name = "CmdSelectFile"
        Me.CmdSelectFile.Size = New System.Drawing.Size(75, 23)
        Me.CmdSelectFile.TabIndex = 15
        Me.CmdSelectFile.Text = "Select &File..."
        Me.aToolTip.SetToolTip(Me.CmdSelectFile, "Select the file to be linked")
        Me.CmdSelectFile.UseVisualStyleBackColor = True
        '
        'LabNewFileName
        '
        Me.LabNewFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabNewFileName.Location = New System.Drawing.Point(40, 10)
        Me.LabNewFileName.Name = "LabNewFileName"
        Me.LabNewFileName.Size = New System.Drawing.Size(230, 56)
        Me.LabNewFileName.TabIndex = 4
        Me.LabNewFileName.Text = "No file currently selected"
        Me.LabNewFileName.UseMnemonic = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "File:"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'aToolTip
        '
        Me.aToolTip.AutoPopDelay = 20000
        Me.aToolTip.InitialDelay = 500
        Me.aToolTip.ReshowDelay = 100
        '
        'PicOriginal
        '
        Me.PicOriginal.BackColor = System.Drawing.Color.Black
        Me.PicOriginal.Location = New System.Drawing.Point(2000, 2000)
        Me.PicOriginal.Name = "PicOriginal"
        Me.PicOriginal.Size = New System.Drawing.Size(100, MagnifyTarget)
        Me.PicOriginal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicOriginal.TabIndex = 12
        Me.PicOriginal.TabStop = False
        Me.PicOriginal.Visible = False
        '
        'PicDrawBuff
        '
        Me.PicDrawBuff.Location = New System.Drawing.Point(956, 4)
        Me.PicDrawBuff.Name = "PicDrawBuff"
        Me.PicDrawBuff.Size = New System.Drawing.Size(100, MagnifyTarget)
        Me.PicDrawBuff.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicDrawBuff.TabIndex = 11
        Me.PicDrawBuff.TabStop = False
        Me.PicDrawBuff.Visible = False
        '
        'frmImageViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(789, 633)
        Me.Controls.Add(Me.SpltImageViewer)
        Me.Controls.Add(Me.PanTools)
        Me.Controls.Add(Me.PicOriginal)
        Me.Controls.Add(Me.PicDrawBuff)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.Name = "frmImageViewer"
        Me.Text = "Ancestral Sources - Image Viewer"
        Me.PanTools.ResumeLayout(False)
        Me.PanTools.PerformLayout()
        Me.PanZoom.ResumeLayout(False)
        Me.PanZoom.PerformLayout()
        Me.PanThumbnails.ResumeLayout(False)
        CType(Me.PicImage2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImage1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConMenPicMain.ResumeLayout(False)
        Me.SpltImageViewer.Panel1.ResumeLayout(False)
        Me.SpltImageViewer.Panel2.ResumeLayout(False)
        Me.SpltImageViewer.Panel2.PerformLayout()
        CType(Me.SpltImageViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpltImageViewer.ResumeLayout(False)
        Me.PanChooseExistingImage.ResumeLayout(False)
        Me.PanChooseExistingImage.PerformLayout()
        Me.PanExistingImageDetails.ResumeLayout(False)
        Me.PanExistingImageDetails.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.PanNeworExistingImage.ResumeLayout(False)
        Me.PanNeworExistingImage.PerformLayout()
        Me.PanImageNeworOld.ResumeLayout(False)
        Me.PanTitle.ResumeLayout(False)
        Me.PanTitle.PerformLayout()
        Me.PanButtons.ResumeLayout(False)
        Me.PanChooseFile.ResumeLayout(False)
        Me.PanChooseFile.PerformLayout()
        CType(Me.PicOriginal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicDrawBuff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
