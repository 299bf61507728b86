<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoTextTemplate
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
        Me.MnuKeywords = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PanTemplateList = New System.Windows.Forms.Panel()
        Me.lblDeveloperMode = New System.Windows.Forms.Label()
        Me.ddlSourceType = New AncestralSources.clsExtendedComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdNew = New AncestralSources.clsExtendedButton()
        Me.cmdDuplicate = New AncestralSources.clsExtendedButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ddlTemplates = New AncestralSources.clsExtendedComboBox()
        Me.MnuFunctions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFunctionIF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionEQUALS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionEQUALSNOT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionUPPER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionLOWER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionTITLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionTITLEF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionLinkInd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionRelation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionCommaindex = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssFunctionLoopRecords = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFunctionLoopRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctionGet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdInsertStyle = New AncestralSources.clsExtendedButton()
        Me.cmdDelete = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdSave = New AncestralSources.clsExtendedButton()
        Me.txtTitle = New AncestralSources.clsExtendedTextBox()
        Me.cmdInsertKeyWord = New AncestralSources.clsExtendedButton()
        Me.cmdInsertFunction = New AncestralSources.clsExtendedButton()
        Me.txtPreview = New AncestralSources.clsExtendedTextBox()
        Me.cmdClose = New AncestralSources.clsExtendedButton()
        Me.MnuStyle = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuStyleLinkInd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFTitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFTitleOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFHead = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFHeadOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFNormal = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFNormalOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuTableStructure = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFWidth1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFWidth2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFWidth3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFWidth4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFWidth5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFWidth6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFWidth7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFWidth8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFWidth9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuStyleRTFWidth10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdImport = New AncestralSources.clsExtendedButton()
        Me.cmdExport = New AncestralSources.clsExtendedButton()
        Me.SplitAutoText = New AncestralSources.clsExtendedSplitContainer()
        Me.rtfTemplate = New AncestralSources.FullRichtextBox()
        Me.PanTitle = New System.Windows.Forms.Panel()
        Me.lblCustom = New System.Windows.Forms.Label()
        Me.chkRich = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdConfig = New AncestralSources.clsExtendedButton()
        Me.lnkError = New System.Windows.Forms.LinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rtfPreview = New AncestralSources.ASRichText()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.PanTemplateList.SuspendLayout()
        Me.MnuFunctions.SuspendLayout()
        Me.MnuStyle.SuspendLayout()
        CType(Me.SplitAutoText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitAutoText.Panel1.SuspendLayout()
        Me.SplitAutoText.Panel2.SuspendLayout()
        Me.SplitAutoText.SuspendLayout()
        Me.PanTitle.SuspendLayout()
        Me.SuspendLayout()
        '
        'MnuKeywords
        '
        Me.MnuKeywords.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MnuKeywords.Name = "MnuKeywords"
        Me.MnuKeywords.ShowImageMargin = False
        Me.MnuKeywords.Size = New System.Drawing.Size(36, 4)
        '
        'PanTemplateList
        '
        Me.PanTemplateList.Controls.Add(Me.lblDeveloperMode)
        Me.PanTemplateList.Controls.Add(Me.ddlSourceType)
        Me.PanTemplateList.Controls.Add(Me.Label1)
        Me.PanTemplateList.Controls.Add(Me.cmdNew)
        Me.PanTemplateList.Controls.Add(Me.cmdDuplicate)
        Me.PanTemplateList.Controls.Add(Me.Label2)
        Me.PanTemplateList.Controls.Add(Me.ddlTemplates)
        Me.PanTemplateList.Location = New System.Drawing.Point(4, 5)
        Me.PanTemplateList.Name = "PanTemplateList"
        Me.PanTemplateList.Size = New System.Drawing.Size(502, 58)
        Me.PanTemplateList.TabIndex = 4
        '
        'lblDeveloperMode
        '
        Me.lblDeveloperMode.AutoSize = True
        Me.lblDeveloperMode.BackColor = System.Drawing.Color.Yellow
        Me.lblDeveloperMode.Location = New System.Drawing.Point(282, 9)
        Me.lblDeveloperMode.Name = "lblDeveloperMode"
        Me.lblDeveloperMode.Size = New System.Drawing.Size(105, 13)
        Me.lblDeveloperMode.TabIndex = 10
        Me.lblDeveloperMode.Text = "Developer Mode ON"
        Me.lblDeveloperMode.Visible = False
        '
        'ddlSourceType
        '
        Me.ddlSourceType.AutoComplete = False
        Me.ddlSourceType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSourceType.FormattingEnabled = True
        Me.ddlSourceType.Location = New System.Drawing.Point(80, 6)
        Me.ddlSourceType.Name = "ddlSourceType"
        Me.ddlSourceType.Size = New System.Drawing.Size(160, 21)
        Me.ddlSourceType.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Source Type:"
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(420, 4)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(75, 23)
        Me.cmdNew.TabIndex = 3
        Me.cmdNew.Text = "&New"
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'cmdDuplicate
        '
        Me.cmdDuplicate.Enabled = False
        Me.cmdDuplicate.Location = New System.Drawing.Point(420, 31)
        Me.cmdDuplicate.Name = "cmdDuplicate"
        Me.cmdDuplicate.Size = New System.Drawing.Size(75, 23)
        Me.cmdDuplicate.TabIndex = 2
        Me.cmdDuplicate.Text = "&Duplicate"
        Me.cmdDuplicate.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Template:"
        '
        'ddlTemplates
        '
        Me.ddlTemplates.AutoComplete = False
        Me.ddlTemplates.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlTemplates.FormattingEnabled = True
        Me.ddlTemplates.Location = New System.Drawing.Point(80, 33)
        Me.ddlTemplates.Name = "ddlTemplates"
        Me.ddlTemplates.Size = New System.Drawing.Size(331, 21)
        Me.ddlTemplates.Sorted = True
        Me.ddlTemplates.TabIndex = 1
        '
        'MnuFunctions
        '
        Me.MnuFunctions.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MnuFunctions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFunctionIF, Me.mnuFunctionEQUALS, Me.mnuFunctionEQUALSNOT, Me.ToolStripSeparator1, Me.mnuFunctionUPPER, Me.mnuFunctionLOWER, Me.mnuFunctionTITLE, Me.mnuFunctionTITLEF, Me.ToolStripSeparator8, Me.mnuFunctionTRIM, Me.mnuFunctionLTRIM, Me.mnuFunctionRTRIM, Me.ToolStripSeparator2, Me.mnuFunctionAND, Me.mnuFunctionOr, Me.mnuFunctionNot, Me.ToolStripSeparator3, Me.mnuFunctionContains, Me.mnuFunctionStartsWith, Me.mnuFunctionEndsWith, Me.ToolStripSeparator4, Me.mnuFunctionAdd, Me.mnuFunctionSub, Me.mnuFunctionMult, Me.mnuFunctionDiv, Me.ToolStripSeparator7, Me.mnuFunctionMin, Me.mnuFunctionMax, Me.ToolStripSeparator5, Me.mnuFunctionWordNum, Me.mnuFunctionWordNumOrd, Me.ToolStripSeparator6, Me.mnuFunctionLinkInd, Me.mnuFunctionRelation, Me.ToolStripSeparator9, Me.mnuFunctionCommaindex, Me.tssFunctionLoopRecords, Me.mnuFunctionLoopRecords, Me.mnuFunctionSet, Me.mnuFunctionGet})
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
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(311, 6)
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
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(311, 6)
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
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'cmdInsertStyle
        '
        Me.cmdInsertStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInsertStyle.Location = New System.Drawing.Point(666, 109)
        Me.cmdInsertStyle.Name = "cmdInsertStyle"
        Me.cmdInsertStyle.Size = New System.Drawing.Size(80, 23)
        Me.cmdInsertStyle.TabIndex = 12
        Me.cmdInsertStyle.Text = "< &Rich Style"
        Me.ToolTip1.SetToolTip(Me.cmdInsertStyle, "Select a function to insert into this template")
        Me.cmdInsertStyle.UseVisualStyleBackColor = True
        Me.cmdInsertStyle.Visible = False
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(657, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 8
        Me.cmdDelete.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.cmdDelete, "Delete this template")
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(576, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel changes to this template")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(495, 4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 6
        Me.cmdSave.Text = "&Save"
        Me.ToolTip1.SetToolTip(Me.cmdSave, "Save changes to this template")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.AllowAccents = True
        Me.txtTitle.Location = New System.Drawing.Point(39, 6)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(278, 20)
        Me.txtTitle.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtTitle, "The title for this template")
        '
        'cmdInsertKeyWord
        '
        Me.cmdInsertKeyWord.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInsertKeyWord.Location = New System.Drawing.Point(666, 51)
        Me.cmdInsertKeyWord.Name = "cmdInsertKeyWord"
        Me.cmdInsertKeyWord.Size = New System.Drawing.Size(80, 23)
        Me.cmdInsertKeyWord.TabIndex = 10
        Me.cmdInsertKeyWord.Text = "< &Keyword"
        Me.ToolTip1.SetToolTip(Me.cmdInsertKeyWord, "Select a keword tag to add to this template")
        Me.cmdInsertKeyWord.UseVisualStyleBackColor = True
        '
        'cmdInsertFunction
        '
        Me.cmdInsertFunction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInsertFunction.Location = New System.Drawing.Point(666, 80)
        Me.cmdInsertFunction.Name = "cmdInsertFunction"
        Me.cmdInsertFunction.Size = New System.Drawing.Size(80, 23)
        Me.cmdInsertFunction.TabIndex = 11
        Me.cmdInsertFunction.Text = "< &Function"
        Me.ToolTip1.SetToolTip(Me.cmdInsertFunction, "Select a function to insert into this template")
        Me.cmdInsertFunction.UseVisualStyleBackColor = True
        '
        'txtPreview
        '
        Me.txtPreview.AllowAccents = True
        Me.txtPreview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPreview.Location = New System.Drawing.Point(8, 39)
        Me.txtPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPreview.Multiline = True
        Me.txtPreview.Name = "txtPreview"
        Me.txtPreview.ReadOnly = True
        Me.txtPreview.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPreview.Size = New System.Drawing.Size(739, 112)
        Me.txtPreview.TabIndex = 8
        Me.txtPreview.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtPreview, "If the selected source matches the source document in the main screen then this w" & _
        "ill preview this template with the current data")
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(670, 9)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.cmdClose, "Close this screen")
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'MnuStyle
        '
        Me.MnuStyle.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MnuStyle.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuStyleLinkInd, Me.MnuStyleRTFTitle, Me.MnuStyleRTFTitleOff, Me.MnuStyleRTFHead, Me.MnuStyleRTFHeadOff, Me.MnuStyleRTFNormal, Me.MnuStyleRTFNormalOff, Me.MnuTableStructure, Me.MnuStyleRTFWidth1, Me.MnuStyleRTFWidth2, Me.MnuStyleRTFWidth3, Me.MnuStyleRTFWidth4, Me.MnuStyleRTFWidth5, Me.MnuStyleRTFWidth6, Me.MnuStyleRTFWidth7, Me.MnuStyleRTFWidth8, Me.MnuStyleRTFWidth9, Me.MnuStyleRTFWidth10})
        Me.MnuStyle.Name = "MnuKeywords"
        Me.MnuStyle.ShowImageMargin = False
        Me.MnuStyle.Size = New System.Drawing.Size(213, 400)
        '
        'MnuStyleLinkInd
        '
        Me.MnuStyleLinkInd.Name = "MnuStyleLinkInd"
        Me.MnuStyleLinkInd.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleLinkInd.Text = "=LINKIND[Ind. ID% Ind. Name]"
        '
        'MnuStyleRTFTitle
        '
        Me.MnuStyleRTFTitle.Name = "MnuStyleRTFTitle"
        Me.MnuStyleRTFTitle.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFTitle.Text = "{RTF-TITLE}"
        '
        'MnuStyleRTFTitleOff
        '
        Me.MnuStyleRTFTitleOff.Name = "MnuStyleRTFTitleOff"
        Me.MnuStyleRTFTitleOff.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFTitleOff.Text = "{RTF-TITLE.OFF}"
        '
        'MnuStyleRTFHead
        '
        Me.MnuStyleRTFHead.Name = "MnuStyleRTFHead"
        Me.MnuStyleRTFHead.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFHead.Text = "{RTF-HEAD}"
        '
        'MnuStyleRTFHeadOff
        '
        Me.MnuStyleRTFHeadOff.Name = "MnuStyleRTFHeadOff"
        Me.MnuStyleRTFHeadOff.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFHeadOff.Text = "{RTF-HEAD.OFF}"
        '
        'MnuStyleRTFNormal
        '
        Me.MnuStyleRTFNormal.Name = "MnuStyleRTFNormal"
        Me.MnuStyleRTFNormal.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFNormal.Text = "{RTF-NORMAL}"
        '
        'MnuStyleRTFNormalOff
        '
        Me.MnuStyleRTFNormalOff.Name = "MnuStyleRTFNormalOff"
        Me.MnuStyleRTFNormalOff.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFNormalOff.Text = "{RTF-NORMAL.OFF}"
        '
        'MnuTableStructure
        '
        Me.MnuTableStructure.Name = "MnuTableStructure"
        Me.MnuTableStructure.Size = New System.Drawing.Size(212, 22)
        Me.MnuTableStructure.Text = "Table Structure (4x2)"
        '
        'MnuStyleRTFWidth1
        '
        Me.MnuStyleRTFWidth1.Name = "MnuStyleRTFWidth1"
        Me.MnuStyleRTFWidth1.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFWidth1.Text = "{RTF-WIDTH1}"
        '
        'MnuStyleRTFWidth2
        '
        Me.MnuStyleRTFWidth2.Name = "MnuStyleRTFWidth2"
        Me.MnuStyleRTFWidth2.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFWidth2.Text = "{RTF-WIDTH2}"
        '
        'MnuStyleRTFWidth3
        '
        Me.MnuStyleRTFWidth3.Name = "MnuStyleRTFWidth3"
        Me.MnuStyleRTFWidth3.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFWidth3.Text = "{RTF-WIDTH3}"
        '
        'MnuStyleRTFWidth4
        '
        Me.MnuStyleRTFWidth4.Name = "MnuStyleRTFWidth4"
        Me.MnuStyleRTFWidth4.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFWidth4.Text = "{RTF-WIDTH4}"
        '
        'MnuStyleRTFWidth5
        '
        Me.MnuStyleRTFWidth5.Name = "MnuStyleRTFWidth5"
        Me.MnuStyleRTFWidth5.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFWidth5.Text = "{RTF-WIDTH5}"
        '
        'MnuStyleRTFWidth6
        '
        Me.MnuStyleRTFWidth6.Name = "MnuStyleRTFWidth6"
        Me.MnuStyleRTFWidth6.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFWidth6.Text = "{RTF-WIDTH6}"
        '
        'MnuStyleRTFWidth7
        '
        Me.MnuStyleRTFWidth7.Name = "MnuStyleRTFWidth7"
        Me.MnuStyleRTFWidth7.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFWidth7.Text = "{RTF-WIDTH7}"
        '
        'MnuStyleRTFWidth8
        '
        Me.MnuStyleRTFWidth8.Name = "MnuStyleRTFWidth8"
        Me.MnuStyleRTFWidth8.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFWidth8.Text = "{RTF-WIDTH8}"
        '
        'MnuStyleRTFWidth9
        '
        Me.MnuStyleRTFWidth9.Name = "MnuStyleRTFWidth9"
        Me.MnuStyleRTFWidth9.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFWidth9.Text = "{RTF-WIDTH9}"
        '
        'MnuStyleRTFWidth10
        '
        Me.MnuStyleRTFWidth10.Name = "MnuStyleRTFWidth10"
        Me.MnuStyleRTFWidth10.Size = New System.Drawing.Size(212, 22)
        Me.MnuStyleRTFWidth10.Text = "{RTF-WIDTH10}"
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(512, 36)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(75, 23)
        Me.cmdImport.TabIndex = 29
        Me.cmdImport.Text = "&Import..."
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(512, 9)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(75, 23)
        Me.cmdExport.TabIndex = 28
        Me.cmdExport.Text = "&Export..."
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'SplitAutoText
        '
        Me.SplitAutoText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitAutoText.Enabled = False
        Me.SplitAutoText.Location = New System.Drawing.Point(4, 69)
        Me.SplitAutoText.Name = "SplitAutoText"
        Me.SplitAutoText.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitAutoText.Panel1
        '
        Me.SplitAutoText.Panel1.Controls.Add(Me.rtfTemplate)
        Me.SplitAutoText.Panel1.Controls.Add(Me.cmdInsertStyle)
        Me.SplitAutoText.Panel1.Controls.Add(Me.PanTitle)
        Me.SplitAutoText.Panel1.Controls.Add(Me.cmdConfig)
        Me.SplitAutoText.Panel1.Controls.Add(Me.cmdInsertKeyWord)
        Me.SplitAutoText.Panel1.Controls.Add(Me.cmdInsertFunction)
        '
        'SplitAutoText.Panel2
        '
        Me.SplitAutoText.Panel2.Controls.Add(Me.lnkError)
        Me.SplitAutoText.Panel2.Controls.Add(Me.Label4)
        Me.SplitAutoText.Panel2.Controls.Add(Me.rtfPreview)
        Me.SplitAutoText.Panel2.Controls.Add(Me.txtPreview)
        Me.SplitAutoText.Size = New System.Drawing.Size(751, 411)
        Me.SplitAutoText.SplitterDistance = 247
        Me.SplitAutoText.TabIndex = 7
        '
        'rtfTemplate
        '
        Me.rtfTemplate.AcceptsTab = True
        Me.rtfTemplate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfTemplate.DetectUrls = False
        Me.rtfTemplate.Location = New System.Drawing.Point(9, 51)
        Me.rtfTemplate.Name = "rtfTemplate"
        Me.rtfTemplate.ShortcutsEnabled = False
        Me.rtfTemplate.Size = New System.Drawing.Size(651, 188)
        Me.rtfTemplate.TabIndex = 13
        Me.rtfTemplate.Text = ""
        Me.rtfTemplate.VScrollPos = 0
        Me.rtfTemplate.WordWrap = False
        '
        'PanTitle
        '
        Me.PanTitle.Controls.Add(Me.lblCustom)
        Me.PanTitle.Controls.Add(Me.chkRich)
        Me.PanTitle.Controls.Add(Me.cmdDelete)
        Me.PanTitle.Controls.Add(Me.cmdCancel)
        Me.PanTitle.Controls.Add(Me.cmdSave)
        Me.PanTitle.Controls.Add(Me.Label3)
        Me.PanTitle.Controls.Add(Me.txtTitle)
        Me.PanTitle.Location = New System.Drawing.Point(9, 13)
        Me.PanTitle.Name = "PanTitle"
        Me.PanTitle.Size = New System.Drawing.Size(735, 32)
        Me.PanTitle.TabIndex = 0
        '
        'lblCustom
        '
        Me.lblCustom.AutoSize = True
        Me.lblCustom.Location = New System.Drawing.Point(408, 9)
        Me.lblCustom.Name = "lblCustom"
        Me.lblCustom.Size = New System.Drawing.Size(48, 13)
        Me.lblCustom.TabIndex = 10
        Me.lblCustom.Text = "[Custom]"
        Me.lblCustom.Visible = False
        '
        'chkRich
        '
        Me.chkRich.Location = New System.Drawing.Point(323, 4)
        Me.chkRich.Name = "chkRich"
        Me.chkRich.Size = New System.Drawing.Size(79, 24)
        Me.chkRich.TabIndex = 0
        Me.chkRich.Text = "Rich Text"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Title:"
        '
        'cmdConfig
        '
        Me.cmdConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConfig.Location = New System.Drawing.Point(666, 138)
        Me.cmdConfig.Name = "cmdConfig"
        Me.cmdConfig.Size = New System.Drawing.Size(80, 23)
        Me.cmdConfig.TabIndex = 30
        Me.cmdConfig.Text = "&Config..."
        Me.cmdConfig.UseVisualStyleBackColor = True
        '
        'lnkError
        '
        Me.lnkError.AutoSize = True
        Me.lnkError.Location = New System.Drawing.Point(107, 15)
        Me.lnkError.Name = "lnkError"
        Me.lnkError.Size = New System.Drawing.Size(59, 13)
        Me.lnkError.TabIndex = 13
        Me.lnkError.TabStop = True
        Me.lnkError.Text = "LinkLabel1"
        Me.lnkError.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Preview:"
        '
        'rtfPreview
        '
        Me.rtfPreview.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.rtfPreview.DarkMode = False
        Me.rtfPreview.FontRTF = New System.Drawing.Font("Tahoma", 10.0!)
        Me.rtfPreview.Location = New System.Drawing.Point(8, 39)
        Me.rtfPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.rtfPreview.Name = "rtfPreview"
        Me.rtfPreview.ReadOnlyText = False
        Me.rtfPreview.ShowToolbar = False
        Me.rtfPreview.Size = New System.Drawing.Size(739, 112)
        Me.rtfPreview.TabIndex = 12
        Me.rtfPreview.TabStop = False
        Me.rtfPreview.TextPlain = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rtfPreview.TextRTF = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang2057{\fonttbl{\f0\fnil Tahoma;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{\*\generator Riched20 10.0.26100}\viewkind4\uc1 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\pard\f0\fs20\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(670, 36)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(75, 23)
        Me.cmdHelp.TabIndex = 6
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'frmAutoTextTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(761, 492)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.SplitAutoText)
        Me.Controls.Add(Me.PanTemplateList)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdHelp)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(776, 525)
        Me.Name = "frmAutoTextTemplate"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Auto-Text Template"
        Me.PanTemplateList.ResumeLayout(False)
        Me.PanTemplateList.PerformLayout()
        Me.MnuFunctions.ResumeLayout(False)
        Me.MnuStyle.ResumeLayout(False)
        Me.SplitAutoText.Panel1.ResumeLayout(False)
        Me.SplitAutoText.Panel2.ResumeLayout(False)
        Me.SplitAutoText.Panel2.PerformLayout()
        CType(Me.SplitAutoText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitAutoText.ResumeLayout(False)
        Me.PanTitle.ResumeLayout(False)
        Me.PanTitle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MnuKeywords As ContextMenuStrip
    Friend WithEvents ddlTemplates As clsExtendedComboBox
    Friend WithEvents PanTemplateList As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents PanTitle As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents txtTitle As clsExtendedTextBox
    Friend WithEvents ddlSourceType As clsExtendedComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents MnuFunctions As ContextMenuStrip
    Friend WithEvents mnuFunctionIF As ToolStripMenuItem
    Friend WithEvents mnuFunctionUPPER As ToolStripMenuItem
    Friend WithEvents mnuFunctionLOWER As ToolStripMenuItem
    Friend WithEvents mnuFunctionTITLE As ToolStripMenuItem
    Friend WithEvents Label4 As Label
    Friend WithEvents txtPreview As clsExtendedTextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents mnuFunctionEQUALS As ToolStripMenuItem
    Friend WithEvents mnuFunctionEQUALSNOT As ToolStripMenuItem
    Friend WithEvents mnuFunctionAND As ToolStripMenuItem
    Friend WithEvents mnuFunctionOr As ToolStripMenuItem
    Friend WithEvents mnuFunctionNot As ToolStripMenuItem
    Friend WithEvents chkRich As CheckBox
    Friend WithEvents rtfPreview As ASRichText
    Friend WithEvents SplitAutoText As clsExtendedSplitContainer
    Friend WithEvents lnkError As LinkLabel
    Friend WithEvents MnuStyle As ContextMenuStrip
    Friend WithEvents MnuStyleRTFTitle As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFTitleOff As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFHead As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFHeadOff As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFNormal As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFNormalOff As ToolStripMenuItem
    Friend WithEvents MnuTableStructure As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFWidth1 As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFWidth2 As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFWidth3 As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFWidth4 As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFWidth5 As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFWidth6 As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFWidth7 As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFWidth8 As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFWidth9 As ToolStripMenuItem
    Friend WithEvents MnuStyleRTFWidth10 As ToolStripMenuItem
    Friend WithEvents MnuStyleLinkInd As ToolStripMenuItem
    Friend WithEvents mnuFunctionContains As ToolStripMenuItem
    Friend WithEvents mnuFunctionStartsWith As ToolStripMenuItem
    Friend WithEvents mnuFunctionEndsWith As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents mnuFunctionAdd As ToolStripMenuItem
    Friend WithEvents mnuFunctionSub As ToolStripMenuItem
    Friend WithEvents mnuFunctionMult As ToolStripMenuItem
    Friend WithEvents mnuFunctionDiv As ToolStripMenuItem
    Friend WithEvents mnuFunctionTITLEF As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents mnuFunctionWordNum As ToolStripMenuItem
    Friend WithEvents mnuFunctionWordNumOrd As ToolStripMenuItem
    Friend WithEvents lblCustom As Label
    Friend WithEvents lblDeveloperMode As Label
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents mnuFunctionCommaindex As ToolStripMenuItem
    Friend WithEvents rtfTemplate As FullRichtextBox
    Friend WithEvents tssFunctionLoopRecords As ToolStripSeparator
    Friend WithEvents mnuFunctionLoopRecords As ToolStripMenuItem
    Friend WithEvents mnuFunctionSet As ToolStripMenuItem
    Friend WithEvents mnuFunctionGet As ToolStripMenuItem
    Friend WithEvents mnuFunctionMin As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents mnuFunctionMax As ToolStripMenuItem
    Friend WithEvents cmdInsertKeyWord As clsExtendedButton
    Friend WithEvents cmdNew As clsExtendedButton
    Friend WithEvents cmdDuplicate As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdSave As clsExtendedButton
    Friend WithEvents cmdDelete As clsExtendedButton
    Friend WithEvents cmdInsertFunction As clsExtendedButton
    Friend WithEvents cmdHelp As clsExtendedButton
    Friend WithEvents cmdClose As clsExtendedButton
    Friend WithEvents cmdInsertStyle As clsExtendedButton
    Friend WithEvents cmdExport As clsExtendedButton
    Friend WithEvents cmdImport As clsExtendedButton
    Friend WithEvents cmdConfig As clsExtendedButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents mnuFunctionTRIM As ToolStripMenuItem
    Friend WithEvents mnuFunctionLTRIM As ToolStripMenuItem
    Friend WithEvents mnuFunctionRTRIM As ToolStripMenuItem
    Friend WithEvents mnuFunctionRelation As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents mnuFunctionLinkInd As ToolStripMenuItem
End Class
