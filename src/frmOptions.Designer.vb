<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.lblSourceType = New System.Windows.Forms.Label()
        Me.ddlSourceType = New AncestralSources.clsExtendedComboBox()
        Me.panGeneral = New System.Windows.Forms.Panel()
        Me.conUseRTFByDefault = New AncestralSources.ASTrueFalseOptionsControl()
        Me.chkUseRTFSourceText = New System.Windows.Forms.CheckBox()
        Me.chkTemplatedSources = New System.Windows.Forms.CheckBox()
        Me.chkAlwaysShowToolBarLabels = New System.Windows.Forms.CheckBox()
        Me.panType = New System.Windows.Forms.Panel()
        Me.grpMethod = New System.Windows.Forms.GroupBox()
        Me.conMethod = New AncestralSources.ASTrueFalseOptionsControl()
        Me.lblMethod2AddImages = New System.Windows.Forms.Label()
        Me.ddlMethod2AddImages = New AncestralSources.clsExtendedComboBox()
        Me.chkMethod2AddImagesJustMainFact = New System.Windows.Forms.CheckBox()
        Me.conTitle = New AncestralSources.ASOptionTitleTemplate()
        Me.conShortTitle = New AncestralSources.ASOptionShortTitleTemplate()
        Me.conAssessment = New AncestralSources.ASOptionAssessment()
        Me.conOccupationList = New AncestralSources.ASOptionOccupationList()
        Me.conType = New AncestralSources.ASOptType()
        Me.panProbate = New System.Windows.Forms.TableLayoutPanel()
        Me.conAdmon = New AncestralSources.ASOptionAdmon()
        Me.conEstateValue = New AncestralSources.ASOptionEstateValue()
        Me.conPossessions = New AncestralSources.ASOptionPossessions()
        Me.conWillFact = New AncestralSources.ASOptionWillProbateFact()
        Me.conProbateFact = New AncestralSources.ASOptionWillProbateFact()
        Me.conAdmonFact = New AncestralSources.ASOptionWillProbateFact()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panGeneral.SuspendLayout()
        Me.panType.SuspendLayout()
        Me.grpMethod.SuspendLayout()
        Me.panProbate.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSourceType
        '
        Me.lblSourceType.AutoSize = True
        Me.lblSourceType.Location = New System.Drawing.Point(12, 15)
        Me.lblSourceType.Name = "lblSourceType"
        Me.lblSourceType.Size = New System.Drawing.Size(63, 13)
        Me.lblSourceType.TabIndex = 0
        Me.lblSourceType.Text = "Options for:"
        '
        'ddlSourceType
        '
        Me.ddlSourceType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSourceType.FormattingEnabled = True
        Me.ddlSourceType.Location = New System.Drawing.Point(90, 12)
        Me.ddlSourceType.Name = "ddlSourceType"
        Me.ddlSourceType.Size = New System.Drawing.Size(200, 21)
        Me.ddlSourceType.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ddlSourceType, "Choose the general options, or the options of one source type.")
        '
        'panGeneral
        '
        Me.panGeneral.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panGeneral.AutoScroll = True
        Me.panGeneral.Controls.Add(Me.conUseRTFByDefault)
        Me.panGeneral.Controls.Add(Me.chkUseRTFSourceText)
        Me.panGeneral.Controls.Add(Me.chkTemplatedSources)
        Me.panGeneral.Controls.Add(Me.chkAlwaysShowToolBarLabels)
        Me.panGeneral.Location = New System.Drawing.Point(12, 42)
        Me.panGeneral.Name = "panGeneral"
        Me.panGeneral.Size = New System.Drawing.Size(576, 476)
        Me.panGeneral.TabIndex = 2
        '
        'conUseRTFByDefault
        '
        Me.conUseRTFByDefault.Location = New System.Drawing.Point(22, 79)
        Me.conUseRTFByDefault.Name = "conUseRTFByDefault"
        Me.conUseRTFByDefault.Option1 = "Start each entry with rich text source text"
        Me.conUseRTFByDefault.Option2 = "Start each entry with plain source text"
        Me.conUseRTFByDefault.Size = New System.Drawing.Size(400, 50)
        Me.conUseRTFByDefault.TabIndex = 3
        Me.conUseRTFByDefault.TrueOption = 1
        '
        'chkUseRTFSourceText
        '
        Me.chkUseRTFSourceText.AutoSize = True
        Me.chkUseRTFSourceText.Location = New System.Drawing.Point(8, 56)
        Me.chkUseRTFSourceText.Name = "chkUseRTFSourceText"
        Me.chkUseRTFSourceText.Size = New System.Drawing.Size(317, 17)
        Me.chkUseRTFSourceText.TabIndex = 2
        Me.chkUseRTFSourceText.Text = "Allow rich text source text (Family Historian 7 and later)"
        Me.chkUseRTFSourceText.UseVisualStyleBackColor = True
        '
        'chkTemplatedSources
        '
        Me.chkTemplatedSources.AutoSize = True
        Me.chkTemplatedSources.Location = New System.Drawing.Point(8, 32)
        Me.chkTemplatedSources.Name = "chkTemplatedSources"
        Me.chkTemplatedSources.Size = New System.Drawing.Size(300, 17)
        Me.chkTemplatedSources.TabIndex = 1
        Me.chkTemplatedSources.Text = "Use templated sources (Family Historian 7 and later)"
        Me.chkTemplatedSources.UseVisualStyleBackColor = True
        '
        'chkAlwaysShowToolBarLabels
        '
        Me.chkAlwaysShowToolBarLabels.AutoSize = True
        Me.chkAlwaysShowToolBarLabels.Location = New System.Drawing.Point(8, 8)
        Me.chkAlwaysShowToolBarLabels.Name = "chkAlwaysShowToolBarLabels"
        Me.chkAlwaysShowToolBarLabels.Size = New System.Drawing.Size(200, 17)
        Me.chkAlwaysShowToolBarLabels.TabIndex = 0
        Me.chkAlwaysShowToolBarLabels.Text = "Always show the toolbar button labels"
        Me.ToolTip1.SetToolTip(Me.chkAlwaysShowToolBarLabels, "When not ticked, only the button of the current source" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "type shows its label.")
        Me.chkAlwaysShowToolBarLabels.UseVisualStyleBackColor = True
        '
        'panType
        '
        Me.panType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panType.AutoScroll = True
        Me.panType.Controls.Add(Me.grpMethod)
        Me.panType.Controls.Add(Me.conTitle)
        Me.panType.Controls.Add(Me.conShortTitle)
        Me.panType.Controls.Add(Me.conAssessment)
        Me.panType.Controls.Add(Me.conOccupationList)
        Me.panType.Controls.Add(Me.conType)
        Me.panType.Controls.Add(Me.panProbate)
        Me.panType.Location = New System.Drawing.Point(12, 42)
        Me.panType.Name = "panType"
        Me.panType.Size = New System.Drawing.Size(576, 476)
        Me.panType.TabIndex = 3
        Me.panType.Visible = False
        '
        'grpMethod
        '
        Me.grpMethod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMethod.Controls.Add(Me.conMethod)
        Me.grpMethod.Controls.Add(Me.lblMethod2AddImages)
        Me.grpMethod.Controls.Add(Me.ddlMethod2AddImages)
        Me.grpMethod.Controls.Add(Me.chkMethod2AddImagesJustMainFact)
        Me.grpMethod.Location = New System.Drawing.Point(0, 0)
        Me.grpMethod.Name = "grpMethod"
        Me.grpMethod.Size = New System.Drawing.Size(550, 98)
        Me.grpMethod.TabIndex = 0
        Me.grpMethod.TabStop = False
        Me.grpMethod.Text = "Source Method"
        '
        'conMethod
        '
        Me.conMethod.Location = New System.Drawing.Point(6, 16)
        Me.conMethod.Name = "conMethod"
        Me.conMethod.Option1 = "Method 1 - a new source for each entry"
        Me.conMethod.Option2 = "Method 2 - one general source, each entry a citation of it"
        Me.conMethod.Size = New System.Drawing.Size(500, 48)
        Me.conMethod.TabIndex = 0
        Me.conMethod.TrueOption = 1
        '
        'lblMethod2AddImages
        '
        Me.lblMethod2AddImages.AutoSize = True
        Me.lblMethod2AddImages.Location = New System.Drawing.Point(8, 71)
        Me.lblMethod2AddImages.Name = "lblMethod2AddImages"
        Me.lblMethod2AddImages.Size = New System.Drawing.Size(90, 13)
        Me.lblMethod2AddImages.TabIndex = 1
        Me.lblMethod2AddImages.Text = "Method 2 images:"
        '
        'ddlMethod2AddImages
        '
        Me.ddlMethod2AddImages.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlMethod2AddImages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlMethod2AddImages.FormattingEnabled = True
        Me.ddlMethod2AddImages.Items.AddRange(New Object() {"Do not link images", "Link images to each citation", "Link images to each fact"})
        Me.ddlMethod2AddImages.Location = New System.Drawing.Point(104, 68)
        Me.ddlMethod2AddImages.Name = "ddlMethod2AddImages"
        Me.ddlMethod2AddImages.Size = New System.Drawing.Size(190, 21)
        Me.ddlMethod2AddImages.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ddlMethod2AddImages, "With method 2 the images of an entry are linked to each" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "citation or to each fact, or not at all.")
        '
        'chkMethod2AddImagesJustMainFact
        '
        Me.chkMethod2AddImagesJustMainFact.AutoSize = True
        Me.chkMethod2AddImagesJustMainFact.Location = New System.Drawing.Point(304, 70)
        Me.chkMethod2AddImagesJustMainFact.Name = "chkMethod2AddImagesJustMainFact"
        Me.chkMethod2AddImagesJustMainFact.Size = New System.Drawing.Size(140, 17)
        Me.chkMethod2AddImagesJustMainFact.TabIndex = 3
        Me.chkMethod2AddImagesJustMainFact.Text = "Only for the main fact"
        Me.ToolTip1.SetToolTip(Me.chkMethod2AddImagesJustMainFact, "Link the images only for the main fact of the entry," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "not for the other facts and citations it creates.")
        Me.chkMethod2AddImagesJustMainFact.UseVisualStyleBackColor = True
        '
        'conTitle
        '
        Me.conTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.conTitle.Location = New System.Drawing.Point(0, 102)
        Me.conTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.conTitle.Name = "conTitle"
        Me.conTitle.Size = New System.Drawing.Size(550, 74)
        Me.conTitle.TabIndex = 1
        '
        'conShortTitle
        '
        Me.conShortTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.conShortTitle.Location = New System.Drawing.Point(0, 180)
        Me.conShortTitle.Name = "conShortTitle"
        Me.conShortTitle.Size = New System.Drawing.Size(550, 97)
        Me.conShortTitle.TabIndex = 2
        '
        'conAssessment
        '
        Me.conAssessment.Location = New System.Drawing.Point(0, 281)
        Me.conAssessment.Name = "conAssessment"
        Me.conAssessment.Size = New System.Drawing.Size(239, 50)
        Me.conAssessment.TabIndex = 3
        '
        'conOccupationList
        '
        Me.conOccupationList.Location = New System.Drawing.Point(250, 281)
        Me.conOccupationList.Name = "conOccupationList"
        Me.conOccupationList.Size = New System.Drawing.Size(239, 49)
        Me.conOccupationList.TabIndex = 4
        '
        'conType
        '
        Me.conType.Location = New System.Drawing.Point(0, 335)
        Me.conType.Name = "conType"
        Me.conType.Size = New System.Drawing.Size(239, 102)
        Me.conType.TabIndex = 5
        '
        'panProbate
        '
        Me.panProbate.AutoSize = True
        Me.panProbate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panProbate.ColumnCount = 2
        Me.panProbate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panProbate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panProbate.Controls.Add(Me.conAdmon, 0, 0)
        Me.panProbate.Controls.Add(Me.conEstateValue, 0, 1)
        Me.panProbate.Controls.Add(Me.conPossessions, 0, 2)
        Me.panProbate.Controls.Add(Me.conWillFact, 1, 0)
        Me.panProbate.Controls.Add(Me.conProbateFact, 1, 1)
        Me.panProbate.Controls.Add(Me.conAdmonFact, 1, 2)
        Me.panProbate.Location = New System.Drawing.Point(0, 441)
        Me.panProbate.Name = "panProbate"
        Me.panProbate.RowCount = 3
        Me.panProbate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panProbate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panProbate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panProbate.Size = New System.Drawing.Size(490, 560)
        Me.panProbate.TabIndex = 6
        Me.panProbate.Visible = False
        '
        'conAdmon
        '
        Me.conAdmon.AutoSize = True
        Me.conAdmon.Location = New System.Drawing.Point(3, 3)
        Me.conAdmon.Name = "conAdmon"
        Me.conAdmon.Size = New System.Drawing.Size(239, 112)
        Me.conAdmon.TabIndex = 0
        '
        'conEstateValue
        '
        Me.conEstateValue.AutoSize = True
        Me.conEstateValue.Location = New System.Drawing.Point(3, 186)
        Me.conEstateValue.Name = "conEstateValue"
        Me.conEstateValue.Size = New System.Drawing.Size(239, 112)
        Me.conEstateValue.TabIndex = 1
        '
        'conPossessions
        '
        Me.conPossessions.AutoSize = True
        Me.conPossessions.Location = New System.Drawing.Point(3, 369)
        Me.conPossessions.Name = "conPossessions"
        Me.conPossessions.Size = New System.Drawing.Size(239, 317)
        Me.conPossessions.TabIndex = 2
        '
        'conWillFact
        '
        Me.conWillFact.AutoSize = True
        Me.conWillFact.Location = New System.Drawing.Point(248, 3)
        Me.conWillFact.Mode = AncestralSources.ASOptionWillProbateFact.WillProbateFactMode.WillAssocatedRole
        Me.conWillFact.Name = "conWillFact"
        Me.conWillFact.Size = New System.Drawing.Size(239, 177)
        Me.conWillFact.TabIndex = 3
        '
        'conProbateFact
        '
        Me.conProbateFact.AutoSize = True
        Me.conProbateFact.Location = New System.Drawing.Point(248, 186)
        Me.conProbateFact.Mode = AncestralSources.ASOptionWillProbateFact.WillProbateFactMode.ProbateAssociatedRole
        Me.conProbateFact.Name = "conProbateFact"
        Me.conProbateFact.Size = New System.Drawing.Size(239, 177)
        Me.conProbateFact.TabIndex = 4
        '
        'conAdmonFact
        '
        Me.conAdmonFact.AutoSize = True
        Me.conAdmonFact.Location = New System.Drawing.Point(248, 369)
        Me.conAdmonFact.Mode = AncestralSources.ASOptionWillProbateFact.WillProbateFactMode.AdmonAssociatedRole
        Me.conAdmonFact.Name = "conAdmonFact"
        Me.conAdmonFact.Size = New System.Drawing.Size(239, 177)
        Me.conAdmonFact.TabIndex = 5
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(431, 526)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(512, 526)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(600, 560)
        Me.Controls.Add(Me.lblSourceType)
        Me.Controls.Add(Me.ddlSourceType)
        Me.Controls.Add(Me.panGeneral)
        Me.Controls.Add(Me.panType)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(616, 400)
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Options"
        Me.panGeneral.ResumeLayout(False)
        Me.panGeneral.PerformLayout()
        Me.grpMethod.ResumeLayout(False)
        Me.grpMethod.PerformLayout()
        Me.panProbate.ResumeLayout(False)
        Me.panProbate.PerformLayout()
        Me.panType.ResumeLayout(False)
        Me.panType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSourceType As System.Windows.Forms.Label
    Friend WithEvents ddlSourceType As AncestralSources.clsExtendedComboBox
    Friend WithEvents panGeneral As System.Windows.Forms.Panel
    Friend WithEvents chkAlwaysShowToolBarLabels As System.Windows.Forms.CheckBox
    Friend WithEvents chkTemplatedSources As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseRTFSourceText As System.Windows.Forms.CheckBox
    Friend WithEvents conUseRTFByDefault As ASTrueFalseOptionsControl
    Friend WithEvents panType As System.Windows.Forms.Panel
    Friend WithEvents grpMethod As System.Windows.Forms.GroupBox
    Friend WithEvents conMethod As ASTrueFalseOptionsControl
    Friend WithEvents lblMethod2AddImages As System.Windows.Forms.Label
    Friend WithEvents ddlMethod2AddImages As AncestralSources.clsExtendedComboBox
    Friend WithEvents chkMethod2AddImagesJustMainFact As System.Windows.Forms.CheckBox
    Friend WithEvents conTitle As ASOptionTitleTemplate
    Friend WithEvents conShortTitle As ASOptionShortTitleTemplate
    Friend WithEvents conAssessment As ASOptionAssessment
    Friend WithEvents conOccupationList As ASOptionOccupationList
    Friend WithEvents conType As ASOptType
    Friend WithEvents panProbate As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents conAdmon As ASOptionAdmon
    Friend WithEvents conEstateValue As ASOptionEstateValue
    Friend WithEvents conPossessions As ASOptionPossessions
    Friend WithEvents conWillFact As ASOptionWillProbateFact
    Friend WithEvents conProbateFact As ASOptionWillProbateFact
    Friend WithEvents conAdmonFact As ASOptionWillProbateFact
    Friend WithEvents cmdOK As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
