<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBMDBirths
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.PicType = New System.Windows.Forms.PictureBox()
        Me.LabTopCaptionTitleFont = New System.Windows.Forms.Label()
        Me.PanOptions = New System.Windows.Forms.Panel()
        Me.chkCause = New System.Windows.Forms.CheckBox()
        Me.chkAge = New System.Windows.Forms.CheckBox()
        Me.chkPlaceAddress = New System.Windows.Forms.CheckBox()
        Me.chkDate = New System.Windows.Forms.CheckBox()
        Me.chkCreateCitation = New System.Windows.Forms.CheckBox()
        Me.radAdditional = New System.Windows.Forms.RadioButton()
        Me.radNoChange = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.radNewUpdate = New System.Windows.Forms.RadioButton()
        Me.PanSuggestedBirthDetails = New System.Windows.Forms.Panel()
        Me.LabDisplayDeathCause = New System.Windows.Forms.Label()
        Me.LabDisplayDeathAge = New System.Windows.Forms.Label()
        Me.LabDeathCauseSuggested = New System.Windows.Forms.Label()
        Me.LabDeathAgeSuggested = New System.Windows.Forms.Label()
        Me.ddlapprox = New AncestralSources.clsExtendedComboBox()
        Me.ConBirthPlaceAddress = New AncestralSources.ASPlaceAddressControl()
        Me.ddlBirthPlaceOption = New AncestralSources.clsExtendedComboBox()
        Me.labBirthPlaceSuggested = New System.Windows.Forms.Label()
        Me.txtDateofBirth = New AncestralSources.clsExtendedTextBox()
        Me.ddlBirthDateOption = New AncestralSources.clsExtendedComboBox()
        Me.labBirthDateSuggested = New System.Windows.Forms.Label()
        Me.panIndividual = New System.Windows.Forms.Panel()
        Me.PanBirthDetails = New System.Windows.Forms.Panel()
        Me.LabCause = New System.Windows.Forms.Label()
        Me.LabCauseTitle = New System.Windows.Forms.Label()
        Me.labAge = New System.Windows.Forms.Label()
        Me.labAgeTitle = New System.Windows.Forms.Label()
        Me.LabBirthAddress = New System.Windows.Forms.Label()
        Me.LabBirthAddressTitle = New System.Windows.Forms.Label()
        Me.LabBirthDateTitle = New System.Windows.Forms.Label()
        Me.LabBirthPlace = New System.Windows.Forms.Label()
        Me.LabBirthPlaceTitle = New System.Windows.Forms.Label()
        Me.LabBirthDate = New System.Windows.Forms.Label()
        Me.LabBirthDetails = New System.Windows.Forms.Label()
        Me.LabBirthDetailsTitle = New System.Windows.Forms.Label()
        Me.labIndNameTitleFont = New System.Windows.Forms.Label()
        Me.PanControls = New System.Windows.Forms.Panel()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdNext = New AncestralSources.clsExtendedButton()
        Me.cmdPrev = New AncestralSources.clsExtendedButton()
        Me.cmdFinish = New AncestralSources.clsExtendedButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanMain.SuspendLayout()
        CType(Me.PicType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanOptions.SuspendLayout()
        Me.PanSuggestedBirthDetails.SuspendLayout()
        Me.panIndividual.SuspendLayout()
        Me.PanBirthDetails.SuspendLayout()
        Me.PanControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.PicType)
        Me.PanMain.Controls.Add(Me.LabTopCaptionTitleFont)
        Me.PanMain.Controls.Add(Me.PanOptions)
        Me.PanMain.Controls.Add(Me.PanSuggestedBirthDetails)
        Me.PanMain.Controls.Add(Me.panIndividual)
        Me.PanMain.Location = New System.Drawing.Point(6, 5)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(455, 541)
        Me.PanMain.TabIndex = 0
        '
        'PicType
        '
        Me.PicType.Location = New System.Drawing.Point(6, 0)
        Me.PicType.Margin = New System.Windows.Forms.Padding(4)
        Me.PicType.Name = "PicType"
        Me.PicType.Size = New System.Drawing.Size(33, 32)
        Me.PicType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicType.TabIndex = 7
        Me.PicType.TabStop = False
        '
        'LabTopCaptionTitleFont
        '
        Me.LabTopCaptionTitleFont.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabTopCaptionTitleFont.AutoSize = True
        Me.LabTopCaptionTitleFont.Location = New System.Drawing.Point(45, 9)
        Me.LabTopCaptionTitleFont.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabTopCaptionTitleFont.Name = "LabTopCaptionTitleFont"
        Me.LabTopCaptionTitleFont.Size = New System.Drawing.Size(44, 16)
        Me.LabTopCaptionTitleFont.TabIndex = 6
        Me.LabTopCaptionTitleFont.Text = "Name"
        '
        'PanOptions
        '
        Me.PanOptions.Controls.Add(Me.chkCause)
        Me.PanOptions.Controls.Add(Me.chkAge)
        Me.PanOptions.Controls.Add(Me.chkPlaceAddress)
        Me.PanOptions.Controls.Add(Me.chkDate)
        Me.PanOptions.Controls.Add(Me.chkCreateCitation)
        Me.PanOptions.Controls.Add(Me.radAdditional)
        Me.PanOptions.Controls.Add(Me.radNoChange)
        Me.PanOptions.Controls.Add(Me.Label3)
        Me.PanOptions.Controls.Add(Me.radNewUpdate)
        Me.PanOptions.Location = New System.Drawing.Point(6, 364)
        Me.PanOptions.Margin = New System.Windows.Forms.Padding(4)
        Me.PanOptions.Name = "PanOptions"
        Me.PanOptions.Size = New System.Drawing.Size(446, 166)
        Me.PanOptions.TabIndex = 1
        '
        'chkCause
        '
        Me.chkCause.AutoSize = True
        Me.chkCause.Location = New System.Drawing.Point(42, 145)
        Me.chkCause.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCause.Name = "chkCause"
        Me.chkCause.Size = New System.Drawing.Size(214, 17)
        Me.chkCause.TabIndex = 22
        Me.chkCause.Text = "Update with Suggested Cause of Death"
        Me.chkCause.UseVisualStyleBackColor = True
        '
        'chkAge
        '
        Me.chkAge.AutoSize = True
        Me.chkAge.Location = New System.Drawing.Point(42, 126)
        Me.chkAge.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAge.Name = "chkAge"
        Me.chkAge.Size = New System.Drawing.Size(203, 17)
        Me.chkAge.TabIndex = 20
        Me.chkAge.Text = "Update with Suggested Age at Death"
        Me.chkAge.UseVisualStyleBackColor = True
        '
        'chkPlaceAddress
        '
        Me.chkPlaceAddress.AutoSize = True
        Me.chkPlaceAddress.Location = New System.Drawing.Point(42, 107)
        Me.chkPlaceAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPlaceAddress.Name = "chkPlaceAddress"
        Me.chkPlaceAddress.Size = New System.Drawing.Size(213, 17)
        Me.chkPlaceAddress.TabIndex = 18
        Me.chkPlaceAddress.Text = "Update with Suggested Place/Address "
        Me.chkPlaceAddress.UseVisualStyleBackColor = True
        '
        'chkDate
        '
        Me.chkDate.AutoSize = True
        Me.chkDate.Location = New System.Drawing.Point(42, 88)
        Me.chkDate.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Size = New System.Drawing.Size(187, 17)
        Me.chkDate.TabIndex = 16
        Me.chkDate.Text = "Update with Suggested Birth Date"
        Me.chkDate.UseVisualStyleBackColor = True
        '
        'chkCreateCitation
        '
        Me.chkCreateCitation.AutoSize = True
        Me.chkCreateCitation.Location = New System.Drawing.Point(265, 22)
        Me.chkCreateCitation.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCreateCitation.Name = "chkCreateCitation"
        Me.chkCreateCitation.Size = New System.Drawing.Size(120, 17)
        Me.chkCreateCitation.TabIndex = 13
        Me.chkCreateCitation.Text = "Add citation for birth"
        Me.ToolTip1.SetToolTip(Me.chkCreateCitation, "A citation to the existing birth event to show that this new entry supports it")
        Me.chkCreateCitation.UseVisualStyleBackColor = True
        '
        'radAdditional
        '
        Me.radAdditional.AutoSize = True
        Me.radAdditional.Location = New System.Drawing.Point(21, 43)
        Me.radAdditional.Margin = New System.Windows.Forms.Padding(4)
        Me.radAdditional.Name = "radAdditional"
        Me.radAdditional.Size = New System.Drawing.Size(261, 17)
        Me.radAdditional.TabIndex = 14
        Me.radAdditional.TabStop = True
        Me.radAdditional.Text = "Create an additional birth fact with suggested data"
        Me.radAdditional.UseVisualStyleBackColor = True
        '
        'radNoChange
        '
        Me.radNoChange.AutoSize = True
        Me.radNoChange.Location = New System.Drawing.Point(21, 21)
        Me.radNoChange.Margin = New System.Windows.Forms.Padding(4)
        Me.radNoChange.Name = "radNoChange"
        Me.radNoChange.Size = New System.Drawing.Size(204, 17)
        Me.radNoChange.TabIndex = 9
        Me.radNoChange.TabStop = True
        Me.radNoChange.Text = "Do not make changes to the birth fact"
        Me.radNoChange.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 5)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Choose:"
        '
        'radNewUpdate
        '
        Me.radNewUpdate.AutoSize = True
        Me.radNewUpdate.Location = New System.Drawing.Point(21, 65)
        Me.radNewUpdate.Margin = New System.Windows.Forms.Padding(4)
        Me.radNewUpdate.Name = "radNewUpdate"
        Me.radNewUpdate.Size = New System.Drawing.Size(261, 17)
        Me.radNewUpdate.TabIndex = 15
        Me.radNewUpdate.TabStop = True
        Me.radNewUpdate.Text = "Update existing birth fact with the suggested data:"
        Me.radNewUpdate.UseVisualStyleBackColor = True
        '
        'PanSuggestedBirthDetails
        '
        Me.PanSuggestedBirthDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.LabDisplayDeathCause)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.LabDisplayDeathAge)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.LabDeathCauseSuggested)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.LabDeathAgeSuggested)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.ddlapprox)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.ConBirthPlaceAddress)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.ddlBirthPlaceOption)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.labBirthPlaceSuggested)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.txtDateofBirth)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.ddlBirthDateOption)
        Me.PanSuggestedBirthDetails.Controls.Add(Me.labBirthDateSuggested)
        Me.PanSuggestedBirthDetails.Location = New System.Drawing.Point(6, 160)
        Me.PanSuggestedBirthDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.PanSuggestedBirthDetails.Name = "PanSuggestedBirthDetails"
        Me.PanSuggestedBirthDetails.Size = New System.Drawing.Size(446, 198)
        Me.PanSuggestedBirthDetails.TabIndex = 0
        '
        'LabDisplayDeathCause
        '
        Me.LabDisplayDeathCause.AutoSize = True
        Me.LabDisplayDeathCause.Location = New System.Drawing.Point(218, 176)
        Me.LabDisplayDeathCause.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabDisplayDeathCause.Name = "LabDisplayDeathCause"
        Me.LabDisplayDeathCause.Size = New System.Drawing.Size(37, 13)
        Me.LabDisplayDeathCause.TabIndex = 15
        Me.LabDisplayDeathCause.Text = "Cause"
        '
        'LabDisplayDeathAge
        '
        Me.LabDisplayDeathAge.AutoSize = True
        Me.LabDisplayDeathAge.Location = New System.Drawing.Point(218, 156)
        Me.LabDisplayDeathAge.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabDisplayDeathAge.Name = "LabDisplayDeathAge"
        Me.LabDisplayDeathAge.Size = New System.Drawing.Size(26, 13)
        Me.LabDisplayDeathAge.TabIndex = 14
        Me.LabDisplayDeathAge.Text = "Age"
        '
        'LabDeathCauseSuggested
        '
        Me.LabDeathCauseSuggested.AutoSize = True
        Me.LabDeathCauseSuggested.Location = New System.Drawing.Point(6, 176)
        Me.LabDeathCauseSuggested.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabDeathCauseSuggested.Name = "LabDeathCauseSuggested"
        Me.LabDeathCauseSuggested.Size = New System.Drawing.Size(198, 13)
        Me.LabDeathCauseSuggested.TabIndex = 13
        Me.LabDeathCauseSuggested.Text = "Cause of Death Suggested by this Entry:"
        '
        'LabDeathAgeSuggested
        '
        Me.LabDeathAgeSuggested.AutoSize = True
        Me.LabDeathAgeSuggested.Location = New System.Drawing.Point(6, 156)
        Me.LabDeathAgeSuggested.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabDeathAgeSuggested.Name = "LabDeathAgeSuggested"
        Me.LabDeathAgeSuggested.Size = New System.Drawing.Size(187, 13)
        Me.LabDeathAgeSuggested.TabIndex = 12
        Me.LabDeathAgeSuggested.Text = "Age at Death Suggested by this Entry:"
        '
        'ddlapprox
        '
        Me.ddlapprox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlapprox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlapprox.FormattingEnabled = True
        Me.ddlapprox.Items.AddRange(New Object() {"", "About", "Estimated", "Calculated", "After", "Before"})
        Me.ddlapprox.Location = New System.Drawing.Point(198, 24)
        Me.ddlapprox.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlapprox.Name = "ddlapprox"
        Me.ddlapprox.Size = New System.Drawing.Size(88, 21)
        Me.ddlapprox.TabIndex = 1
        '
        'ConBirthPlaceAddress
        '
        Me.ConBirthPlaceAddress.ChurchChecked = False
        Me.ConBirthPlaceAddress.ChurchOnlyButton = False
        Me.ConBirthPlaceAddress.IndentedFields = False
        Me.ConBirthPlaceAddress.Location = New System.Drawing.Point(21, 96)
        Me.ConBirthPlaceAddress.Margin = New System.Windows.Forms.Padding(5)
        Me.ConBirthPlaceAddress.Name = "ConBirthPlaceAddress"
        Me.ConBirthPlaceAddress.Size = New System.Drawing.Size(416, 54)
        Me.ConBirthPlaceAddress.TabIndex = 4
        '
        'ddlBirthPlaceOption
        '
        Me.ddlBirthPlaceOption.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlBirthPlaceOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlBirthPlaceOption.FormattingEnabled = True
        Me.ddlBirthPlaceOption.Location = New System.Drawing.Point(21, 70)
        Me.ddlBirthPlaceOption.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlBirthPlaceOption.Name = "ddlBirthPlaceOption"
        Me.ddlBirthPlaceOption.Size = New System.Drawing.Size(171, 21)
        Me.ddlBirthPlaceOption.TabIndex = 3
        '
        'labBirthPlaceSuggested
        '
        Me.labBirthPlaceSuggested.AutoSize = True
        Me.labBirthPlaceSuggested.Location = New System.Drawing.Point(6, 54)
        Me.labBirthPlaceSuggested.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labBirthPlaceSuggested.Name = "labBirthPlaceSuggested"
        Me.labBirthPlaceSuggested.Size = New System.Drawing.Size(218, 13)
        Me.labBirthPlaceSuggested.TabIndex = 10
        Me.labBirthPlaceSuggested.Text = "Birth Place/Address Suggested by this Entry:"
        '
        'txtDateofBirth
        '
        Me.txtDateofBirth.AllowAccents = False
        Me.txtDateofBirth.Location = New System.Drawing.Point(294, 24)
        Me.txtDateofBirth.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDateofBirth.Name = "txtDateofBirth"
        Me.txtDateofBirth.Size = New System.Drawing.Size(141, 20)
        Me.txtDateofBirth.TabIndex = 2
        '
        'ddlBirthDateOption
        '
        Me.ddlBirthDateOption.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlBirthDateOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlBirthDateOption.FormattingEnabled = True
        Me.ddlBirthDateOption.Location = New System.Drawing.Point(21, 24)
        Me.ddlBirthDateOption.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlBirthDateOption.Name = "ddlBirthDateOption"
        Me.ddlBirthDateOption.Size = New System.Drawing.Size(171, 21)
        Me.ddlBirthDateOption.TabIndex = 0
        '
        'labBirthDateSuggested
        '
        Me.labBirthDateSuggested.AutoSize = True
        Me.labBirthDateSuggested.Location = New System.Drawing.Point(6, 7)
        Me.labBirthDateSuggested.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labBirthDateSuggested.Name = "labBirthDateSuggested"
        Me.labBirthDateSuggested.Size = New System.Drawing.Size(171, 13)
        Me.labBirthDateSuggested.TabIndex = 7
        Me.labBirthDateSuggested.Text = "Birth Date Suggested by this Entry:"
        '
        'panIndividual
        '
        Me.panIndividual.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panIndividual.Controls.Add(Me.PanBirthDetails)
        Me.panIndividual.Controls.Add(Me.LabBirthDetails)
        Me.panIndividual.Controls.Add(Me.LabBirthDetailsTitle)
        Me.panIndividual.Controls.Add(Me.labIndNameTitleFont)
        Me.panIndividual.Location = New System.Drawing.Point(6, 33)
        Me.panIndividual.Margin = New System.Windows.Forms.Padding(4)
        Me.panIndividual.Name = "panIndividual"
        Me.panIndividual.Size = New System.Drawing.Size(446, 121)
        Me.panIndividual.TabIndex = 5
        '
        'PanBirthDetails
        '
        Me.PanBirthDetails.Controls.Add(Me.LabCause)
        Me.PanBirthDetails.Controls.Add(Me.LabCauseTitle)
        Me.PanBirthDetails.Controls.Add(Me.labAge)
        Me.PanBirthDetails.Controls.Add(Me.labAgeTitle)
        Me.PanBirthDetails.Controls.Add(Me.LabBirthAddress)
        Me.PanBirthDetails.Controls.Add(Me.LabBirthAddressTitle)
        Me.PanBirthDetails.Controls.Add(Me.LabBirthDateTitle)
        Me.PanBirthDetails.Controls.Add(Me.LabBirthPlace)
        Me.PanBirthDetails.Controls.Add(Me.LabBirthPlaceTitle)
        Me.PanBirthDetails.Controls.Add(Me.LabBirthDate)
        Me.PanBirthDetails.Location = New System.Drawing.Point(21, 46)
        Me.PanBirthDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.PanBirthDetails.Name = "PanBirthDetails"
        Me.PanBirthDetails.Size = New System.Drawing.Size(416, 72)
        Me.PanBirthDetails.TabIndex = 12
        '
        'LabCause
        '
        Me.LabCause.AutoSize = True
        Me.LabCause.Location = New System.Drawing.Point(300, 26)
        Me.LabCause.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabCause.Name = "LabCause"
        Me.LabCause.Size = New System.Drawing.Size(30, 13)
        Me.LabCause.TabIndex = 16
        Me.LabCause.Text = "Date"
        Me.ToolTip1.SetToolTip(Me.LabCause, "Date of birth currently recorded for this individual")
        Me.LabCause.Visible = False
        '
        'LabCauseTitle
        '
        Me.LabCauseTitle.AutoSize = True
        Me.LabCauseTitle.Location = New System.Drawing.Point(258, 26)
        Me.LabCauseTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabCauseTitle.Name = "LabCauseTitle"
        Me.LabCauseTitle.Size = New System.Drawing.Size(40, 13)
        Me.LabCauseTitle.TabIndex = 15
        Me.LabCauseTitle.Text = "Cause:"
        Me.LabCauseTitle.Visible = False
        '
        'labAge
        '
        Me.labAge.AutoSize = True
        Me.labAge.Location = New System.Drawing.Point(300, 4)
        Me.labAge.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labAge.Name = "labAge"
        Me.labAge.Size = New System.Drawing.Size(30, 13)
        Me.labAge.TabIndex = 14
        Me.labAge.Text = "Date"
        Me.ToolTip1.SetToolTip(Me.labAge, "Date of birth currently recorded for this individual")
        Me.labAge.Visible = False
        '
        'labAgeTitle
        '
        Me.labAgeTitle.AutoSize = True
        Me.labAgeTitle.Location = New System.Drawing.Point(258, 4)
        Me.labAgeTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labAgeTitle.Name = "labAgeTitle"
        Me.labAgeTitle.Size = New System.Drawing.Size(29, 13)
        Me.labAgeTitle.TabIndex = 13
        Me.labAgeTitle.Text = "Age:"
        Me.labAgeTitle.Visible = False
        '
        'LabBirthAddress
        '
        Me.LabBirthAddress.AutoSize = True
        Me.LabBirthAddress.Location = New System.Drawing.Point(55, 48)
        Me.LabBirthAddress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthAddress.Name = "LabBirthAddress"
        Me.LabBirthAddress.Size = New System.Drawing.Size(45, 13)
        Me.LabBirthAddress.TabIndex = 12
        Me.LabBirthAddress.Text = "Address"
        Me.ToolTip1.SetToolTip(Me.LabBirthAddress, "Address of birth currently recorded for this individual")
        '
        'LabBirthAddressTitle
        '
        Me.LabBirthAddressTitle.AutoSize = True
        Me.LabBirthAddressTitle.Location = New System.Drawing.Point(3, 48)
        Me.LabBirthAddressTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthAddressTitle.Name = "LabBirthAddressTitle"
        Me.LabBirthAddressTitle.Size = New System.Drawing.Size(48, 13)
        Me.LabBirthAddressTitle.TabIndex = 11
        Me.LabBirthAddressTitle.Text = "Address:"
        '
        'LabBirthDateTitle
        '
        Me.LabBirthDateTitle.AutoSize = True
        Me.LabBirthDateTitle.Location = New System.Drawing.Point(3, 4)
        Me.LabBirthDateTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthDateTitle.Name = "LabBirthDateTitle"
        Me.LabBirthDateTitle.Size = New System.Drawing.Size(33, 13)
        Me.LabBirthDateTitle.TabIndex = 7
        Me.LabBirthDateTitle.Text = "Date:"
        '
        'LabBirthPlace
        '
        Me.LabBirthPlace.AutoSize = True
        Me.LabBirthPlace.Location = New System.Drawing.Point(55, 26)
        Me.LabBirthPlace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthPlace.Name = "LabBirthPlace"
        Me.LabBirthPlace.Size = New System.Drawing.Size(34, 13)
        Me.LabBirthPlace.TabIndex = 10
        Me.LabBirthPlace.Text = "Place"
        Me.ToolTip1.SetToolTip(Me.LabBirthPlace, "Place of birth currently recorded for this individual")
        '
        'LabBirthPlaceTitle
        '
        Me.LabBirthPlaceTitle.AutoSize = True
        Me.LabBirthPlaceTitle.Location = New System.Drawing.Point(3, 26)
        Me.LabBirthPlaceTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthPlaceTitle.Name = "LabBirthPlaceTitle"
        Me.LabBirthPlaceTitle.Size = New System.Drawing.Size(37, 13)
        Me.LabBirthPlaceTitle.TabIndex = 8
        Me.LabBirthPlaceTitle.Text = "Place:"
        '
        'LabBirthDate
        '
        Me.LabBirthDate.AutoSize = True
        Me.LabBirthDate.Location = New System.Drawing.Point(55, 4)
        Me.LabBirthDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthDate.Name = "LabBirthDate"
        Me.LabBirthDate.Size = New System.Drawing.Size(30, 13)
        Me.LabBirthDate.TabIndex = 9
        Me.LabBirthDate.Text = "Date"
        Me.ToolTip1.SetToolTip(Me.LabBirthDate, "Date of birth currently recorded for this individual")
        '
        'LabBirthDetails
        '
        Me.LabBirthDetails.AutoSize = True
        Me.LabBirthDetails.Location = New System.Drawing.Point(116, 27)
        Me.LabBirthDetails.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthDetails.Name = "LabBirthDetails"
        Me.LabBirthDetails.Size = New System.Drawing.Size(78, 13)
        Me.LabBirthDetails.TabIndex = 11
        Me.LabBirthDetails.Text = "None recorded"
        Me.ToolTip1.SetToolTip(Me.LabBirthDetails, "There isn't current a birth event for this individual (or the birth event is blank" & _
        ")")
        '
        'LabBirthDetailsTitle
        '
        Me.LabBirthDetailsTitle.AutoSize = True
        Me.LabBirthDetailsTitle.Location = New System.Drawing.Point(6, 27)
        Me.LabBirthDetailsTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthDetailsTitle.Name = "LabBirthDetailsTitle"
        Me.LabBirthDetailsTitle.Size = New System.Drawing.Size(66, 13)
        Me.LabBirthDetailsTitle.TabIndex = 6
        Me.LabBirthDetailsTitle.Text = "Birth Details:"
        '
        'labIndNameTitleFont
        '
        Me.labIndNameTitleFont.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labIndNameTitleFont.Location = New System.Drawing.Point(3, 6)
        Me.labIndNameTitleFont.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labIndNameTitleFont.Name = "labIndNameTitleFont"
        Me.labIndNameTitleFont.Size = New System.Drawing.Size(337, 17)
        Me.labIndNameTitleFont.TabIndex = 5
        Me.labIndNameTitleFont.Text = "Name"
        '
        'PanControls
        '
        Me.PanControls.Controls.Add(Me.cmdHelp)
        Me.PanControls.Controls.Add(Me.cmdCancel)
        Me.PanControls.Controls.Add(Me.cmdNext)
        Me.PanControls.Controls.Add(Me.cmdPrev)
        Me.PanControls.Controls.Add(Me.cmdFinish)
        Me.PanControls.Location = New System.Drawing.Point(6, 553)
        Me.PanControls.Margin = New System.Windows.Forms.Padding(4)
        Me.PanControls.Name = "PanControls"
        Me.PanControls.Size = New System.Drawing.Size(455, 34)
        Me.PanControls.TabIndex = 1
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(353, 6)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 15
        Me.cmdHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Read help page for this screen")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(271, 6)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Return to the main screen to edit the entry being made")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(107, 6)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(76, 23)
        Me.cmdNext.TabIndex = 11
        Me.cmdNext.Text = "&Next >"
        Me.ToolTip1.SetToolTip(Me.cmdNext, "View/edit the birth details for next individual")
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdPrev
        '
        Me.cmdPrev.Location = New System.Drawing.Point(25, 6)
        Me.cmdPrev.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(76, 23)
        Me.cmdPrev.TabIndex = 10
        Me.cmdPrev.Text = "< &Previous"
        Me.ToolTip1.SetToolTip(Me.cmdPrev, "View/edit the birth details for previous individual")
        Me.cmdPrev.UseVisualStyleBackColor = True
        '
        'cmdFinish
        '
        Me.cmdFinish.Enabled = False
        Me.cmdFinish.Location = New System.Drawing.Point(189, 6)
        Me.cmdFinish.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(76, 23)
        Me.cmdFinish.TabIndex = 12
        Me.cmdFinish.Text = "&Finish"
        Me.ToolTip1.SetToolTip(Me.cmdFinish, "Click this when all the birth detail options for each individual have been set")
        Me.cmdFinish.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'frmBMDBirths
        '
        Me.AcceptButton = Me.cmdNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(464, 589)
        Me.Controls.Add(Me.PanControls)
        Me.Controls.Add(Me.PanMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBMDBirths"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Birth Events from Entry"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        CType(Me.PicType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanOptions.ResumeLayout(False)
        Me.PanOptions.PerformLayout()
        Me.PanSuggestedBirthDetails.ResumeLayout(False)
        Me.PanSuggestedBirthDetails.PerformLayout()
        Me.panIndividual.ResumeLayout(False)
        Me.panIndividual.PerformLayout()
        Me.PanBirthDetails.ResumeLayout(False)
        Me.PanBirthDetails.PerformLayout()
        Me.PanControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents PanControls As System.Windows.Forms.Panel
    Friend WithEvents panIndividual As System.Windows.Forms.Panel
    Friend WithEvents labIndNameTitleFont As System.Windows.Forms.Label
    Friend WithEvents LabBirthDetailsTitle As System.Windows.Forms.Label
    Friend WithEvents LabBirthDateTitle As System.Windows.Forms.Label
    Friend WithEvents LabBirthPlace As System.Windows.Forms.Label
    Friend WithEvents LabBirthDate As System.Windows.Forms.Label
    Friend WithEvents LabBirthPlaceTitle As System.Windows.Forms.Label
    Friend WithEvents LabBirthDetails As System.Windows.Forms.Label
    Friend WithEvents PanBirthDetails As System.Windows.Forms.Panel
    Friend WithEvents PanSuggestedBirthDetails As System.Windows.Forms.Panel
    Friend WithEvents labBirthDateSuggested As System.Windows.Forms.Label
    Friend WithEvents PanOptions As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents radNewUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents radNoChange As System.Windows.Forms.RadioButton
    Friend WithEvents radAdditional As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ConBirthPlaceAddress As ASPlaceAddressControl
    Friend WithEvents ddlBirthPlaceOption As clsExtendedComboBox
    Friend WithEvents labBirthPlaceSuggested As System.Windows.Forms.Label
    Friend WithEvents txtDateofBirth As clsExtendedTextBox
    Friend WithEvents ddlBirthDateOption As clsExtendedComboBox
    Friend WithEvents LabBirthAddress As System.Windows.Forms.Label
    Friend WithEvents LabBirthAddressTitle As System.Windows.Forms.Label
    Friend WithEvents ddlapprox As clsExtendedComboBox
    Friend WithEvents chkCreateCitation As CheckBox
    Friend WithEvents PicType As PictureBox
    Friend WithEvents LabTopCaptionTitleFont As System.Windows.Forms.Label
    Friend WithEvents labAge As System.Windows.Forms.Label
    Friend WithEvents labAgeTitle As System.Windows.Forms.Label
    Friend WithEvents LabCause As System.Windows.Forms.Label
    Friend WithEvents LabCauseTitle As System.Windows.Forms.Label
    Friend WithEvents LabDisplayDeathCause As System.Windows.Forms.Label
    Friend WithEvents LabDisplayDeathAge As System.Windows.Forms.Label
    Friend WithEvents LabDeathCauseSuggested As System.Windows.Forms.Label
    Friend WithEvents LabDeathAgeSuggested As System.Windows.Forms.Label
    Friend WithEvents chkCause As CheckBox
    Friend WithEvents chkAge As CheckBox
    Friend WithEvents chkPlaceAddress As CheckBox
    Friend WithEvents chkDate As CheckBox
    Friend WithEvents cmdPrev As clsExtendedButton
    Friend WithEvents cmdFinish As clsExtendedButton
    Friend WithEvents cmdNext As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdHelp As clsExtendedButton
End Class
