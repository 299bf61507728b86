<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSourceTemplateEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSourceTemplateEditor))
        Me.PanTop = New System.Windows.Forms.Panel()
        Me.cmdDelete = New AncestralSources.clsExtendedButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ddlSourceType = New AncestralSources.clsExtendedComboBox()
        Me.cmdNew = New AncestralSources.clsExtendedButton()
        Me.ddlASTemplates = New AncestralSources.clsExtendedComboBox()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.PanNotAvailable = New System.Windows.Forms.Panel()
        Me.lblNotAvailable = New System.Windows.Forms.Label()
        Me.HeadingTitleFont = New System.Windows.Forms.Label()
        Me.PanTitle = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.ddlFHTemplates = New AncestralSources.clsExtendedComboBox()
        Me.cmdSave = New AncestralSources.clsExtendedButton()
        Me.cmdInsertKeyWord = New AncestralSources.clsExtendedButton()
        Me.cmdInsertFunction = New AncestralSources.clsExtendedButton()
        Me.PafFields = New System.Windows.Forms.FlowLayoutPanel()
        Me.MnuKeywords = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuFunctions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFunctionIF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionEQUALS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionEQUALSNOT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionUPPER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionLOWER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionTITLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionTITLEF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionTRIM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionLTRIM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionRTRIM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionAND = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionOr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionNot = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionContains = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionStartsWith = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionEndsWith = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionSub = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionMult = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionDiv = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionMin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionMax = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionWordNum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionWordNumOrd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionLinkInd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionRelation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionCommaindex = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssFunctionLoopRecords = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionLoopRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionGet = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdClose = New AncestralSources.clsExtendedButton()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.PanTop.SuspendLayout()
        Me.PanMain.SuspendLayout()
        Me.PanNotAvailable.SuspendLayout()
        Me.PanTitle.SuspendLayout()
        Me.MnuFunctions.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanTop
        '
        Me.PanTop.Controls.Add(Me.cmdDelete)
        Me.PanTop.Controls.Add(Me.Label3)
        Me.PanTop.Controls.Add(Me.Label2)
        Me.PanTop.Controls.Add(Me.ddlSourceType)
        Me.PanTop.Controls.Add(Me.cmdNew)
        Me.PanTop.Controls.Add(Me.ddlASTemplates)
        Me.PanTop.Location = New System.Drawing.Point(4, 3)
        Me.PanTop.Margin = New System.Windows.Forms.Padding(4)
        Me.PanTop.Name = "PanTop"
        Me.PanTop.Size = New System.Drawing.Size(715, 55)
        Me.PanTop.TabIndex = 0
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(633, 29)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(76, 23)
        Me.cmdDelete.TabIndex = 8
        Me.cmdDelete.Text = "&Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Source Type:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 34)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "A.S. Source Templates:"
        '
        'ddlSourceType
        '
        Me.ddlSourceType.AutoComplete = False
        Me.ddlSourceType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSourceType.FormattingEnabled = True
        Me.ddlSourceType.Location = New System.Drawing.Point(86, 5)
        Me.ddlSourceType.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlSourceType.Name = "ddlSourceType"
        Me.ddlSourceType.Size = New System.Drawing.Size(189, 21)
        Me.ddlSourceType.TabIndex = 7
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(633, 3)
        Me.cmdNew.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(76, 23)
        Me.cmdNew.TabIndex = 10
        Me.cmdNew.Text = "&New"
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'ddlASTemplates
        '
        Me.ddlASTemplates.AutoComplete = False
        Me.ddlASTemplates.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlASTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlASTemplates.FormattingEnabled = True
        Me.ddlASTemplates.Location = New System.Drawing.Point(139, 31)
        Me.ddlASTemplates.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlASTemplates.Name = "ddlASTemplates"
        Me.ddlASTemplates.Size = New System.Drawing.Size(488, 21)
        Me.ddlASTemplates.Sorted = True
        Me.ddlASTemplates.TabIndex = 8
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.PanNotAvailable)
        Me.PanMain.Controls.Add(Me.PanTitle)
        Me.PanMain.Controls.Add(Me.cmdInsertKeyWord)
        Me.PanMain.Controls.Add(Me.cmdInsertFunction)
        Me.PanMain.Controls.Add(Me.PafFields)
        Me.PanMain.Location = New System.Drawing.Point(4, 64)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(802, 374)
        Me.PanMain.TabIndex = 1
        '
        'PanNotAvailable
        '
        Me.PanNotAvailable.Controls.Add(Me.lblNotAvailable)
        Me.PanNotAvailable.Controls.Add(Me.HeadingTitleFont)
        Me.PanNotAvailable.Location = New System.Drawing.Point(9, 45)
        Me.PanNotAvailable.Margin = New System.Windows.Forms.Padding(4)
        Me.PanNotAvailable.Name = "PanNotAvailable"
        Me.PanNotAvailable.Size = New System.Drawing.Size(499, 307)
        Me.PanNotAvailable.TabIndex = 12
        Me.PanNotAvailable.Visible = False
        '
        'lblNotAvailable
        '
        Me.lblNotAvailable.Location = New System.Drawing.Point(5, 58)
        Me.lblNotAvailable.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNotAvailable.Name = "lblNotAvailable"
        Me.lblNotAvailable.Size = New System.Drawing.Size(492, 249)
        Me.lblNotAvailable.TabIndex = 15
        Me.lblNotAvailable.Text = resources.GetString("lblNotAvailable.Text")
        '
        'HeadingTitleFont
        '
        Me.HeadingTitleFont.AutoSize = True
        Me.HeadingTitleFont.Location = New System.Drawing.Point(4, 15)
        Me.HeadingTitleFont.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HeadingTitleFont.Name = "HeadingTitleFont"
        Me.HeadingTitleFont.Size = New System.Drawing.Size(151, 13)
        Me.HeadingTitleFont.TabIndex = 0
        Me.HeadingTitleFont.Text = "Source Template not available"
        '
        'PanTitle
        '
        Me.PanTitle.Controls.Add(Me.Label1)
        Me.PanTitle.Controls.Add(Me.cmdCancel)
        Me.PanTitle.Controls.Add(Me.ddlFHTemplates)
        Me.PanTitle.Controls.Add(Me.cmdSave)
        Me.PanTitle.Location = New System.Drawing.Point(8, 7)
        Me.PanTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.PanTitle.Name = "PanTitle"
        Me.PanTitle.Size = New System.Drawing.Size(787, 32)
        Me.PanTitle.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "All Templates:"
        '
        'cmdCancel
        '
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(708, 6)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ddlFHTemplates
        '
        Me.ddlFHTemplates.AutoComplete = False
        Me.ddlFHTemplates.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFHTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFHTemplates.Enabled = False
        Me.ddlFHTemplates.FormattingEnabled = True
        Me.ddlFHTemplates.Location = New System.Drawing.Point(95, 6)
        Me.ddlFHTemplates.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFHTemplates.Name = "ddlFHTemplates"
        Me.ddlFHTemplates.Size = New System.Drawing.Size(523, 21)
        Me.ddlFHTemplates.Sorted = True
        Me.ddlFHTemplates.TabIndex = 9
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(625, 6)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(76, 23)
        Me.cmdSave.TabIndex = 6
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdInsertKeyWord
        '
        Me.cmdInsertKeyWord.Location = New System.Drawing.Point(721, 77)
        Me.cmdInsertKeyWord.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdInsertKeyWord.Name = "cmdInsertKeyWord"
        Me.cmdInsertKeyWord.Size = New System.Drawing.Size(76, 23)
        Me.cmdInsertKeyWord.TabIndex = 16
        Me.cmdInsertKeyWord.Text = "< &Keyword"
        Me.cmdInsertKeyWord.UseVisualStyleBackColor = True
        '
        'cmdInsertFunction
        '
        Me.cmdInsertFunction.Location = New System.Drawing.Point(721, 106)
        Me.cmdInsertFunction.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdInsertFunction.Name = "cmdInsertFunction"
        Me.cmdInsertFunction.Size = New System.Drawing.Size(76, 23)
        Me.cmdInsertFunction.TabIndex = 17
        Me.cmdInsertFunction.Text = "< &Function"
        Me.cmdInsertFunction.UseVisualStyleBackColor = True
        '
        'PafFields
        '
        Me.PafFields.AutoScroll = True
        Me.PafFields.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.PafFields.Location = New System.Drawing.Point(8, 45)
        Me.PafFields.Margin = New System.Windows.Forms.Padding(4)
        Me.PafFields.Name = "PafFields"
        Me.PafFields.Size = New System.Drawing.Size(698, 307)
        Me.PafFields.TabIndex = 0
        Me.PafFields.WrapContents = False
        '
        'MnuKeywords
        '
        Me.MnuKeywords.ImageScalingSize = New System.Drawing.Size(15, 16)
        Me.MnuKeywords.Name = "MnuKeywords"
        Me.MnuKeywords.ShowImageMargin = False
        Me.MnuKeywords.Size = New System.Drawing.Size(36, 4)
        '
        'MnuFunctions
        '
        Me.MnuFunctions.ImageScalingSize = New System.Drawing.Size(15, 16)
        Me.MnuFunctions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFunctionIF, Me.mnuFunctionEQUALS, Me.mnuFunctionEQUALSNOT, Me.ToolStripSeparator1, Me.mnuFunctionUPPER, Me.mnuFunctionLOWER, Me.mnuFunctionTITLE, Me.mnuFunctionTITLEF, Me.ToolStripSeparator6, Me.mnuFunctionTRIM, Me.mnuFunctionLTRIM, Me.mnuFunctionRTRIM, Me.ToolStripSeparator2, Me.mnuFunctionAND, Me.mnuFunctionOr, Me.mnuFunctionNot, Me.ToolStripSeparator3, Me.mnuFunctionContains, Me.mnuFunctionStartsWith, Me.mnuFunctionEndsWith, Me.ToolStripSeparator4, Me.mnuFunctionAdd, Me.mnuFunctionSub, Me.mnuFunctionMult, Me.mnuFunctionDiv, Me.ToolStripSeparator7, Me.mnuFunctionMin, Me.mnuFunctionMax, Me.ToolStripSeparator5, Me.mnuFunctionWordNum, Me.mnuFunctionWordNumOrd, Me.ToolStripSeparator8, Me.mnuFunctionLinkInd, Me.mnuFunctionRelation, Me.ToolStripSeparator9, Me.mnuFunctionCommaindex, Me.tssFunctionLoopRecords, Me.mnuFunctionLoopRecords, Me.mnuFunctionSet, Me.mnuFunctionGet})
        Me.MnuFunctions.Name = "MnuFunctions"
        Me.MnuFunctions.ShowImageMargin = False
        Me.MnuFunctions.Size = New System.Drawing.Size(315, 724)
        '
        'mnuFunctionIF
        '
        Me.mnuFunctionIF.Name = "mnuFunctionIF"
        Me.mnuFunctionIF.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionIF.Text = "=IF[{Condition}%Expression%Expression]"
        '
        'mnuFunctionEQUALS
        '
        Me.mnuFunctionEQUALS.Name = "mnuFunctionEQUALS"
        Me.mnuFunctionEQUALS.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionEQUALS.Text = "=EQUALS[Expression%Expression]"
        '
        'mnuFunctionEQUALSNOT
        '
        Me.mnuFunctionEQUALSNOT.Name = "mnuFunctionEQUALSNOT"
        Me.mnuFunctionEQUALSNOT.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionEQUALSNOT.Text = "=EQUALSNOT[Expression%Expression]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(311, 6)
        '
        'mnuFunctionUPPER
        '
        Me.mnuFunctionUPPER.Name = "mnuFunctionUPPER"
        Me.mnuFunctionUPPER.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionUPPER.Text = "=UPPER[Expression]"
        '
        'mnuFunctionLOWER
        '
        Me.mnuFunctionLOWER.Name = "mnuFunctionLOWER"
        Me.mnuFunctionLOWER.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionLOWER.Text = "=LOWER[Expression]"
        '
        'mnuFunctionTITLE
        '
        Me.mnuFunctionTITLE.Name = "mnuFunctionTITLE"
        Me.mnuFunctionTITLE.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionTITLE.Text = "=TITLE[Expression]"
        '
        'mnuFunctionTITLEF
        '
        Me.mnuFunctionTITLEF.Name = "mnuFunctionTITLEF"
        Me.mnuFunctionTITLEF.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionTITLEF.Text = "=TITLEF[Expression]"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(311, 6)
        '
        'mnuFunctionTRIM
        '
        Me.mnuFunctionTRIM.Name = "mnuFunctionTRIM"
        Me.mnuFunctionTRIM.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionTRIM.Text = "=TRIM[Expression]"
        '
        'mnuFunctionLTRIM
        '
        Me.mnuFunctionLTRIM.Name = "mnuFunctionLTRIM"
        Me.mnuFunctionLTRIM.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionLTRIM.Text = "=LTRIM[Expression]"
        '
        'mnuFunctionRTRIM
        '
        Me.mnuFunctionRTRIM.Name = "mnuFunctionRTRIM"
        Me.mnuFunctionRTRIM.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionRTRIM.Text = "=RTRIM[Expression]"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(311, 6)
        '
        'mnuFunctionAND
        '
        Me.mnuFunctionAND.Name = "mnuFunctionAND"
        Me.mnuFunctionAND.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionAND.Text = "=AND[Expression%Expression]"
        '
        'mnuFunctionOr
        '
        Me.mnuFunctionOr.Name = "mnuFunctionOr"
        Me.mnuFunctionOr.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionOr.Text = "=OR[Expression%Expression]"
        '
        'mnuFunctionNot
        '
        Me.mnuFunctionNot.Name = "mnuFunctionNot"
        Me.mnuFunctionNot.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionNot.Text = "=NOT[Expression]"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(311, 6)
        '
        'mnuFunctionContains
        '
        Me.mnuFunctionContains.Name = "mnuFunctionContains"
        Me.mnuFunctionContains.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionContains.Text = "=CONTAINS[Text%Sub-Text]"
        '
        'mnuFunctionStartsWith
        '
        Me.mnuFunctionStartsWith.Name = "mnuFunctionStartsWith"
        Me.mnuFunctionStartsWith.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionStartsWith.Text = "=STARTSWITH[Text%Sub-Text]"
        '
        'mnuFunctionEndsWith
        '
        Me.mnuFunctionEndsWith.Name = "mnuFunctionEndsWith"
        Me.mnuFunctionEndsWith.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionEndsWith.Text = "=ENDSWITH[Text%Sub-Text]"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(311, 6)
        '
        'mnuFunctionAdd
        '
        Me.mnuFunctionAdd.Name = "mnuFunctionAdd"
        Me.mnuFunctionAdd.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionAdd.Text = "=ADD[Numeric%Numeric]"
        '
        'mnuFunctionSub
        '
        Me.mnuFunctionSub.Name = "mnuFunctionSub"
        Me.mnuFunctionSub.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionSub.Text = "=SUB[Numeric%Numeric]"
        '
        'mnuFunctionMult
        '
        Me.mnuFunctionMult.Name = "mnuFunctionMult"
        Me.mnuFunctionMult.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionMult.Text = "=MULT[Numeric%Numeric]"
        '
        'mnuFunctionDiv
        '
        Me.mnuFunctionDiv.Name = "mnuFunctionDiv"
        Me.mnuFunctionDiv.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionDiv.Text = "=DIV[Numeric%Numeric]"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(311, 6)
        '
        'mnuFunctionMin
        '
        Me.mnuFunctionMin.Name = "mnuFunctionMin"
        Me.mnuFunctionMin.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionMin.Text = "=MIN[Numeric%Numeric]"
        '
        'mnuFunctionMax
        '
        Me.mnuFunctionMax.Name = "mnuFunctionMax"
        Me.mnuFunctionMax.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionMax.Text = "=MAX[Numeric%Numeric]"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(311, 6)
        '
        'mnuFunctionWordNum
        '
        Me.mnuFunctionWordNum.Name = "mnuFunctionWordNum"
        Me.mnuFunctionWordNum.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionWordNum.Text = "=WORDNUM[Numeric%Mode]"
        '
        'mnuFunctionWordNumOrd
        '
        Me.mnuFunctionWordNumOrd.Name = "mnuFunctionWordNumOrd"
        Me.mnuFunctionWordNumOrd.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionWordNumOrd.Text = "=WORDNUMORD[Numeric%Mode]"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(311, 6)
        '
        'mnuFunctionLinkInd
        '
        Me.mnuFunctionLinkInd.Name = "mnuFunctionLinkInd"
        Me.mnuFunctionLinkInd.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionLinkInd.Text = "=LINKIND[Id%Name]"
        '
        'mnuFunctionRelation
        '
        Me.mnuFunctionRelation.Name = "mnuFunctionRelation"
        Me.mnuFunctionRelation.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionRelation.Text = "=RELATION[Id%Id]"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(311, 6)
        '
        'mnuFunctionCommaindex
        '
        Me.mnuFunctionCommaindex.Name = "mnuFunctionCommaindex"
        Me.mnuFunctionCommaindex.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionCommaindex.Text = "=COMMAINDEX[Numeric%Text]"
        '
        'tssFunctionLoopRecords
        '
        Me.tssFunctionLoopRecords.Name = "tssFunctionLoopRecords"
        Me.tssFunctionLoopRecords.Size = New System.Drawing.Size(311, 6)
        '
        'mnuFunctionLoopRecords
        '
        Me.mnuFunctionLoopRecords.Name = "mnuFunctionLoopRecords"
        Me.mnuFunctionLoopRecords.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionLoopRecords.Text = "=LOOP[Variable%Numeric%Numeric%Expression]"
        '
        'mnuFunctionSet
        '
        Me.mnuFunctionSet.Name = "mnuFunctionSet"
        Me.mnuFunctionSet.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionSet.Text = "=SET[Variable%Value]"
        '
        'mnuFunctionGet
        '
        Me.mnuFunctionGet.Name = "mnuFunctionGet"
        Me.mnuFunctionGet.Size = New System.Drawing.Size(314, 22)
        Me.mnuFunctionGet.Text = "=GET[Variable]"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(726, 6)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(76, 23)
        Me.cmdClose.TabIndex = 11
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(726, 32)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 13
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'frmSourceTemplateEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(806, 441)
        Me.Controls.Add(Me.PanMain)
        Me.Controls.Add(Me.PanTop)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdHelp)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(822, 480)
        Me.Name = "frmSourceTemplateEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Source Template Editor"
        Me.PanTop.ResumeLayout(False)
        Me.PanTop.PerformLayout()
        Me.PanMain.ResumeLayout(False)
        Me.PanNotAvailable.ResumeLayout(False)
        Me.PanNotAvailable.PerformLayout()
        Me.PanTitle.ResumeLayout(False)
        Me.PanTitle.PerformLayout()
        Me.MnuFunctions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanTop As Panel
    Friend WithEvents PanMain As Panel
    Friend WithEvents PafFields As FlowLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents PanTitle As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents PanNotAvailable As Panel
    Friend WithEvents lblNotAvailable As Label
    Friend WithEvents HeadingTitleFont As Label
    Friend WithEvents MnuKeywords As ContextMenuStrip
    Friend WithEvents MnuFunctions As ContextMenuStrip
    Friend WithEvents mnuFunctionIF As ToolStripMenuItem
    Friend WithEvents mnuFunctionEQUALS As ToolStripMenuItem
    Friend WithEvents mnuFunctionEQUALSNOT As ToolStripMenuItem
    Friend WithEvents mnuFunctionUPPER As ToolStripMenuItem
    Friend WithEvents mnuFunctionLOWER As ToolStripMenuItem
    Friend WithEvents mnuFunctionTITLE As ToolStripMenuItem
    Friend WithEvents mnuFunctionAND As ToolStripMenuItem
    Friend WithEvents mnuFunctionOr As ToolStripMenuItem
    Friend WithEvents mnuFunctionNot As ToolStripMenuItem
    Friend WithEvents mnuFunctionContains As ToolStripMenuItem
    Friend WithEvents mnuFunctionStartsWith As ToolStripMenuItem
    Friend WithEvents mnuFunctionEndsWith As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuFunctionTITLEF As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents mnuFunctionAdd As ToolStripMenuItem
    Friend WithEvents mnuFunctionSub As ToolStripMenuItem
    Friend WithEvents mnuFunctionMult As ToolStripMenuItem
    Friend WithEvents mnuFunctionDiv As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents mnuFunctionWordNum As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents mnuFunctionWordNumOrd As ToolStripMenuItem
    Friend WithEvents ddlSourceType As clsExtendedComboBox
    Friend WithEvents cmdNew As clsExtendedButton
    Friend WithEvents ddlASTemplates As clsExtendedComboBox
    Friend WithEvents cmdClose As clsExtendedButton
    Friend WithEvents cmdHelp As clsExtendedButton
    Friend WithEvents ddlFHTemplates As clsExtendedComboBox
    Friend WithEvents cmdDelete As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdSave As clsExtendedButton
    Friend WithEvents cmdInsertKeyWord As clsExtendedButton
    Friend WithEvents cmdInsertFunction As clsExtendedButton
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents mnuFunctionTRIM As ToolStripMenuItem
    Friend WithEvents mnuFunctionLTRIM As ToolStripMenuItem
    Friend WithEvents mnuFunctionRTRIM As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents mnuFunctionRelation As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents tssFunctionLoopRecords As ToolStripSeparator
    Friend WithEvents mnuFunctionLoopRecords As ToolStripMenuItem
    Friend WithEvents mnuFunctionSet As ToolStripMenuItem
    Friend WithEvents mnuFunctionGet As ToolStripMenuItem
    Friend WithEvents mnuFunctionMin As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents mnuFunctionMax As ToolStripMenuItem
    Friend WithEvents mnuFunctionCommaindex As ToolStripMenuItem
    Friend WithEvents mnuFunctionLinkInd As ToolStripMenuItem
End Class
