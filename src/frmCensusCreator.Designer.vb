<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCensusCreator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.PanButtons = New System.Windows.Forms.Panel()
        Me.cmdPaste = New AncestralSources.clsExtendedButton()
        Me.cmdCopyCensus = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdDelete = New AncestralSources.clsExtendedButton()
        Me.cmdSave = New AncestralSources.clsExtendedButton()
        Me.PanColumnInfo = New System.Windows.Forms.Panel()
        Me.txtNoteCaption = New AncestralSources.clsExtendedTextBox()
        Me.labNoteCaption = New System.Windows.Forms.Label()
        Me.chkColumnAgeMonth = New System.Windows.Forms.CheckBox()
        Me.ddlVisibility = New AncestralSources.clsExtendedComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ddlFormat = New AncestralSources.clsExtendedComboBox()
        Me.labFormat = New System.Windows.Forms.Label()
        Me.CmdDefaultListItems = New AncestralSources.clsExtendedButton()
        Me.numMinimumWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ChkRecordifBlank = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DDLRecordingLocation = New AncestralSources.clsExtendedComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LabRecording = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LabListItems = New System.Windows.Forms.Label()
        Me.cmdEditListItem = New AncestralSources.clsExtendedButton()
        Me.TxtColumnTitle = New AncestralSources.clsExtendedTextBox()
        Me.lstListItems = New System.Windows.Forms.ListBox()
        Me.txtColumnShortTitle = New AncestralSources.clsExtendedTextBox()
        Me.ddlValidation = New AncestralSources.clsExtendedComboBox()
        Me.ddlColumnType = New AncestralSources.clsExtendedComboBox()
        Me.cmdRemoveCensusColumnFlatButton = New AncestralSources.clsExtendedButton()
        Me.cmdAddCensusColumnFlatButton = New AncestralSources.clsExtendedButton()
        Me.PanTop = New System.Windows.Forms.Panel()
        Me.lblFact = New System.Windows.Forms.Label()
        Me.txtfact = New AncestralSources.clsExtendedTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ddlFact = New AncestralSources.clsExtendedComboBox()
        Me.NumFixedColumns = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtdate = New AncestralSources.clsExtendedTextBox()
        Me.TxtReference = New AncestralSources.clsExtendedTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabCensusTitle = New System.Windows.Forms.Label()
        Me.lstColumns = New System.Windows.Forms.ListBox()
        Me.cmdDownFlatButton = New AncestralSources.clsExtendedButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdUpFlatButton = New AncestralSources.clsExtendedButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbYear = New AncestralSources.clsExtendedComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbCountry = New AncestralSources.clsExtendedComboBox()
        Me.CmdNew = New AncestralSources.clsExtendedButton()
        Me.ThisTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdClose = New AncestralSources.clsExtendedButton()
        Me.cmdReset = New AncestralSources.clsExtendedButton()
        Me.cmdImport = New AncestralSources.clsExtendedButton()
        Me.cmdExport = New AncestralSources.clsExtendedButton()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.cmbRecordType = New AncestralSources.clsExtendedComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblRegion = New System.Windows.Forms.Label()
        Me.lblYear = New System.Windows.Forms.Label()
        Me.PanMain.SuspendLayout()
        Me.PanButtons.SuspendLayout()
        Me.PanColumnInfo.SuspendLayout()
        CType(Me.numMinimumWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanTop.SuspendLayout()
        CType(Me.NumFixedColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanMain.Controls.Add(Me.PanButtons)
        Me.PanMain.Controls.Add(Me.PanColumnInfo)
        Me.PanMain.Controls.Add(Me.cmdRemoveCensusColumnFlatButton)
        Me.PanMain.Controls.Add(Me.cmdAddCensusColumnFlatButton)
        Me.PanMain.Controls.Add(Me.PanTop)
        Me.PanMain.Controls.Add(Me.lstColumns)
        Me.PanMain.Controls.Add(Me.cmdDownFlatButton)
        Me.PanMain.Controls.Add(Me.Label6)
        Me.PanMain.Controls.Add(Me.cmdUpFlatButton)
        Me.PanMain.Location = New System.Drawing.Point(7, 59)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(808, 481)
        Me.PanMain.TabIndex = 2
        Me.PanMain.Visible = False
        '
        'PanButtons
        '
        Me.PanButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanButtons.Controls.Add(Me.cmdPaste)
        Me.PanButtons.Controls.Add(Me.cmdCopyCensus)
        Me.PanButtons.Controls.Add(Me.cmdCancel)
        Me.PanButtons.Controls.Add(Me.cmdDelete)
        Me.PanButtons.Controls.Add(Me.cmdSave)
        Me.PanButtons.Location = New System.Drawing.Point(373, 430)
        Me.PanButtons.Margin = New System.Windows.Forms.Padding(4)
        Me.PanButtons.Name = "PanButtons"
        Me.PanButtons.Size = New System.Drawing.Size(423, 39)
        Me.PanButtons.TabIndex = 27
        '
        'cmdPaste
        '
        Me.cmdPaste.Enabled = False
        Me.cmdPaste.Location = New System.Drawing.Point(253, 8)
        Me.cmdPaste.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPaste.Name = "cmdPaste"
        Me.cmdPaste.Size = New System.Drawing.Size(76, 23)
        Me.cmdPaste.TabIndex = 24
        Me.cmdPaste.Text = "&Paste"
        Me.ThisTooltip.SetToolTip(Me.cmdPaste, "Paste census template in clipboard over this template")
        Me.cmdPaste.UseVisualStyleBackColor = True
        '
        'cmdCopyCensus
        '
        Me.cmdCopyCensus.Location = New System.Drawing.Point(171, 8)
        Me.cmdCopyCensus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCopyCensus.Name = "cmdCopyCensus"
        Me.cmdCopyCensus.Size = New System.Drawing.Size(76, 23)
        Me.cmdCopyCensus.TabIndex = 23
        Me.cmdCopyCensus.Text = "Co&py"
        Me.ThisTooltip.SetToolTip(Me.cmdCopyCensus, "Copy this census template")
        Me.cmdCopyCensus.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(335, 8)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 25
        Me.cmdCancel.Text = "&Cancel"
        Me.ThisTooltip.SetToolTip(Me.cmdCancel, "Cancel changes to this census template")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(90, 8)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(76, 23)
        Me.cmdDelete.TabIndex = 22
        Me.cmdDelete.Text = "&Delete"
        Me.ThisTooltip.SetToolTip(Me.cmdDelete, "Delete this census template")
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(8, 8)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.MinimumSize = New System.Drawing.Size(76, 23)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(76, 23)
        Me.cmdSave.TabIndex = 21
        Me.cmdSave.Text = "&Save"
        Me.ThisTooltip.SetToolTip(Me.cmdSave, "Save this census template")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'PanColumnInfo
        '
        Me.PanColumnInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanColumnInfo.Controls.Add(Me.txtNoteCaption)
        Me.PanColumnInfo.Controls.Add(Me.labNoteCaption)
        Me.PanColumnInfo.Controls.Add(Me.chkColumnAgeMonth)
        Me.PanColumnInfo.Controls.Add(Me.ddlVisibility)
        Me.PanColumnInfo.Controls.Add(Me.Label15)
        Me.PanColumnInfo.Controls.Add(Me.ddlFormat)
        Me.PanColumnInfo.Controls.Add(Me.labFormat)
        Me.PanColumnInfo.Controls.Add(Me.CmdDefaultListItems)
        Me.PanColumnInfo.Controls.Add(Me.numMinimumWidth)
        Me.PanColumnInfo.Controls.Add(Me.Label11)
        Me.PanColumnInfo.Controls.Add(Me.ChkRecordifBlank)
        Me.PanColumnInfo.Controls.Add(Me.Label7)
        Me.PanColumnInfo.Controls.Add(Me.DDLRecordingLocation)
        Me.PanColumnInfo.Controls.Add(Me.Label8)
        Me.PanColumnInfo.Controls.Add(Me.LabRecording)
        Me.PanColumnInfo.Controls.Add(Me.Label9)
        Me.PanColumnInfo.Controls.Add(Me.Label10)
        Me.PanColumnInfo.Controls.Add(Me.LabListItems)
        Me.PanColumnInfo.Controls.Add(Me.cmdEditListItem)
        Me.PanColumnInfo.Controls.Add(Me.TxtColumnTitle)
        Me.PanColumnInfo.Controls.Add(Me.lstListItems)
        Me.PanColumnInfo.Controls.Add(Me.txtColumnShortTitle)
        Me.PanColumnInfo.Controls.Add(Me.ddlValidation)
        Me.PanColumnInfo.Controls.Add(Me.ddlColumnType)
        Me.PanColumnInfo.Enabled = False
        Me.PanColumnInfo.Location = New System.Drawing.Point(259, 82)
        Me.PanColumnInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.PanColumnInfo.Name = "PanColumnInfo"
        Me.PanColumnInfo.Size = New System.Drawing.Size(536, 338)
        Me.PanColumnInfo.TabIndex = 26
        '
        'txtNoteCaption
        '
        Me.txtNoteCaption.AllowAccents = True
        Me.txtNoteCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNoteCaption.Location = New System.Drawing.Point(109, 242)
        Me.txtNoteCaption.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNoteCaption.Name = "txtNoteCaption"
        Me.txtNoteCaption.Size = New System.Drawing.Size(415, 20)
        Me.txtNoteCaption.TabIndex = 28
        Me.ThisTooltip.SetToolTip(Me.txtNoteCaption, "The official long title for this column." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is seen in a 'tool-tip' o" &
        "n the census grid")
        Me.txtNoteCaption.Visible = False
        '
        'labNoteCaption
        '
        Me.labNoteCaption.AutoSize = True
        Me.labNoteCaption.Location = New System.Drawing.Point(21, 245)
        Me.labNoteCaption.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labNoteCaption.Name = "labNoteCaption"
        Me.labNoteCaption.Size = New System.Drawing.Size(72, 13)
        Me.labNoteCaption.TabIndex = 27
        Me.labNoteCaption.Text = "Note Caption:"
        Me.labNoteCaption.Visible = False
        '
        'chkColumnAgeMonth
        '
        Me.chkColumnAgeMonth.AutoSize = True
        Me.chkColumnAgeMonth.Location = New System.Drawing.Point(234, 10)
        Me.chkColumnAgeMonth.Name = "chkColumnAgeMonth"
        Me.chkColumnAgeMonth.Size = New System.Drawing.Size(121, 17)
        Me.chkColumnAgeMonth.TabIndex = 13
        Me.chkColumnAgeMonth.Text = "Age Includes Month"
        Me.ThisTooltip.SetToolTip(Me.chkColumnAgeMonth, "Tick if this census expects age to be recorded" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in years and months (e.g. 1921 En" &
        "gland/Wales Census)")
        Me.chkColumnAgeMonth.UseVisualStyleBackColor = True
        '
        'ddlVisibility
        '
        Me.ddlVisibility.AutoComplete = False
        Me.ddlVisibility.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlVisibility.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlVisibility.FormattingEnabled = True
        Me.ddlVisibility.Items.AddRange(New Object() {"Always show", "Hide if no data"})
        Me.ddlVisibility.Location = New System.Drawing.Point(295, 88)
        Me.ddlVisibility.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlVisibility.Name = "ddlVisibility"
        Me.ddlVisibility.Size = New System.Drawing.Size(163, 21)
        Me.ddlVisibility.Sorted = True
        Me.ddlVisibility.TabIndex = 26
        Me.ThisTooltip.SetToolTip(Me.ddlVisibility, "This setting can be used to specify whether this column will appear" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in Autotext if there is" &
        " no data recorded under it.")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(195, 91)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "AutoText Visibility:"
        '
        'ddlFormat
        '
        Me.ddlFormat.AutoComplete = False
        Me.ddlFormat.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFormat.FormattingEnabled = True
        Me.ddlFormat.Location = New System.Drawing.Point(279, 7)
        Me.ddlFormat.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFormat.Name = "ddlFormat"
        Me.ddlFormat.Size = New System.Drawing.Size(179, 21)
        Me.ddlFormat.Sorted = True
        Me.ddlFormat.TabIndex = 13
        Me.ThisTooltip.SetToolTip(Me.ddlFormat, "The column type instructs Ancestral Sources how to deal" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with this column.")
        Me.ddlFormat.Visible = False
        '
        'labFormat
        '
        Me.labFormat.AutoSize = True
        Me.labFormat.Location = New System.Drawing.Point(232, 10)
        Me.labFormat.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labFormat.Name = "labFormat"
        Me.labFormat.Size = New System.Drawing.Size(42, 13)
        Me.labFormat.TabIndex = 23
        Me.labFormat.Text = "Format:"
        Me.labFormat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labFormat.Visible = False
        '
        'CmdDefaultListItems
        '
        Me.CmdDefaultListItems.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDefaultListItems.Location = New System.Drawing.Point(367, 163)
        Me.CmdDefaultListItems.Margin = New System.Windows.Forms.Padding(4)
        Me.CmdDefaultListItems.Name = "CmdDefaultListItems"
        Me.CmdDefaultListItems.Size = New System.Drawing.Size(76, 23)
        Me.CmdDefaultListItems.TabIndex = 17
        Me.CmdDefaultListItems.Text = "Set Default"
        Me.ThisTooltip.SetToolTip(Me.CmdDefaultListItems, "This will populate the list items with default values")
        Me.CmdDefaultListItems.UseVisualStyleBackColor = True
        Me.CmdDefaultListItems.Visible = False
        '
        'numMinimumWidth
        '
        Me.numMinimumWidth.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numMinimumWidth.Location = New System.Drawing.Point(109, 89)
        Me.numMinimumWidth.Margin = New System.Windows.Forms.Padding(4)
        Me.numMinimumWidth.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numMinimumWidth.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numMinimumWidth.Name = "numMinimumWidth"
        Me.numMinimumWidth.Size = New System.Drawing.Size(55, 20)
        Me.numMinimumWidth.TabIndex = 15
        Me.ThisTooltip.SetToolTip(Me.numMinimumWidth, "The default width of this column (in pixels)")
        Me.numMinimumWidth.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(21, 10)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Column Type:"
        '
        'ChkRecordifBlank
        '
        Me.ChkRecordifBlank.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkRecordifBlank.AutoSize = True
        Me.ChkRecordifBlank.Location = New System.Drawing.Point(109, 222)
        Me.ChkRecordifBlank.Margin = New System.Windows.Forms.Padding(4)
        Me.ChkRecordifBlank.Name = "ChkRecordifBlank"
        Me.ChkRecordifBlank.Size = New System.Drawing.Size(174, 17)
        Me.ChkRecordifBlank.TabIndex = 20
        Me.ChkRecordifBlank.Text = "Record even if no data entered"
        Me.ThisTooltip.SetToolTip(Me.ChkRecordifBlank, "If this is ticked then the column value will be recorded even if left blank")
        Me.ChkRecordifBlank.UseVisualStyleBackColor = True
        Me.ChkRecordifBlank.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(21, 38)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Column Title:"
        '
        'DDLRecordingLocation
        '
        Me.DDLRecordingLocation.AutoComplete = False
        Me.DDLRecordingLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DDLRecordingLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DDLRecordingLocation.FormattingEnabled = True
        Me.DDLRecordingLocation.Location = New System.Drawing.Point(109, 194)
        Me.DDLRecordingLocation.Margin = New System.Windows.Forms.Padding(4)
        Me.DDLRecordingLocation.Name = "DDLRecordingLocation"
        Me.DDLRecordingLocation.Size = New System.Drawing.Size(231, 21)
        Me.DDLRecordingLocation.TabIndex = 19
        Me.ThisTooltip.SetToolTip(Me.DDLRecordingLocation, "Specify whether data for this column is also included in the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "census or occupation loca" &
        "l note.")
        Me.DDLRecordingLocation.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(21, 63)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Short Title:"
        '
        'LabRecording
        '
        Me.LabRecording.AutoSize = True
        Me.LabRecording.Location = New System.Drawing.Point(21, 197)
        Me.LabRecording.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabRecording.Name = "LabRecording"
        Me.LabRecording.Size = New System.Drawing.Size(62, 13)
        Me.LabRecording.TabIndex = 22
        Me.LabRecording.Text = "Local Note:"
        Me.LabRecording.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(21, 91)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Minimum Width:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(24, 290)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Validation:"
        Me.Label10.Visible = False
        '
        'LabListItems
        '
        Me.LabListItems.AutoSize = True
        Me.LabListItems.Location = New System.Drawing.Point(21, 112)
        Me.LabListItems.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabListItems.Name = "LabListItems"
        Me.LabListItems.Size = New System.Drawing.Size(54, 13)
        Me.LabListItems.TabIndex = 11
        Me.LabListItems.Text = "List Items:"
        Me.LabListItems.Visible = False
        '
        'cmdEditListItem
        '
        Me.cmdEditListItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEditListItem.Location = New System.Drawing.Point(448, 163)
        Me.cmdEditListItem.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdEditListItem.Name = "cmdEditListItem"
        Me.cmdEditListItem.Size = New System.Drawing.Size(76, 23)
        Me.cmdEditListItem.TabIndex = 18
        Me.cmdEditListItem.Text = "Edit List"
        Me.ThisTooltip.SetToolTip(Me.cmdEditListItem, "Add/edit/delete list items")
        Me.cmdEditListItem.UseVisualStyleBackColor = True
        Me.cmdEditListItem.Visible = False
        '
        'TxtColumnTitle
        '
        Me.TxtColumnTitle.AllowAccents = True
        Me.TxtColumnTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtColumnTitle.Location = New System.Drawing.Point(109, 37)
        Me.TxtColumnTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtColumnTitle.Name = "TxtColumnTitle"
        Me.TxtColumnTitle.Size = New System.Drawing.Size(415, 20)
        Me.TxtColumnTitle.TabIndex = 13
        Me.ThisTooltip.SetToolTip(Me.TxtColumnTitle, "The official long title for this column." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is seen in a 'tool-tip' o" &
        "n the census grid")
        '
        'lstListItems
        '
        Me.lstListItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstListItems.FormattingEnabled = True
        Me.lstListItems.Location = New System.Drawing.Point(109, 112)
        Me.lstListItems.Margin = New System.Windows.Forms.Padding(4)
        Me.lstListItems.Name = "lstListItems"
        Me.lstListItems.Size = New System.Drawing.Size(415, 43)
        Me.lstListItems.TabIndex = 16
        Me.ThisTooltip.SetToolTip(Me.lstListItems, "Items in this list will appear in the census grid" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in a drop-down list within t" &
        "his column's cells")
        Me.lstListItems.Visible = False
        '
        'txtColumnShortTitle
        '
        Me.txtColumnShortTitle.AllowAccents = True
        Me.txtColumnShortTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtColumnShortTitle.Location = New System.Drawing.Point(109, 62)
        Me.txtColumnShortTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.txtColumnShortTitle.Name = "txtColumnShortTitle"
        Me.txtColumnShortTitle.Size = New System.Drawing.Size(345, 20)
        Me.txtColumnShortTitle.TabIndex = 14
        Me.ThisTooltip.SetToolTip(Me.txtColumnShortTitle, "A short title for this column." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is the column header in the" &
        " census grid")
        '
        'ddlValidation
        '
        Me.ddlValidation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ddlValidation.AutoComplete = False
        Me.ddlValidation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlValidation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlValidation.FormattingEnabled = True
        Me.ddlValidation.Location = New System.Drawing.Point(109, 287)
        Me.ddlValidation.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlValidation.Name = "ddlValidation"
        Me.ddlValidation.Size = New System.Drawing.Size(342, 21)
        Me.ddlValidation.TabIndex = 16
        Me.ddlValidation.Visible = False
        '
        'ddlColumnType
        '
        Me.ddlColumnType.AutoComplete = False
        Me.ddlColumnType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlColumnType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlColumnType.FormattingEnabled = True
        Me.ddlColumnType.Location = New System.Drawing.Point(109, 7)
        Me.ddlColumnType.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlColumnType.Name = "ddlColumnType"
        Me.ddlColumnType.Size = New System.Drawing.Size(119, 21)
        Me.ddlColumnType.Sorted = True
        Me.ddlColumnType.TabIndex = 12
        Me.ThisTooltip.SetToolTip(Me.ddlColumnType, "The column type instructs Ancestral Sources how to deal" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with this column.")
        '
        'cmdRemoveCensusColumnFlatButton
        '
        Me.cmdRemoveCensusColumnFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveCensusColumnFlatButton.BackColor = System.Drawing.Color.Transparent
        Me.cmdRemoveCensusColumnFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdRemoveCensusColumnFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRemoveCensusColumnFlatButton.Image = My.Resources.ASResources.listremove
        Me.cmdRemoveCensusColumnFlatButton.Location = New System.Drawing.Point(206, 425)
        Me.cmdRemoveCensusColumnFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRemoveCensusColumnFlatButton.Name = "cmdRemoveCensusColumnFlatButton"
        Me.cmdRemoveCensusColumnFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdRemoveCensusColumnFlatButton.TabIndex = 11
        Me.ThisTooltip.SetToolTip(Me.cmdRemoveCensusColumnFlatButton, "Delete selected column")
        Me.cmdRemoveCensusColumnFlatButton.UseVisualStyleBackColor = False
        Me.cmdRemoveCensusColumnFlatButton.Visible = False
        '
        'cmdAddCensusColumnFlatButton
        '
        Me.cmdAddCensusColumnFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAddCensusColumnFlatButton.BackColor = System.Drawing.Color.Transparent
        Me.cmdAddCensusColumnFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdAddCensusColumnFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddCensusColumnFlatButton.Image = My.Resources.ASResources.listadd
        Me.cmdAddCensusColumnFlatButton.Location = New System.Drawing.Point(163, 425)
        Me.cmdAddCensusColumnFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAddCensusColumnFlatButton.Name = "cmdAddCensusColumnFlatButton"
        Me.cmdAddCensusColumnFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdAddCensusColumnFlatButton.TabIndex = 10
        Me.ThisTooltip.SetToolTip(Me.cmdAddCensusColumnFlatButton, "Add new column")
        Me.cmdAddCensusColumnFlatButton.UseVisualStyleBackColor = False
        '
        'PanTop
        '
        Me.PanTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanTop.Controls.Add(Me.lblFact)
        Me.PanTop.Controls.Add(Me.txtfact)
        Me.PanTop.Controls.Add(Me.Label13)
        Me.PanTop.Controls.Add(Me.ddlFact)
        Me.PanTop.Controls.Add(Me.NumFixedColumns)
        Me.PanTop.Controls.Add(Me.Label14)
        Me.PanTop.Controls.Add(Me.txtdate)
        Me.PanTop.Controls.Add(Me.TxtReference)
        Me.PanTop.Controls.Add(Me.Label5)
        Me.PanTop.Controls.Add(Me.Label2)
        Me.PanTop.Controls.Add(Me.LabCensusTitle)
        Me.PanTop.Location = New System.Drawing.Point(8, 15)
        Me.PanTop.Margin = New System.Windows.Forms.Padding(4)
        Me.PanTop.Name = "PanTop"
        Me.PanTop.Size = New System.Drawing.Size(788, 61)
        Me.PanTop.TabIndex = 8
        '
        'lblFact
        '
        Me.lblFact.AutoSize = True
        Me.lblFact.Location = New System.Drawing.Point(449, 35)
        Me.lblFact.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFact.Name = "lblFact"
        Me.lblFact.Size = New System.Drawing.Size(76, 13)
        Me.lblFact.TabIndex = 10
        Me.lblFact.Text = "Custom Event:"
        '
        'txtfact
        '
        Me.txtfact.AllowAccents = True
        Me.txtfact.Location = New System.Drawing.Point(530, 32)
        Me.txtfact.Margin = New System.Windows.Forms.Padding(4)
        Me.txtfact.Name = "txtfact"
        Me.txtfact.Size = New System.Drawing.Size(109, 20)
        Me.txtfact.TabIndex = 9
        Me.ThisTooltip.SetToolTip(Me.txtfact, "If applicable this should be the official reference number that all" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "census records for" &
        " this census start with")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(492, 8)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Fact:"
        '
        'ddlFact
        '
        Me.ddlFact.AutoComplete = False
        Me.ddlFact.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFact.FormattingEnabled = True
        Me.ddlFact.Items.AddRange(New Object() {"Use default fact", "Use census fact", "Use residence fact", "Use custom event"})
        Me.ddlFact.Location = New System.Drawing.Point(530, 5)
        Me.ddlFact.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFact.Name = "ddlFact"
        Me.ddlFact.Size = New System.Drawing.Size(179, 21)
        Me.ddlFact.TabIndex = 7
        '
        'NumFixedColumns
        '
        Me.NumFixedColumns.Location = New System.Drawing.Point(331, 33)
        Me.NumFixedColumns.Margin = New System.Windows.Forms.Padding(4)
        Me.NumFixedColumns.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumFixedColumns.Name = "NumFixedColumns"
        Me.NumFixedColumns.Size = New System.Drawing.Size(55, 20)
        Me.NumFixedColumns.TabIndex = 6
        Me.ThisTooltip.SetToolTip(Me.NumFixedColumns, "The number of columns that should be frozen (not scroll) on the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "census grid when ed" &
        "iting a census record for this template")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(238, 35)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(78, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Fixed Columns:"
        '
        'txtdate
        '
        Me.txtdate.AllowAccents = False
        Me.txtdate.Location = New System.Drawing.Point(43, 32)
        Me.txtdate.Margin = New System.Windows.Forms.Padding(4)
        Me.txtdate.Name = "txtdate"
        Me.txtdate.Size = New System.Drawing.Size(97, 20)
        Me.txtdate.TabIndex = 4
        Me.ThisTooltip.SetToolTip(Me.txtdate, "The date for this census")
        '
        'TxtReference
        '
        Me.TxtReference.AllowAccents = True
        Me.TxtReference.Location = New System.Drawing.Point(331, 5)
        Me.TxtReference.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtReference.Name = "TxtReference"
        Me.TxtReference.Size = New System.Drawing.Size(109, 20)
        Me.TxtReference.TabIndex = 5
        Me.ThisTooltip.SetToolTip(Me.TxtReference, "If applicable this should be the official reference number that all" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "census records for" &
        " this census start with")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(238, 8)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Reference Start:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 35)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Date:"
        '
        'LabCensusTitle
        '
        Me.LabCensusTitle.AutoSize = True
        Me.LabCensusTitle.Location = New System.Drawing.Point(7, 8)
        Me.LabCensusTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabCensusTitle.Name = "LabCensusTitle"
        Me.LabCensusTitle.Size = New System.Drawing.Size(106, 13)
        Me.LabCensusTitle.TabIndex = 2
        Me.LabCensusTitle.Text = "Template Information"
        '
        'lstColumns
        '
        Me.lstColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstColumns.FormattingEnabled = True
        Me.lstColumns.Location = New System.Drawing.Point(8, 96)
        Me.lstColumns.Margin = New System.Windows.Forms.Padding(4)
        Me.lstColumns.Name = "lstColumns"
        Me.lstColumns.Size = New System.Drawing.Size(236, 316)
        Me.lstColumns.TabIndex = 7
        Me.ThisTooltip.SetToolTip(Me.lstColumns, "List of all columns for this census")
        '
        'cmdDownFlatButton
        '
        Me.cmdDownFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDownFlatButton.BackColor = System.Drawing.Color.Transparent
        Me.cmdDownFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdDownFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDownFlatButton.Image = My.Resources.ASResources.listmovedown
        Me.cmdDownFlatButton.Location = New System.Drawing.Point(55, 425)
        Me.cmdDownFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDownFlatButton.Name = "cmdDownFlatButton"
        Me.cmdDownFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdDownFlatButton.TabIndex = 9
        Me.ThisTooltip.SetToolTip(Me.cmdDownFlatButton, "Move column down in order")
        Me.cmdDownFlatButton.UseVisualStyleBackColor = False
        Me.cmdDownFlatButton.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 82)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Census Columns"
        '
        'cmdUpFlatButton
        '
        Me.cmdUpFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdUpFlatButton.BackColor = System.Drawing.Color.Transparent
        Me.cmdUpFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdUpFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUpFlatButton.Image = My.Resources.ASResources.listmoveup
        Me.cmdUpFlatButton.Location = New System.Drawing.Point(12, 425)
        Me.cmdUpFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdUpFlatButton.Name = "cmdUpFlatButton"
        Me.cmdUpFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdUpFlatButton.TabIndex = 8
        Me.ThisTooltip.SetToolTip(Me.cmdUpFlatButton, "Move column up in order")
        Me.cmdUpFlatButton.UseVisualStyleBackColor = False
        Me.cmdUpFlatButton.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(430, 35)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Year or Description:"
        '
        'cmbYear
        '
        Me.cmbYear.AutoComplete = False
        Me.cmbYear.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbYear.FormattingEnabled = True
        Me.cmbYear.Location = New System.Drawing.Point(545, 32)
        Me.cmbYear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(125, 21)
        Me.cmbYear.Sorted = True
        Me.cmbYear.TabIndex = 1
        Me.ThisTooltip.SetToolTip(Me.cmbYear, "Type in a new census year or select one from the list")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(239, 35)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Region:"
        '
        'CmbCountry
        '
        Me.CmbCountry.AutoComplete = False
        Me.CmbCountry.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCountry.FormattingEnabled = True
        Me.CmbCountry.Location = New System.Drawing.Point(289, 32)
        Me.CmbCountry.Margin = New System.Windows.Forms.Padding(4)
        Me.CmbCountry.Name = "CmbCountry"
        Me.CmbCountry.Size = New System.Drawing.Size(137, 21)
        Me.CmbCountry.Sorted = True
        Me.CmbCountry.TabIndex = 0
        Me.ThisTooltip.SetToolTip(Me.CmbCountry, "Type in a new country/region or select one from the list")
        '
        'CmdNew
        '
        Me.CmdNew.Enabled = False
        Me.CmdNew.Location = New System.Drawing.Point(678, 30)
        Me.CmdNew.Margin = New System.Windows.Forms.Padding(4)
        Me.CmdNew.Name = "CmdNew"
        Me.CmdNew.Size = New System.Drawing.Size(76, 23)
        Me.CmdNew.TabIndex = 2
        Me.CmdNew.Text = "&New"
        Me.ThisTooltip.SetToolTip(Me.CmdNew, "Create a new census template for the selected country/region and year")
        Me.CmdNew.UseVisualStyleBackColor = True
        '
        'ThisTooltip
        '
        Me.ThisTooltip.AutoPopDelay = 20000
        Me.ThisTooltip.InitialDelay = 500
        Me.ThisTooltip.ReshowDelay = 100
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(253, 8)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(76, 23)
        Me.cmdClose.TabIndex = 29
        Me.cmdClose.Text = "C&lose"
        Me.ThisTooltip.SetToolTip(Me.cmdClose, "Close the template screen")
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(171, 8)
        Me.cmdReset.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(76, 23)
        Me.cmdReset.TabIndex = 28
        Me.cmdReset.Text = "&Reset..."
        Me.ThisTooltip.SetToolTip(Me.cmdReset, "Reset all Ancestral Sources built in templates to their installation settings")
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(90, 8)
        Me.cmdImport.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(76, 23)
        Me.cmdImport.TabIndex = 27
        Me.cmdImport.Text = "&Import..."
        Me.ThisTooltip.SetToolTip(Me.cmdImport, "Choose templates to import from a template file")
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(8, 8)
        Me.cmdExport.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(76, 23)
        Me.cmdExport.TabIndex = 26
        Me.cmdExport.Text = "&Export..."
        Me.ThisTooltip.SetToolTip(Me.cmdExport, "Choose templates to export to a file")
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(335, 8)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 30
        Me.cmdHelp.Text = "&Help"
        Me.ThisTooltip.SetToolTip(Me.cmdHelp, "Read the help pages about Census Templates")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmbRecordType
        '
        Me.cmbRecordType.AutoComplete = False
        Me.cmbRecordType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbRecordType.FormattingEnabled = True
        Me.cmbRecordType.Location = New System.Drawing.Point(52, 32)
        Me.cmbRecordType.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbRecordType.Name = "cmbRecordType"
        Me.cmbRecordType.Size = New System.Drawing.Size(174, 21)
        Me.cmbRecordType.Sorted = True
        Me.cmbRecordType.TabIndex = 16
        Me.ThisTooltip.SetToolTip(Me.cmbRecordType, "Type in a new country/region or select one from the list")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(515, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Type in or select a census type, region and year or description and click New, or" &
    " select an existing template:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.cmdExport)
        Me.Panel1.Controls.Add(Me.cmdImport)
        Me.Panel1.Controls.Add(Me.cmdHelp)
        Me.Panel1.Controls.Add(Me.cmdClose)
        Me.Panel1.Controls.Add(Me.cmdReset)
        Me.Panel1.Location = New System.Drawing.Point(380, 546)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(423, 39)
        Me.Panel1.TabIndex = 15
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 35)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Type:"
        '
        'lblType
        '
        Me.lblType.Location = New System.Drawing.Point(69, 35)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(100, 23)
        Me.lblType.TabIndex = 18
        Me.lblType.Text = "Label16"
        Me.lblType.Visible = False
        '
        'lblRegion
        '
        Me.lblRegion.Location = New System.Drawing.Point(297, 35)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(45, 13)
        Me.lblRegion.TabIndex = 19
        Me.lblRegion.Text = "Label16"
        Me.lblRegion.Visible = False
        '
        'lblYear
        '
        Me.lblYear.Location = New System.Drawing.Point(558, 35)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(45, 13)
        Me.lblYear.TabIndex = 20
        Me.lblYear.Text = "Label16"
        Me.lblYear.Visible = False
        '
        'frmCensusCreator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(825, 595)
        Me.Controls.Add(Me.lblYear)
        Me.Controls.Add(Me.lblRegion)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmbRecordType)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CmdNew)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CmbCountry)
        Me.Controls.Add(Me.cmbYear)
        Me.Controls.Add(Me.PanMain)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(770, 634)
        Me.Name = "frmCensusCreator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Census Template Editor"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.PanButtons.ResumeLayout(False)
        Me.PanColumnInfo.ResumeLayout(False)
        Me.PanColumnInfo.PerformLayout()
        CType(Me.numMinimumWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanTop.ResumeLayout(False)
        Me.PanTop.PerformLayout()
        CType(Me.NumFixedColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbYear As clsExtendedComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbCountry As clsExtendedComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtdate As clsExtendedTextBox
    Friend WithEvents PanTop As System.Windows.Forms.Panel
    Friend WithEvents LabCensusTitle As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstColumns As System.Windows.Forms.ListBox
    Friend WithEvents TxtReference As clsExtendedTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lstListItems As System.Windows.Forms.ListBox
    Friend WithEvents ddlValidation As clsExtendedComboBox
    Friend WithEvents ddlColumnType As clsExtendedComboBox
    Friend WithEvents txtColumnShortTitle As clsExtendedTextBox
    Friend WithEvents TxtColumnTitle As clsExtendedTextBox
    Friend WithEvents LabListItems As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DDLRecordingLocation As clsExtendedComboBox
    Friend WithEvents LabRecording As System.Windows.Forms.Label
    Friend WithEvents ChkRecordifBlank As System.Windows.Forms.CheckBox
    Friend WithEvents NumFixedColumns As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents numMinimumWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents PanColumnInfo As System.Windows.Forms.Panel
    Friend WithEvents PanButtons As System.Windows.Forms.Panel
    Friend WithEvents ThisTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblFact As System.Windows.Forms.Label
    Friend WithEvents labFormat As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkColumnAgeMonth As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSave As clsExtendedButton
    Friend WithEvents cmdDelete As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdDownFlatButton As clsExtendedButton
    Friend WithEvents cmdUpFlatButton As clsExtendedButton
    Friend WithEvents cmdEditListItem As clsExtendedButton
    Friend WithEvents cmdRemoveCensusColumnFlatButton As clsExtendedButton
    Friend WithEvents cmdAddCensusColumnFlatButton As clsExtendedButton
    Friend WithEvents CmdNew As clsExtendedButton
    Friend WithEvents cmdPaste As clsExtendedButton
    Friend WithEvents cmdCopyCensus As clsExtendedButton
    Friend WithEvents CmdDefaultListItems As clsExtendedButton
    Friend WithEvents cmdHelp As clsExtendedButton
    Friend WithEvents cmdClose As clsExtendedButton
    Friend WithEvents cmdReset As clsExtendedButton
    Friend WithEvents cmdImport As clsExtendedButton
    Friend WithEvents cmdExport As clsExtendedButton
    Friend WithEvents cmbRecordType As clsExtendedComboBox
    Friend WithEvents ddlFact As clsExtendedComboBox
    Friend WithEvents ddlFormat As clsExtendedComboBox
    Friend WithEvents ddlVisibility As clsExtendedComboBox
    Friend WithEvents txtfact As clsExtendedTextBox
    Friend WithEvents lblType As Label
    Friend WithEvents lblRegion As Label
    Friend WithEvents lblYear As Label
    Friend WithEvents txtNoteCaption As clsExtendedTextBox
    Friend WithEvents labNoteCaption As Label
End Class
