<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomise
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.PanMain = New System.Windows.Forms.Panel()
		Me.chkComboBorderHighlight = New System.Windows.Forms.CheckBox()
		Me.chkComboBorder = New System.Windows.Forms.CheckBox()
		Me.labColourButtonBackground = New System.Windows.Forms.Label()
		Me.lblButtonBackgroundCaption = New System.Windows.Forms.Label()
		Me.cmbButtonStyle = New AncestralSources.clsExtendedComboBox()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.labButtonText = New System.Windows.Forms.Label()
		Me.Label18 = New System.Windows.Forms.Label()
		Me.labColourTextTreeFemale = New System.Windows.Forms.Label()
		Me.labColourTextTreeMale = New System.Windows.Forms.Label()
		Me.Label22 = New System.Windows.Forms.Label()
		Me.Label21 = New System.Windows.Forms.Label()
		Me.labColourDisabled = New System.Windows.Forms.Label()
		Me.labColourDataGridRowHighlight = New System.Windows.Forms.Label()
		Me.labColourDataGridCellText = New System.Windows.Forms.Label()
		Me.labColourDataGridCellBackground = New System.Windows.Forms.Label()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.chkFlatStyle = New System.Windows.Forms.CheckBox()
		Me.ddlToobarSize = New AncestralSources.clsExtendedComboBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.LabTextListTextPaleColour = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.LabLinkColour = New System.Windows.Forms.Label()
		Me.LabTextListTextColour = New System.Windows.Forms.Label()
		Me.PicTextList = New System.Windows.Forms.PictureBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.LabTextColour = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.LabFont = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.cmdFont = New AncestralSources.clsExtendedButton()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.PicSubPanel = New System.Windows.Forms.PictureBox()
		Me.PicPanel = New System.Windows.Forms.PictureBox()
		Me.PicForm = New System.Windows.Forms.PictureBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.ddlScheme = New AncestralSources.clsExtendedComboBox()
		Me.cmdOK = New AncestralSources.clsExtendedButton()
		Me.cmdCancel = New AncestralSources.clsExtendedButton()
		Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
		Me.FontDialog1 = New System.Windows.Forms.FontDialog()
		Me.cmdShare = New AncestralSources.clsExtendedButton()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdApply = New AncestralSources.clsExtendedButton()
		Me.PanMain.SuspendLayout()
		CType(Me.PicTextList, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicSubPanel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicPanel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicForm, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'PanMain
		'
		Me.PanMain.Controls.Add(Me.chkComboBorderHighlight)
		Me.PanMain.Controls.Add(Me.chkComboBorder)
		Me.PanMain.Controls.Add(Me.labColourButtonBackground)
		Me.PanMain.Controls.Add(Me.lblButtonBackgroundCaption)
		Me.PanMain.Controls.Add(Me.cmbButtonStyle)
		Me.PanMain.Controls.Add(Me.Label17)
		Me.PanMain.Controls.Add(Me.labButtonText)
		Me.PanMain.Controls.Add(Me.Label18)
		Me.PanMain.Controls.Add(Me.labColourTextTreeFemale)
		Me.PanMain.Controls.Add(Me.labColourTextTreeMale)
		Me.PanMain.Controls.Add(Me.Label22)
		Me.PanMain.Controls.Add(Me.Label21)
		Me.PanMain.Controls.Add(Me.labColourDisabled)
		Me.PanMain.Controls.Add(Me.labColourDataGridRowHighlight)
		Me.PanMain.Controls.Add(Me.labColourDataGridCellText)
		Me.PanMain.Controls.Add(Me.labColourDataGridCellBackground)
		Me.PanMain.Controls.Add(Me.Label16)
		Me.PanMain.Controls.Add(Me.Label15)
		Me.PanMain.Controls.Add(Me.Label14)
		Me.PanMain.Controls.Add(Me.Label13)
		Me.PanMain.Controls.Add(Me.chkFlatStyle)
		Me.PanMain.Controls.Add(Me.ddlToobarSize)
		Me.PanMain.Controls.Add(Me.Label11)
		Me.PanMain.Controls.Add(Me.LabTextListTextPaleColour)
		Me.PanMain.Controls.Add(Me.Label12)
		Me.PanMain.Controls.Add(Me.LabLinkColour)
		Me.PanMain.Controls.Add(Me.LabTextListTextColour)
		Me.PanMain.Controls.Add(Me.PicTextList)
		Me.PanMain.Controls.Add(Me.Label10)
		Me.PanMain.Controls.Add(Me.Label9)
		Me.PanMain.Controls.Add(Me.Label8)
		Me.PanMain.Controls.Add(Me.LabTextColour)
		Me.PanMain.Controls.Add(Me.Label7)
		Me.PanMain.Controls.Add(Me.Label6)
		Me.PanMain.Controls.Add(Me.LabFont)
		Me.PanMain.Controls.Add(Me.Label5)
		Me.PanMain.Controls.Add(Me.cmdFont)
		Me.PanMain.Controls.Add(Me.Label4)
		Me.PanMain.Controls.Add(Me.Label3)
		Me.PanMain.Controls.Add(Me.Label2)
		Me.PanMain.Controls.Add(Me.PicSubPanel)
		Me.PanMain.Controls.Add(Me.PicPanel)
		Me.PanMain.Controls.Add(Me.PicForm)
		Me.PanMain.Controls.Add(Me.Label1)
		Me.PanMain.Controls.Add(Me.ddlScheme)
		Me.PanMain.Location = New System.Drawing.Point(13, 13)
		Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
		Me.PanMain.Name = "PanMain"
		Me.PanMain.Size = New System.Drawing.Size(753, 324)
		Me.PanMain.TabIndex = 0
		'
		'chkComboBorderHighlight
		'
		Me.chkComboBorderHighlight.AutoSize = True
		Me.chkComboBorderHighlight.Location = New System.Drawing.Point(502, 266)
		Me.chkComboBorderHighlight.Name = "chkComboBorderHighlight"
		Me.chkComboBorderHighlight.Size = New System.Drawing.Size(158, 17)
		Me.chkComboBorderHighlight.TabIndex = 52
		Me.chkComboBorderHighlight.Text = "Combo Box Border Highlight"
		Me.ToolTip1.SetToolTip(Me.chkComboBorderHighlight, "Ticking this option will make the current custom colour scheme use" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a" &
        " flatter modern style for buttons and some other interface features.")
		Me.chkComboBorderHighlight.UseVisualStyleBackColor = True
		'
		'chkComboBorder
		'
		Me.chkComboBorder.AutoSize = True
		Me.chkComboBorder.Location = New System.Drawing.Point(502, 243)
		Me.chkComboBorder.Name = "chkComboBorder"
		Me.chkComboBorder.Size = New System.Drawing.Size(114, 17)
		Me.chkComboBorder.TabIndex = 51
		Me.chkComboBorder.Text = "Combo Box Border"
		Me.ToolTip1.SetToolTip(Me.chkComboBorder, "Ticking this option will make combo box (drop-down list)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bordera visible")
		Me.chkComboBorder.UseVisualStyleBackColor = True
		'
		'labColourButtonBackground
		'
		Me.labColourButtonBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.labColourButtonBackground.Location = New System.Drawing.Point(621, 187)
		Me.labColourButtonBackground.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.labColourButtonBackground.Name = "labColourButtonBackground"
		Me.labColourButtonBackground.Size = New System.Drawing.Size(114, 28)
		Me.labColourButtonBackground.TabIndex = 43
		Me.labColourButtonBackground.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.labColourButtonBackground, "Background colour for census grid. Click to define custom colour")
		'
		'lblButtonBackgroundCaption
		'
		Me.lblButtonBackgroundCaption.AutoSize = True
		Me.lblButtonBackgroundCaption.Location = New System.Drawing.Point(499, 195)
		Me.lblButtonBackgroundCaption.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblButtonBackgroundCaption.Name = "lblButtonBackgroundCaption"
		Me.lblButtonBackgroundCaption.Size = New System.Drawing.Size(99, 13)
		Me.lblButtonBackgroundCaption.TabIndex = 42
		Me.lblButtonBackgroundCaption.Text = "Button Background"
		'
		'cmbButtonStyle
		'
		Me.cmbButtonStyle.AutoComplete = False
		Me.cmbButtonStyle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbButtonStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbButtonStyle.FormattingEnabled = True
		Me.cmbButtonStyle.Items.AddRange(New Object() {"Standard system", "Flat", "Coloured"})
		Me.cmbButtonStyle.Location = New System.Drawing.Point(621, 155)
		Me.cmbButtonStyle.Name = "cmbButtonStyle"
		Me.cmbButtonStyle.Size = New System.Drawing.Size(121, 21)
		Me.cmbButtonStyle.TabIndex = 41
		'
		'Label17
		'
		Me.Label17.Location = New System.Drawing.Point(499, 160)
		Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(100, 23)
		Me.Label17.TabIndex = 40
		Me.Label17.Text = "Button Style"
		'
		'labButtonText
		'
		Me.labButtonText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.labButtonText.Location = New System.Drawing.Point(621, 115)
		Me.labButtonText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.labButtonText.Name = "labButtonText"
		Me.labButtonText.Size = New System.Drawing.Size(114, 28)
		Me.labButtonText.TabIndex = 39
		Me.labButtonText.Text = "Text Colour"
		Me.labButtonText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.labButtonText, "Button text colour. Click to define custom colour")
		'
		'Label18
		'
		Me.Label18.Location = New System.Drawing.Point(499, 123)
		Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(100, 23)
		Me.Label18.TabIndex = 38
		Me.Label18.Text = "Button Text Colour"
		'
		'labColourTextTreeFemale
		'
		Me.labColourTextTreeFemale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.labColourTextTreeFemale.Location = New System.Drawing.Point(621, 81)
		Me.labColourTextTreeFemale.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.labColourTextTreeFemale.Name = "labColourTextTreeFemale"
		Me.labColourTextTreeFemale.Size = New System.Drawing.Size(114, 28)
		Me.labColourTextTreeFemale.TabIndex = 37
		Me.labColourTextTreeFemale.Text = "Text Colour"
		Me.labColourTextTreeFemale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.labColourTextTreeFemale, "Colour used on the tree view for females. Click to define custom colour")
		'
		'labColourTextTreeMale
		'
		Me.labColourTextTreeMale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.labColourTextTreeMale.Location = New System.Drawing.Point(621, 47)
		Me.labColourTextTreeMale.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.labColourTextTreeMale.Name = "labColourTextTreeMale"
		Me.labColourTextTreeMale.Size = New System.Drawing.Size(114, 28)
		Me.labColourTextTreeMale.TabIndex = 36
		Me.labColourTextTreeMale.Text = "Text Colour"
		Me.labColourTextTreeMale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.labColourTextTreeMale, "Colour used on the tree view for males. Click to define custom colour")
		'
		'Label22
		'
		Me.Label22.Location = New System.Drawing.Point(499, 89)
		Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label22.Name = "Label22"
		Me.Label22.Size = New System.Drawing.Size(100, 23)
		Me.Label22.TabIndex = 35
		Me.Label22.Text = "Tree female"
		'
		'Label21
		'
		Me.Label21.Location = New System.Drawing.Point(499, 54)
		Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label21.Name = "Label21"
		Me.Label21.Size = New System.Drawing.Size(100, 23)
		Me.Label21.TabIndex = 34
		Me.Label21.Text = "Tree male"
		'
		'labColourDisabled
		'
		Me.labColourDisabled.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.labColourDisabled.Location = New System.Drawing.Point(372, 222)
		Me.labColourDisabled.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.labColourDisabled.Name = "labColourDisabled"
		Me.labColourDisabled.Size = New System.Drawing.Size(114, 28)
		Me.labColourDisabled.TabIndex = 33
		Me.labColourDisabled.Text = "Text Colour"
		Me.labColourDisabled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.labColourDisabled, "Colour used when text is disabled. Click to define custom colour")
		'
		'labColourDataGridRowHighlight
		'
		Me.labColourDataGridRowHighlight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.labColourDataGridRowHighlight.Location = New System.Drawing.Point(372, 187)
		Me.labColourDataGridRowHighlight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.labColourDataGridRowHighlight.Name = "labColourDataGridRowHighlight"
		Me.labColourDataGridRowHighlight.Size = New System.Drawing.Size(114, 28)
		Me.labColourDataGridRowHighlight.TabIndex = 32
		Me.labColourDataGridRowHighlight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.labColourDataGridRowHighlight, "Colour used on census convert screen when grid row is highlighted. Click to defin" &
        "e custom colour")
		'
		'labColourDataGridCellText
		'
		Me.labColourDataGridCellText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.labColourDataGridCellText.Location = New System.Drawing.Point(372, 150)
		Me.labColourDataGridCellText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.labColourDataGridCellText.Name = "labColourDataGridCellText"
		Me.labColourDataGridCellText.Size = New System.Drawing.Size(114, 28)
		Me.labColourDataGridCellText.TabIndex = 31
		Me.labColourDataGridCellText.Text = "Text Colour"
		Me.labColourDataGridCellText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.labColourDataGridCellText, "Text colour for census grid. Click to define custom colour")
		'
		'labColourDataGridCellBackground
		'
		Me.labColourDataGridCellBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.labColourDataGridCellBackground.Location = New System.Drawing.Point(372, 115)
		Me.labColourDataGridCellBackground.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.labColourDataGridCellBackground.Name = "labColourDataGridCellBackground"
		Me.labColourDataGridCellBackground.Size = New System.Drawing.Size(114, 28)
		Me.labColourDataGridCellBackground.TabIndex = 30
		Me.labColourDataGridCellBackground.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.labColourDataGridCellBackground, "Background colour for census grid. Click to define custom colour")
		'
		'Label16
		'
		Me.Label16.Location = New System.Drawing.Point(248, 230)
		Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(100, 23)
		Me.Label16.TabIndex = 29
		Me.Label16.Text = "Disabled Text"
		'
		'Label15
		'
		Me.Label15.Location = New System.Drawing.Point(250, 195)
		Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(100, 23)
		Me.Label15.TabIndex = 28
		Me.Label15.Text = "Grid row highlight"
		'
		'Label14
		'
		Me.Label14.Location = New System.Drawing.Point(250, 160)
		Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(100, 23)
		Me.Label14.TabIndex = 27
		Me.Label14.Text = "Grid Text"
		'
		'Label13
		'
		Me.Label13.Location = New System.Drawing.Point(250, 123)
		Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(100, 23)
		Me.Label13.TabIndex = 26
		Me.Label13.Text = "Grid Background"
		'
		'chkFlatStyle
		'
		Me.chkFlatStyle.AutoSize = True
		Me.chkFlatStyle.Location = New System.Drawing.Point(502, 220)
		Me.chkFlatStyle.Name = "chkFlatStyle"
		Me.chkFlatStyle.Size = New System.Drawing.Size(116, 17)
		Me.chkFlatStyle.TabIndex = 45
		Me.chkFlatStyle.Text = "Flat List/Textboxes"
		Me.ToolTip1.SetToolTip(Me.chkFlatStyle, "Ticking this option will make the current custom colour scheme use" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a" &
        " flatter modern style for buttons and some other interface features.")
		Me.chkFlatStyle.UseVisualStyleBackColor = True
		'
		'ddlToobarSize
		'
		Me.ddlToobarSize.AutoComplete = False
		Me.ddlToobarSize.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.ddlToobarSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ddlToobarSize.FormattingEnabled = True
		Me.ddlToobarSize.Items.AddRange(New Object() {"Normal", "Very Small", "Small", "Large", "Very Large"})
		Me.ddlToobarSize.Location = New System.Drawing.Point(621, 291)
		Me.ddlToobarSize.Name = "ddlToobarSize"
		Me.ddlToobarSize.Size = New System.Drawing.Size(121, 21)
		Me.ddlToobarSize.TabIndex = 60
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(499, 294)
		Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(100, 23)
		Me.Label11.TabIndex = 23
		Me.Label11.Text = "Toolbar image size:"
		'
		'LabTextListTextPaleColour
		'
		Me.LabTextListTextPaleColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.LabTextListTextPaleColour.Location = New System.Drawing.Point(128, 222)
		Me.LabTextListTextPaleColour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabTextListTextPaleColour.Name = "LabTextListTextPaleColour"
		Me.LabTextListTextPaleColour.Size = New System.Drawing.Size(114, 28)
		Me.LabTextListTextPaleColour.TabIndex = 22
		Me.LabTextListTextPaleColour.Text = "Pale Text Colour"
		Me.LabTextListTextPaleColour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.LabTextListTextPaleColour, "A paler text colour for some lists and text boxes. Click to define custom colour")
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(14, 230)
		Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(100, 23)
		Me.Label12.TabIndex = 21
		Me.Label12.Text = "List/textbox Text Pale"
		'
		'LabLinkColour
		'
		Me.LabLinkColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.LabLinkColour.Location = New System.Drawing.Point(128, 187)
		Me.LabLinkColour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabLinkColour.Name = "LabLinkColour"
		Me.LabLinkColour.Size = New System.Drawing.Size(114, 28)
		Me.LabLinkColour.TabIndex = 20
		Me.LabLinkColour.Text = "Text Colour"
		Me.LabLinkColour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.LabLinkColour, "Link text colour. Click to define custom colour")
		'
		'LabTextListTextColour
		'
		Me.LabTextListTextColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.LabTextListTextColour.Location = New System.Drawing.Point(372, 81)
		Me.LabTextListTextColour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabTextListTextColour.Name = "LabTextListTextColour"
		Me.LabTextListTextColour.Size = New System.Drawing.Size(114, 28)
		Me.LabTextListTextColour.TabIndex = 19
		Me.LabTextListTextColour.Text = "Text Colour"
		Me.LabTextListTextColour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.LabTextListTextColour, "Text colour for lists and text boxes. Click to define custom colour")
		'
		'PicTextList
		'
		Me.PicTextList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PicTextList.Location = New System.Drawing.Point(372, 47)
		Me.PicTextList.Margin = New System.Windows.Forms.Padding(4)
		Me.PicTextList.Name = "PicTextList"
		Me.PicTextList.Size = New System.Drawing.Size(114, 28)
		Me.PicTextList.TabIndex = 18
		Me.PicTextList.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicTextList, "Background colour for list and text boxes. Click to define custom colour")
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(14, 195)
		Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(100, 23)
		Me.Label10.TabIndex = 16
		Me.Label10.Text = "Link Colour"
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(248, 89)
		Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(100, 23)
		Me.Label9.TabIndex = 15
		Me.Label9.Text = "List/textbox Text Colour"
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(248, 54)
		Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(100, 23)
		Me.Label8.TabIndex = 14
		Me.Label8.Text = "List/textbox Colour"
		'
		'LabTextColour
		'
		Me.LabTextColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.LabTextColour.Location = New System.Drawing.Point(128, 152)
		Me.LabTextColour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabTextColour.Name = "LabTextColour"
		Me.LabTextColour.Size = New System.Drawing.Size(114, 28)
		Me.LabTextColour.TabIndex = 13
		Me.LabTextColour.Text = "Text Colour"
		Me.LabTextColour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.LabTextColour, "Standard text colour. Click to define custom colour")
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(14, 158)
		Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(100, 23)
		Me.Label7.TabIndex = 12
		Me.Label7.Text = "Text Colour"
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(14, 9)
		Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(100, 23)
		Me.Label6.TabIndex = 11
		Me.Label6.Text = "Choose a colour scheme from the list or create your own colour scheme by clicking" & _
    " on the colour boxes below. "
		'
		'LabFont
		'
		Me.LabFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.LabFont.Location = New System.Drawing.Point(57, 294)
		Me.LabFont.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabFont.Name = "LabFont"
		Me.LabFont.Size = New System.Drawing.Size(307, 23)
		Me.LabFont.TabIndex = 10
		Me.LabFont.Text = "Label6"
		'
		'Label5
		'
		Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label5.Location = New System.Drawing.Point(14, 294)
		Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(100, 23)
		Me.Label5.TabIndex = 9
		Me.Label5.Text = "Font:"
		'
		'cmdFont
		'
		Me.cmdFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdFont.Location = New System.Drawing.Point(372, 289)
		Me.cmdFont.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdFont.Name = "cmdFont"
		Me.cmdFont.Size = New System.Drawing.Size(76, 23)
		Me.cmdFont.TabIndex = 1
		Me.cmdFont.Text = "&Font..."
		Me.ToolTip1.SetToolTip(Me.cmdFont, "Choose font and size to use in Ancestral Sources")
		Me.cmdFont.UseVisualStyleBackColor = True
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(15, 123)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(100, 23)
		Me.Label4.TabIndex = 7
		Me.Label4.Text = "Sub-panel Colour"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(15, 88)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(100, 23)
		Me.Label3.TabIndex = 6
		Me.Label3.Text = "Panel Colour"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(15, 54)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(100, 23)
		Me.Label2.TabIndex = 5
		Me.Label2.Text = "Form Colour"
		'
		'PicSubPanel
		'
		Me.PicSubPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PicSubPanel.Location = New System.Drawing.Point(128, 117)
		Me.PicSubPanel.Margin = New System.Windows.Forms.Padding(4)
		Me.PicSubPanel.Name = "PicSubPanel"
		Me.PicSubPanel.Size = New System.Drawing.Size(114, 28)
		Me.PicSubPanel.TabIndex = 4
		Me.PicSubPanel.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicSubPanel, "Sub-panel colour. Click to define custom colour")
		'
		'PicPanel
		'
		Me.PicPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PicPanel.Location = New System.Drawing.Point(128, 82)
		Me.PicPanel.Margin = New System.Windows.Forms.Padding(4)
		Me.PicPanel.Name = "PicPanel"
		Me.PicPanel.Size = New System.Drawing.Size(114, 28)
		Me.PicPanel.TabIndex = 3
		Me.PicPanel.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicPanel, "Panel colour. Click to define custom colour")
		'
		'PicForm
		'
		Me.PicForm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PicForm.Location = New System.Drawing.Point(128, 47)
		Me.PicForm.Margin = New System.Windows.Forms.Padding(4)
		Me.PicForm.Name = "PicForm"
		Me.PicForm.Size = New System.Drawing.Size(114, 28)
		Me.PicForm.TabIndex = 2
		Me.PicForm.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicForm, "Form colour. Click to define custom colour")
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(386, 14)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(100, 23)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Colour Scheme:"
		'
		'ddlScheme
		'
		Me.ddlScheme.AutoComplete = False
		Me.ddlScheme.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.ddlScheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ddlScheme.FormattingEnabled = True
		Me.ddlScheme.Location = New System.Drawing.Point(502, 11)
		Me.ddlScheme.Margin = New System.Windows.Forms.Padding(4)
		Me.ddlScheme.Name = "ddlScheme"
		Me.ddlScheme.Size = New System.Drawing.Size(233, 21)
		Me.ddlScheme.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.ddlScheme, "List of all colour schemes")
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.Location = New System.Drawing.Point(24, 345)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(76, 23)
		Me.cmdOK.TabIndex = 2
		Me.cmdOK.Text = "&OK"
		Me.ToolTip1.SetToolTip(Me.cmdOK, "Confirm changes")
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(188, 345)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "&Cancel"
		Me.ToolTip1.SetToolTip(Me.cmdCancel, "Click to cancel changes made")
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'cmdShare
		'
		Me.cmdShare.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdShare.Location = New System.Drawing.Point(271, 345)
		Me.cmdShare.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdShare.Name = "cmdShare"
		Me.cmdShare.Size = New System.Drawing.Size(76, 23)
		Me.cmdShare.TabIndex = 5
		Me.cmdShare.Text = "&Share"
		Me.ToolTip1.SetToolTip(Me.cmdShare, "Click to share current colour settings with other users")
		Me.cmdShare.UseVisualStyleBackColor = True
		'
		'ToolTip1
		'
		Me.ToolTip1.AutoPopDelay = 20000
		Me.ToolTip1.InitialDelay = 500
		Me.ToolTip1.ReshowDelay = 100
		'
		'cmdApply
		'
		Me.cmdApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdApply.Location = New System.Drawing.Point(106, 345)
		Me.cmdApply.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdApply.Name = "cmdApply"
		Me.cmdApply.Size = New System.Drawing.Size(76, 23)
		Me.cmdApply.TabIndex = 6
		Me.cmdApply.Text = "&Apply"
		Me.ToolTip1.SetToolTip(Me.cmdApply, "Apply changes which can be reversed by clicking cancel")
		Me.cmdApply.UseVisualStyleBackColor = True
		'
		'frmCustomise
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(770, 376)
		Me.Controls.Add(Me.cmdApply)
		Me.Controls.Add(Me.cmdShare)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.PanMain)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmCustomise"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Ancestral Sources - Customise"
		Me.PanMain.ResumeLayout(False)
		Me.PanMain.PerformLayout()
		CType(Me.PicTextList, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicSubPanel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicPanel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicForm, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
    Friend WithEvents PanMain As System.Windows.Forms.Panel
	Friend WithEvents PicSubPanel As System.Windows.Forms.PictureBox
	Friend WithEvents PicPanel As System.Windows.Forms.PictureBox
	Friend WithEvents PicForm As System.Windows.Forms.PictureBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlScheme As AncestralSources.clsExtendedComboBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents LabFont As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LabTextColour As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LabLinkColour As System.Windows.Forms.Label
    Friend WithEvents LabTextListTextColour As System.Windows.Forms.Label
    Friend WithEvents PicTextList As System.Windows.Forms.PictureBox
    Friend WithEvents LabTextListTextPaleColour As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As AncestralSources.clsExtendedButton
    Friend WithEvents cmdCancel As AncestralSources.clsExtendedButton
    Friend WithEvents cmdFont As AncestralSources.clsExtendedButton
    Friend WithEvents cmdShare As AncestralSources.clsExtendedButton
    Friend WithEvents cmdApply As AncestralSources.clsExtendedButton
    Friend WithEvents ddlToobarSize As AncestralSources.clsExtendedComboBox
    Friend WithEvents chkFlatStyle As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents labColourDataGridCellText As System.Windows.Forms.Label
    Friend WithEvents labColourDataGridCellBackground As System.Windows.Forms.Label
    Friend WithEvents labColourDisabled As System.Windows.Forms.Label
    Friend WithEvents labColourDataGridRowHighlight As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents labColourTextTreeFemale As System.Windows.Forms.Label
    Friend WithEvents labColourTextTreeMale As System.Windows.Forms.Label
    Friend WithEvents labButtonText As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmbButtonStyle As clsExtendedComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents labColourButtonBackground As System.Windows.Forms.Label
    Friend WithEvents lblButtonBackgroundCaption As System.Windows.Forms.Label
	Friend WithEvents chkComboBorder As CheckBox
	Friend WithEvents chkComboBorderHighlight As CheckBox
End Class
