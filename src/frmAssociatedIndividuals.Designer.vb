<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssociatedIndividuals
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
        Me.PanAssociationList = New System.Windows.Forms.Panel()
        Me.cmdReset = New clsExtendedButton()
        Me.cmdNew = New clsExtendedButton()
        Me.ddlTypes = New clsExtendedComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdClose = New clsExtendedButton()
        Me.cmdHelp = New clsExtendedButton()
        Me.PanTitle = New System.Windows.Forms.Panel()
        Me.cmdDelete = New clsExtendedButton()
        Me.cmdCancel = New clsExtendedButton()
        Me.cmdSave = New clsExtendedButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTitle = New clsExtendedTextBox()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadInFileOnly = New System.Windows.Forms.RadioButton()
        Me.RadJustNames = New System.Windows.Forms.RadioButton()
        Me.RadBoth = New System.Windows.Forms.RadioButton()
        Me.PanJustNames = New System.Windows.Forms.Panel()
        Me.labWitnessRoleWarningJustName = New System.Windows.Forms.Label()
        Me.cmdNoteJustName = New clsExtendedButton()
        Me.txtNoteJustName = New clsExtendedTextBox()
        Me.LabNoteJustName = New System.Windows.Forms.Label()
        Me.cmdDescriptionJustName = New clsExtendedButton()
        Me.txtDescriptionJustName = New clsExtendedTextBox()
        Me.LabDescriptionJustName = New System.Windows.Forms.Label()
        Me.ddlMethodJustName = New clsExtendedComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PanIndividualInFile = New System.Windows.Forms.Panel()
        Me.labWitnessRoleWarningInFile = New System.Windows.Forms.Label()
        Me.cmdDescription2 = New clsExtendedButton()
        Me.txtDescription2 = New clsExtendedTextBox()
        Me.LabDescription2 = New System.Windows.Forms.Label()
        Me.cmdDescription = New clsExtendedButton()
        Me.cmdNote = New clsExtendedButton()
        Me.txtNote = New clsExtendedTextBox()
        Me.txtDescription = New clsExtendedTextBox()
        Me.labNote = New System.Windows.Forms.Label()
        Me.LabDescription = New System.Windows.Forms.Label()
        Me.ddlMethodInFile = New clsExtendedComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MnuKeywords = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PanAssociationList.SuspendLayout()
        Me.PanTitle.SuspendLayout()
        Me.PanMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanJustNames.SuspendLayout()
        Me.PanIndividualInFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanAssociationList
        '
        Me.PanAssociationList.Controls.Add(Me.cmdReset)
        Me.PanAssociationList.Controls.Add(Me.cmdNew)
        Me.PanAssociationList.Controls.Add(Me.ddlTypes)
        Me.PanAssociationList.Controls.Add(Me.Label1)
        Me.PanAssociationList.Location = New System.Drawing.Point(3, 4)
        Me.PanAssociationList.Margin = New System.Windows.Forms.Padding(4)
        Me.PanAssociationList.Name = "PanAssociationList"
        Me.PanAssociationList.Size = New System.Drawing.Size(453, 60)
        Me.PanAssociationList.TabIndex = 0
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(373, 30)
        Me.cmdReset.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(76, 23)
        Me.cmdReset.TabIndex = 4
        Me.cmdReset.Text = "&Reset"
        Me.ToolTip1.SetToolTip(Me.cmdReset, "Reset the associated individual types back to the original installation settings." &
        "")
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(373, 4)
        Me.cmdNew.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(76, 23)
        Me.cmdNew.TabIndex = 2
        Me.cmdNew.Text = "&New"
        Me.ToolTip1.SetToolTip(Me.cmdNew, "Create a new associated individual type for this source type.")
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'ddlTypes
        '
        Me.ddlTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlTypes.FormattingEnabled = True
        Me.ddlTypes.Location = New System.Drawing.Point(179, 21)
        Me.ddlTypes.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlTypes.Name = "ddlTypes"
        Me.ddlTypes.Size = New System.Drawing.Size(188, 20)
        Me.ddlTypes.Sorted = True
        Me.ddlTypes.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ddlTypes, "List of assicated individual types for the current source type.")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 24)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Associated Individual Type:"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(458, 8)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(76, 23)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.cmdClose, "Close this screen.")
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(458, 34)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 5
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'PanTitle
        '
        Me.PanTitle.Controls.Add(Me.cmdDelete)
        Me.PanTitle.Controls.Add(Me.cmdCancel)
        Me.PanTitle.Controls.Add(Me.cmdSave)
        Me.PanTitle.Controls.Add(Me.Label3)
        Me.PanTitle.Controls.Add(Me.txtTitle)
        Me.PanTitle.Location = New System.Drawing.Point(3, 70)
        Me.PanTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.PanTitle.Name = "PanTitle"
        Me.PanTitle.Size = New System.Drawing.Size(534, 32)
        Me.PanTitle.TabIndex = 6
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(455, 4)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(76, 23)
        Me.cmdDelete.TabIndex = 10
        Me.cmdDelete.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.cmdDelete, "Delete this associated individual type")
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(373, 4)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel changes to this associated individual type")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(291, 4)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(76, 23)
        Me.cmdSave.TabIndex = 8
        Me.cmdSave.Text = "&Save"
        Me.ToolTip1.SetToolTip(Me.cmdSave, "Save changes to this type")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 14)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Title:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(46, 6)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(238, 18)
        Me.txtTitle.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtTitle, "A title for this associated individual type")
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.Panel1)
        Me.PanMain.Controls.Add(Me.PanJustNames)
        Me.PanMain.Controls.Add(Me.PanIndividualInFile)
        Me.PanMain.Controls.Add(Me.Label2)
        Me.PanMain.Location = New System.Drawing.Point(3, 108)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(534, 335)
        Me.PanMain.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadInFileOnly)
        Me.Panel1.Controls.Add(Me.RadJustNames)
        Me.Panel1.Controls.Add(Me.RadBoth)
        Me.Panel1.Location = New System.Drawing.Point(18, 24)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(455, 24)
        Me.Panel1.TabIndex = 17
        '
        'RadInFileOnly
        '
        Me.RadInFileOnly.AutoSize = True
        Me.RadInFileOnly.Location = New System.Drawing.Point(3, 4)
        Me.RadInFileOnly.Margin = New System.Windows.Forms.Padding(4)
        Me.RadInFileOnly.Name = "RadInFileOnly"
        Me.RadInFileOnly.Size = New System.Drawing.Size(118, 16)
        Me.RadInFileOnly.TabIndex = 11
        Me.RadInFileOnly.Text = "Only individuals in file"
        Me.ToolTip1.SetToolTip(Me.RadInFileOnly, "Tick this option if the associated individual type can only be used with individua" &
        "ls that are in your file (or are added to your file during entry of a source)")
        Me.RadInFileOnly.UseVisualStyleBackColor = True
        '
        'RadJustNames
        '
        Me.RadJustNames.AutoSize = True
        Me.RadJustNames.Location = New System.Drawing.Point(136, 4)
        Me.RadJustNames.Margin = New System.Windows.Forms.Padding(4)
        Me.RadJustNames.Name = "RadJustNames"
        Me.RadJustNames.Size = New System.Drawing.Size(135, 16)
        Me.RadJustNames.TabIndex = 12
        Me.RadJustNames.TabStop = True
        Me.RadJustNames.Text = "Just names of individuals"
        Me.ToolTip1.SetToolTip(Me.RadJustNames, "Tick this option if the this associated individual type will only refer to the na" &
        "me of an individual in a note or source text rather than being linked to an indi" &
        "vidual in your file.")
        Me.RadJustNames.UseVisualStyleBackColor = True
        '
        'RadBoth
        '
        Me.RadBoth.AutoSize = True
        Me.RadBoth.Checked = True
        Me.RadBoth.Location = New System.Drawing.Point(286, 4)
        Me.RadBoth.Margin = New System.Windows.Forms.Padding(4)
        Me.RadBoth.Name = "RadBoth"
        Me.RadBoth.Size = New System.Drawing.Size(103, 16)
        Me.RadBoth.TabIndex = 13
        Me.RadBoth.TabStop = True
        Me.RadBoth.Text = "Allow both options"
        Me.ToolTip1.SetToolTip(Me.RadBoth, "Select this option if the associated individual type may be used with individuals" &
        " who may or may not be in your file.")
        Me.RadBoth.UseVisualStyleBackColor = True
        '
        'PanJustNames
        '
        Me.PanJustNames.Controls.Add(Me.labWitnessRoleWarningJustName)
        Me.PanJustNames.Controls.Add(Me.cmdNoteJustName)
        Me.PanJustNames.Controls.Add(Me.txtNoteJustName)
        Me.PanJustNames.Controls.Add(Me.LabNoteJustName)
        Me.PanJustNames.Controls.Add(Me.cmdDescriptionJustName)
        Me.PanJustNames.Controls.Add(Me.txtDescriptionJustName)
        Me.PanJustNames.Controls.Add(Me.LabDescriptionJustName)
        Me.PanJustNames.Controls.Add(Me.ddlMethodJustName)
        Me.PanJustNames.Controls.Add(Me.Label5)
        Me.PanJustNames.Controls.Add(Me.Label7)
        Me.PanJustNames.Location = New System.Drawing.Point(6, 215)
        Me.PanJustNames.Margin = New System.Windows.Forms.Padding(4)
        Me.PanJustNames.Name = "PanJustNames"
        Me.PanJustNames.Size = New System.Drawing.Size(521, 113)
        Me.PanJustNames.TabIndex = 16
        '
        'labWitnessRoleWarningJustName
        '
        Me.labWitnessRoleWarningJustName.Location = New System.Drawing.Point(12, 71)
        Me.labWitnessRoleWarningJustName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labWitnessRoleWarningJustName.Name = "labWitnessRoleWarningJustName"
        Me.labWitnessRoleWarningJustName.Size = New System.Drawing.Size(176, 32)
        Me.labWitnessRoleWarningJustName.TabIndex = 28
        Me.labWitnessRoleWarningJustName.Text = "(Witness role requires Family Historian 6 or higher)"
        Me.labWitnessRoleWarningJustName.Visible = False
        '
        'cmdNoteJustName
        '
        Me.cmdNoteJustName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNoteJustName.Location = New System.Drawing.Point(481, 41)
        Me.cmdNoteJustName.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNoteJustName.Name = "cmdNoteJustName"
        Me.cmdNoteJustName.Size = New System.Drawing.Size(36, 23)
        Me.cmdNoteJustName.TabIndex = 27
        Me.cmdNoteJustName.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.cmdNoteJustName, "Add the selected template tag to the field")
        Me.cmdNoteJustName.UseVisualStyleBackColor = True
        '
        'txtNoteJustName
        '
        Me.txtNoteJustName.Location = New System.Drawing.Point(298, 43)
        Me.txtNoteJustName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNoteJustName.Multiline = True
        Me.txtNoteJustName.Name = "txtNoteJustName"
        Me.txtNoteJustName.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNoteJustName.Size = New System.Drawing.Size(180, 44)
        Me.txtNoteJustName.TabIndex = 26
        '
        'LabNoteJustName
        '
        Me.LabNoteJustName.AutoSize = True
        Me.LabNoteJustName.Location = New System.Drawing.Point(198, 39)
        Me.LabNoteJustName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabNoteJustName.Name = "LabNoteJustName"
        Me.LabNoteJustName.Size = New System.Drawing.Size(59, 14)
        Me.LabNoteJustName.TabIndex = 25
        Me.LabNoteJustName.Text = "Local note:"
        '
        'cmdDescriptionJustName
        '
        Me.cmdDescriptionJustName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDescriptionJustName.Location = New System.Drawing.Point(481, 9)
        Me.cmdDescriptionJustName.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDescriptionJustName.Name = "cmdDescriptionJustName"
        Me.cmdDescriptionJustName.Size = New System.Drawing.Size(36, 23)
        Me.cmdDescriptionJustName.TabIndex = 24
        Me.cmdDescriptionJustName.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.cmdDescriptionJustName, "Add the selected template tag to the field")
        Me.cmdDescriptionJustName.UseVisualStyleBackColor = True
        '
        'txtDescriptionJustName
        '
        Me.txtDescriptionJustName.Location = New System.Drawing.Point(298, 11)
        Me.txtDescriptionJustName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescriptionJustName.Name = "txtDescriptionJustName"
        Me.txtDescriptionJustName.Size = New System.Drawing.Size(180, 18)
        Me.txtDescriptionJustName.TabIndex = 23
        '
        'LabDescriptionJustName
        '
        Me.LabDescriptionJustName.AutoSize = True
        Me.LabDescriptionJustName.Location = New System.Drawing.Point(198, 14)
        Me.LabDescriptionJustName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabDescriptionJustName.Name = "LabDescriptionJustName"
        Me.LabDescriptionJustName.Size = New System.Drawing.Size(63, 14)
        Me.LabDescriptionJustName.TabIndex = 16
        Me.LabDescriptionJustName.Text = "Description:"
        '
        'ddlMethodJustName
        '
        Me.ddlMethodJustName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlMethodJustName.FormattingEnabled = True
        Me.ddlMethodJustName.Location = New System.Drawing.Point(12, 43)
        Me.ddlMethodJustName.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlMethodJustName.Name = "ddlMethodJustName"
        Me.ddlMethodJustName.Size = New System.Drawing.Size(137, 20)
        Me.ddlMethodJustName.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.ddlMethodJustName, "Choose the method to record this associated individual type for individuals you d" &
        "o not wish to record in your file")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 5)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(126, 14)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Just names of individuals"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 27)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 14)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Method:"
        '
        'PanIndividualInFile
        '
        Me.PanIndividualInFile.Controls.Add(Me.labWitnessRoleWarningInFile)
        Me.PanIndividualInFile.Controls.Add(Me.cmdDescription2)
        Me.PanIndividualInFile.Controls.Add(Me.txtDescription2)
        Me.PanIndividualInFile.Controls.Add(Me.LabDescription2)
        Me.PanIndividualInFile.Controls.Add(Me.cmdDescription)
        Me.PanIndividualInFile.Controls.Add(Me.cmdNote)
        Me.PanIndividualInFile.Controls.Add(Me.txtNote)
        Me.PanIndividualInFile.Controls.Add(Me.txtDescription)
        Me.PanIndividualInFile.Controls.Add(Me.labNote)
        Me.PanIndividualInFile.Controls.Add(Me.LabDescription)
        Me.PanIndividualInFile.Controls.Add(Me.ddlMethodInFile)
        Me.PanIndividualInFile.Controls.Add(Me.Label4)
        Me.PanIndividualInFile.Controls.Add(Me.Label6)
        Me.PanIndividualInFile.Location = New System.Drawing.Point(6, 50)
        Me.PanIndividualInFile.Margin = New System.Windows.Forms.Padding(4)
        Me.PanIndividualInFile.Name = "PanIndividualInFile"
        Me.PanIndividualInFile.Size = New System.Drawing.Size(521, 159)
        Me.PanIndividualInFile.TabIndex = 15
        '
        'labWitnessRoleWarningInFile
        '
        Me.labWitnessRoleWarningInFile.Location = New System.Drawing.Point(12, 80)
        Me.labWitnessRoleWarningInFile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labWitnessRoleWarningInFile.Name = "labWitnessRoleWarningInFile"
        Me.labWitnessRoleWarningInFile.Size = New System.Drawing.Size(176, 37)
        Me.labWitnessRoleWarningInFile.TabIndex = 21
        Me.labWitnessRoleWarningInFile.Text = "(Witness role requires Family Historian 6 or higher)"
        Me.labWitnessRoleWarningInFile.Visible = False
        '
        'cmdDescription2
        '
        Me.cmdDescription2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDescription2.Location = New System.Drawing.Point(481, 42)
        Me.cmdDescription2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDescription2.Name = "cmdDescription2"
        Me.cmdDescription2.Size = New System.Drawing.Size(36, 23)
        Me.cmdDescription2.TabIndex = 18
        Me.cmdDescription2.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.cmdDescription2, "Add the selected template tag to the field")
        Me.cmdDescription2.UseVisualStyleBackColor = True
        '
        'txtDescription2
        '
        Me.txtDescription2.Location = New System.Drawing.Point(298, 45)
        Me.txtDescription2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescription2.Name = "txtDescription2"
        Me.txtDescription2.Size = New System.Drawing.Size(180, 18)
        Me.txtDescription2.TabIndex = 17
        '
        'LabDescription2
        '
        Me.LabDescription2.Location = New System.Drawing.Point(198, 48)
        Me.LabDescription2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabDescription2.Name = "LabDescription2"
        Me.LabDescription2.Size = New System.Drawing.Size(90, 28)
        Me.LabDescription2.TabIndex = 20
        Me.LabDescription2.Text = "Description:"
        '
        'cmdDescription
        '
        Me.cmdDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDescription.Location = New System.Drawing.Point(481, 4)
        Me.cmdDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDescription.Name = "cmdDescription"
        Me.cmdDescription.Size = New System.Drawing.Size(36, 23)
        Me.cmdDescription.TabIndex = 16
        Me.cmdDescription.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.cmdDescription, "Add the selected template tag to the field")
        Me.cmdDescription.UseVisualStyleBackColor = True
        '
        'cmdNote
        '
        Me.cmdNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNote.Location = New System.Drawing.Point(481, 82)
        Me.cmdNote.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNote.Name = "cmdNote"
        Me.cmdNote.Size = New System.Drawing.Size(36, 23)
        Me.cmdNote.TabIndex = 20
        Me.cmdNote.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.cmdNote, "Add the selected template tag to the field")
        Me.cmdNote.UseVisualStyleBackColor = True
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(298, 84)
        Me.txtNote.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(180, 44)
        Me.txtNote.TabIndex = 19
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(298, 7)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(180, 18)
        Me.txtDescription.TabIndex = 15
        '
        'labNote
        '
        Me.labNote.AutoSize = True
        Me.labNote.Location = New System.Drawing.Point(198, 80)
        Me.labNote.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labNote.Name = "labNote"
        Me.labNote.Size = New System.Drawing.Size(59, 14)
        Me.labNote.TabIndex = 14
        Me.labNote.Text = "Local note:"
        '
        'LabDescription
        '
        Me.LabDescription.Location = New System.Drawing.Point(198, 10)
        Me.LabDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabDescription.Name = "LabDescription"
        Me.LabDescription.Size = New System.Drawing.Size(93, 28)
        Me.LabDescription.TabIndex = 13
        Me.LabDescription.Text = "Description:"
        '
        'ddlMethodInFile
        '
        Me.ddlMethodInFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlMethodInFile.FormattingEnabled = True
        Me.ddlMethodInFile.Location = New System.Drawing.Point(12, 52)
        Me.ddlMethodInFile.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlMethodInFile.Name = "ddlMethodInFile"
        Me.ddlMethodInFile.Size = New System.Drawing.Size(174, 20)
        Me.ddlMethodInFile.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.ddlMethodInFile, "Choose the method to record this associated individual type for individuals in yo" &
        "ur file")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 5)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 14)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Individual in file"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 36)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 14)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Method:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 8)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 14)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Can be used with:"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'MnuKeywords
        '
        Me.MnuKeywords.ImageScalingSize = New System.Drawing.Size(15, 16)
        Me.MnuKeywords.Name = "MnuKeywords"
        Me.MnuKeywords.ShowImageMargin = False
        Me.MnuKeywords.Size = New System.Drawing.Size(27, 3)
        '
        'frmAssociatedIndividuals
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(543, 449)
        Me.Controls.Add(Me.PanMain)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.PanTitle)
        Me.Controls.Add(Me.PanAssociationList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssociatedIndividuals"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Associated Individual Types"
        Me.PanAssociationList.ResumeLayout(False)
        Me.PanAssociationList.PerformLayout()
        Me.PanTitle.ResumeLayout(False)
        Me.PanTitle.PerformLayout()
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanJustNames.ResumeLayout(False)
        Me.PanJustNames.PerformLayout()
        Me.PanIndividualInFile.ResumeLayout(False)
        Me.PanIndividualInFile.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanAssociationList As System.Windows.Forms.Panel
    Friend WithEvents ddlTypes As clsExtendedComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents PanTitle As System.Windows.Forms.Panel
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As clsExtendedTextBox
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents RadInFileOnly As System.Windows.Forms.RadioButton
    Friend WithEvents RadJustNames As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RadBoth As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PanJustNames As System.Windows.Forms.Panel
    Friend WithEvents ddlMethodJustName As clsExtendedComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PanIndividualInFile As System.Windows.Forms.Panel
    Friend WithEvents ddlMethodInFile As clsExtendedComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As clsExtendedTextBox
    Friend WithEvents labNote As System.Windows.Forms.Label
    Friend WithEvents LabDescription As System.Windows.Forms.Label
    Friend WithEvents txtNote As clsExtendedTextBox
    Friend WithEvents cmdDescription As System.Windows.Forms.Button
    Friend WithEvents cmdNote As System.Windows.Forms.Button
    Friend WithEvents txtDescriptionJustName As clsExtendedTextBox
    Friend WithEvents LabDescriptionJustName As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdDescription2 As System.Windows.Forms.Button
    Friend WithEvents txtDescription2 As clsExtendedTextBox
    Friend WithEvents LabDescription2 As System.Windows.Forms.Label
    Friend WithEvents MnuKeywords As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmdDescriptionJustName As System.Windows.Forms.Button
    Friend WithEvents labWitnessRoleWarningInFile As System.Windows.Forms.Label
    Friend WithEvents cmdNoteJustName As System.Windows.Forms.Button
    Friend WithEvents txtNoteJustName As clsExtendedTextBox
    Friend WithEvents LabNoteJustName As System.Windows.Forms.Label
    Friend WithEvents labWitnessRoleWarningJustName As System.Windows.Forms.Label
End Class
