<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASLinkedIndividuals
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.LabTitle = New System.Windows.Forms.Label()
        Me.LabAssoc = New System.Windows.Forms.Label()
        Me.ddlAssociation = New AncestralSources.clsExtendedComboBox()
        Me.LabName = New System.Windows.Forms.Label()
        Me.LabDescription = New System.Windows.Forms.Label()
        Me.PanAssocInfo = New System.Windows.Forms.Panel()
        Me.lnkEdit = New System.Windows.Forms.LinkLabel()
        Me.LabDescription2 = New System.Windows.Forms.Label()
        Me.CmdDelete = New AncestralSources.clsExtendedButton()
        Me.LabNote = New System.Windows.Forms.Label()
        Me.RadIndividualInFile = New System.Windows.Forms.RadioButton()
        Me.RadJustAName = New System.Windows.Forms.RadioButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdSave = New AncestralSources.clsExtendedButton()
        Me.lstAssociated = New System.Windows.Forms.ListBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtDescription2 = New AncestralSources.clsExtendedTextBox()
        Me.txtDescription = New AncestralSources.clsExtendedTextBox()
        Me.txtName = New AncestralSources.clsExtendedTextBox()
        Me.TxtNote = New AncestralSources.clsExtendedTextBox()
        Me.PanAssocInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabTitle
        '
        Me.LabTitle.AutoSize = True
        Me.LabTitle.Location = New System.Drawing.Point(4, 4)
        Me.LabTitle.Name = "LabTitle"
        Me.LabTitle.Size = New System.Drawing.Size(112, 13)
        Me.LabTitle.TabIndex = 0
        Me.LabTitle.Text = "Associated Individuals"
        '
        'LabAssoc
        '
        Me.LabAssoc.AutoSize = True
        Me.LabAssoc.Location = New System.Drawing.Point(3, 6)
        Me.LabAssoc.Name = "LabAssoc"
        Me.LabAssoc.Size = New System.Drawing.Size(64, 13)
        Me.LabAssoc.TabIndex = 1
        Me.LabAssoc.Text = "Association:"
        '
        'ddlAssociation
        '
        Me.ddlAssociation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlAssociation.FormattingEnabled = True
        Me.ddlAssociation.Location = New System.Drawing.Point(85, 3)
        Me.ddlAssociation.Name = "ddlAssociation"
        Me.ddlAssociation.Size = New System.Drawing.Size(146, 21)
        Me.ddlAssociation.Sorted = True
        Me.ddlAssociation.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ddlAssociation, "A list of all possible association types for this source document. More associatio" &
        "n types can be created by clicking on the Edit button.")
        '
        'LabName
        '
        Me.LabName.AutoSize = True
        Me.LabName.Location = New System.Drawing.Point(3, 33)
        Me.LabName.Name = "LabName"
        Me.LabName.Size = New System.Drawing.Size(38, 13)
        Me.LabName.TabIndex = 7
        Me.LabName.Text = "Name:"
        '
        'LabDescription
        '
        Me.LabDescription.AutoSize = True
        Me.LabDescription.Location = New System.Drawing.Point(3, 59)
        Me.LabDescription.Name = "LabDescription"
        Me.LabDescription.Size = New System.Drawing.Size(35, 13)
        Me.LabDescription.TabIndex = 37
        Me.LabDescription.Text = "Desc:"
        '
        'PanAssocInfo
        '
        Me.PanAssocInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanAssocInfo.Controls.Add(Me.lnkEdit)
        Me.PanAssocInfo.Controls.Add(Me.LabDescription2)
        Me.PanAssocInfo.Controls.Add(Me.txtDescription2)
        Me.PanAssocInfo.Controls.Add(Me.CmdDelete)
        Me.PanAssocInfo.Controls.Add(Me.txtDescription)
        Me.PanAssocInfo.Controls.Add(Me.LabDescription)
        Me.PanAssocInfo.Controls.Add(Me.LabAssoc)
        Me.PanAssocInfo.Controls.Add(Me.ddlAssociation)
        Me.PanAssocInfo.Controls.Add(Me.LabNote)
        Me.PanAssocInfo.Controls.Add(Me.RadIndividualInFile)
        Me.PanAssocInfo.Controls.Add(Me.RadJustAName)
        Me.PanAssocInfo.Controls.Add(Me.cmdCancel)
        Me.PanAssocInfo.Controls.Add(Me.txtName)
        Me.PanAssocInfo.Controls.Add(Me.cmdSave)
        Me.PanAssocInfo.Controls.Add(Me.TxtNote)
        Me.PanAssocInfo.Controls.Add(Me.LabName)
        Me.PanAssocInfo.Location = New System.Drawing.Point(7, 53)
        Me.PanAssocInfo.Name = "PanAssocInfo"
        Me.PanAssocInfo.Size = New System.Drawing.Size(583, 125)
        Me.PanAssocInfo.TabIndex = 38
        '
        'lnkEdit
        '
        Me.lnkEdit.AutoSize = True
        Me.lnkEdit.Location = New System.Drawing.Point(237, 8)
        Me.lnkEdit.Name = "lnkEdit"
        Me.lnkEdit.Size = New System.Drawing.Size(34, 13)
        Me.lnkEdit.TabIndex = 2
        Me.lnkEdit.TabStop = True
        Me.lnkEdit.Text = "Edit..."
        '
        'LabDescription2
        '
        Me.LabDescription2.AutoSize = True
        Me.LabDescription2.Location = New System.Drawing.Point(3, 85)
        Me.LabDescription2.Name = "LabDescription2"
        Me.LabDescription2.Size = New System.Drawing.Size(35, 13)
        Me.LabDescription2.TabIndex = 39
        Me.LabDescription2.Text = "Desc:"
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.Location = New System.Drawing.Point(484, 96)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.CmdDelete.TabIndex = 10
        Me.CmdDelete.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.CmdDelete, "Remove this associated individual from the entry")
        Me.CmdDelete.UseVisualStyleBackColor = True
        '
        'LabNote
        '
        Me.LabNote.AutoSize = True
        Me.LabNote.Location = New System.Drawing.Point(277, 33)
        Me.LabNote.Name = "LabNote"
        Me.LabNote.Size = New System.Drawing.Size(33, 13)
        Me.LabNote.TabIndex = 8
        Me.LabNote.Text = "Note:"
        '
        'RadIndividualInFile
        '
        Me.RadIndividualInFile.AutoSize = True
        Me.RadIndividualInFile.Location = New System.Drawing.Point(321, 4)
        Me.RadIndividualInFile.Name = "RadIndividualInFile"
        Me.RadIndividualInFile.Size = New System.Drawing.Size(97, 17)
        Me.RadIndividualInFile.TabIndex = 3
        Me.RadIndividualInFile.TabStop = True
        Me.RadIndividualInFile.Text = "Individual in file"
        Me.ToolTip1.SetToolTip(Me.RadIndividualInFile, "The associated individual exists in the file and this entry will link to them.")
        Me.RadIndividualInFile.UseVisualStyleBackColor = True
        '
        'RadJustAName
        '
        Me.RadJustAName.AutoSize = True
        Me.RadJustAName.Location = New System.Drawing.Point(438, 4)
        Me.RadJustAName.Name = "RadJustAName"
        Me.RadJustAName.Size = New System.Drawing.Size(133, 17)
        Me.RadJustAName.TabIndex = 4
        Me.RadJustAName.TabStop = True
        Me.RadJustAName.Text = "Just a name - not in file"
        Me.ToolTip1.SetToolTip(Me.RadJustAName, "The associated individual will not be added to your file but will just be referred" &
        " to in notes and/or source text.")
        Me.RadJustAName.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(403, 96)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel these changes")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Location = New System.Drawing.Point(321, 96)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 8
        Me.cmdSave.Text = "&Add"
        Me.ToolTip1.SetToolTip(Me.cmdSave, "Add/Edit this associated individual ")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'lstAssociated
        '
        Me.lstAssociated.FormattingEnabled = True
        Me.lstAssociated.Location = New System.Drawing.Point(144, 4)
        Me.lstAssociated.Name = "lstAssociated"
        Me.lstAssociated.Size = New System.Drawing.Size(293, 43)
        Me.lstAssociated.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstAssociated, "A list of all individuals associated with this entry, e.g. god-parents, witnesses" &
        ", etc.")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'txtDescription2
        '
        Me.txtDescription2.Location = New System.Drawing.Point(63, 82)
        Me.txtDescription2.Name = "txtDescription2"
        Me.txtDescription2.Size = New System.Drawing.Size(208, 20)
        Me.txtDescription2.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.txtDescription2, "Description of this association")
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(63, 56)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(208, 20)
        Me.txtDescription.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtDescription, "Description of this association")
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(63, 30)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(208, 20)
        Me.txtName.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtName, "Name of this associated individual")
        '
        'TxtNote
        '
        Me.TxtNote.Location = New System.Drawing.Point(321, 30)
        Me.TxtNote.Multiline = True
        Me.TxtNote.Name = "TxtNote"
        Me.TxtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtNote.Size = New System.Drawing.Size(250, 60)
        Me.TxtNote.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TxtNote, "Information to be recorded in the note field")
        '
        'ASLinkedIndividuals
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lstAssociated)
        Me.Controls.Add(Me.PanAssocInfo)
        Me.Controls.Add(Me.LabTitle)
        Me.Name = "ASLinkedIndividuals"
        Me.Size = New System.Drawing.Size(593, 181)
        Me.PanAssocInfo.ResumeLayout(False)
        Me.PanAssocInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabTitle As System.Windows.Forms.Label
    Friend WithEvents LabAssoc As System.Windows.Forms.Label
    Friend WithEvents ddlAssociation As AncestralSources.clsExtendedComboBox
    Friend WithEvents txtName As AncestralSources.clsExtendedTextBox
    Friend WithEvents LabName As System.Windows.Forms.Label
    Friend WithEvents txtDescription As AncestralSources.clsExtendedTextBox
    Friend WithEvents LabDescription As System.Windows.Forms.Label
    Friend WithEvents PanAssocInfo As System.Windows.Forms.Panel
    Friend WithEvents lstAssociated As System.Windows.Forms.ListBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LabDescription2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription2 As clsExtendedTextBox
    Friend WithEvents lnkEdit As System.Windows.Forms.LinkLabel
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents LabNote As System.Windows.Forms.Label
    Friend WithEvents RadIndividualInFile As System.Windows.Forms.RadioButton
    Friend WithEvents RadJustAName As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents TxtNote As AncestralSources.clsExtendedTextBox

End Class
