<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectRemoveComputers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectRemoveComputers))
        Me.lstComputers = New System.Windows.Forms.ListBox()
        Me.cmdDelete = New clsExtendedButton()
        Me.cmdCancel = New clsExtendedButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdHelp = New clsExtendedButton()
        Me.cmdReset = New clsExtendedButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.radThisComputer = New System.Windows.Forms.RadioButton()
        Me.radAllComputers = New System.Windows.Forms.RadioButton()
        Me.radOtherComputers = New System.Windows.Forms.RadioButton()
        Me.grp1 = New System.Windows.Forms.GroupBox()
        Me.Grp2 = New System.Windows.Forms.GroupBox()
        Me.lblNoSettingsToSet = New System.Windows.Forms.Label()
        Me.chkShowCopyImage = New System.Windows.Forms.CheckBox()
        Me.grp1.SuspendLayout()
        Me.Grp2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstComputers
        '
        Me.lstComputers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstComputers.FormattingEnabled = True
        Me.lstComputers.Location = New System.Drawing.Point(43, 88)
        Me.lstComputers.Name = "lstComputers"
        Me.lstComputers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstComputers.Size = New System.Drawing.Size(240, 43)
        Me.lstComputers.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstComputers, "A list of all computers referred to in your AS project setting files")
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(438, 142)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 1
        Me.cmdDelete.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.cmdDelete, "Delete references to selected computers referred to in the AS Project settings fi" &
        "le")
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(205, 348)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Do not make changes to the current AS Project settings file.")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdHelp.Location = New System.Drawing.Point(286, 348)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(75, 23)
        Me.cmdHelp.TabIndex = 3
        Me.cmdHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Read the help topic for this screen.")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdReset
        '
        Me.cmdReset.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdReset.Enabled = False
        Me.cmdReset.Location = New System.Drawing.Point(438, 62)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(75, 23)
        Me.cmdReset.TabIndex = 2
        Me.cmdReset.Text = "&Reset"
        Me.ToolTip1.SetToolTip(Me.cmdReset, "Delete references to selected computers referred to in the AS Project settings fi" &
        "le")
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(550, 46)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'radThisComputer
        '
        Me.radThisComputer.AutoSize = True
        Me.radThisComputer.Location = New System.Drawing.Point(15, 19)
        Me.radThisComputer.Name = "radThisComputer"
        Me.radThisComputer.Size = New System.Drawing.Size(349, 17)
        Me.radThisComputer.TabIndex = 6
        Me.radThisComputer.TabStop = True
        Me.radThisComputer.Text = "Clear all project specific media file path settings on this computer only" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.radThisComputer.UseVisualStyleBackColor = True
        '
        'radAllComputers
        '
        Me.radAllComputers.AutoSize = True
        Me.radAllComputers.Location = New System.Drawing.Point(15, 42)
        Me.radAllComputers.Name = "radAllComputers"
        Me.radAllComputers.Size = New System.Drawing.Size(326, 17)
        Me.radAllComputers.TabIndex = 7
        Me.radAllComputers.TabStop = True
        Me.radAllComputers.Text = "Clear all project specific media file path settings on all computers" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.radAllComputers.UseVisualStyleBackColor = True
        '
        'radOtherComputers
        '
        Me.radOtherComputers.AutoSize = True
        Me.radOtherComputers.Location = New System.Drawing.Point(15, 65)
        Me.radOtherComputers.Name = "radOtherComputers"
        Me.radOtherComputers.Size = New System.Drawing.Size(471, 17)
        Me.radOtherComputers.TabIndex = 8
        Me.radOtherComputers.TabStop = True
        Me.radOtherComputers.Text = "Clear all project specific media file path settings on a different computer (choo" &
    "se from list below)"
        Me.radOtherComputers.UseVisualStyleBackColor = True
        '
        'grp1
        '
        Me.grp1.Controls.Add(Me.radThisComputer)
        Me.grp1.Controls.Add(Me.cmdDelete)
        Me.grp1.Controls.Add(Me.radAllComputers)
        Me.grp1.Controls.Add(Me.radOtherComputers)
        Me.grp1.Controls.Add(Me.lstComputers)
        Me.grp1.Location = New System.Drawing.Point(12, 58)
        Me.grp1.Name = "grp1"
        Me.grp1.Size = New System.Drawing.Size(550, 171)
        Me.grp1.TabIndex = 9
        Me.grp1.TabStop = False
        Me.grp1.Text = "Clear Project Ancestral Sources Media File Paths"
        '
        'Grp2
        '
        Me.Grp2.Controls.Add(Me.lblNoSettingsToSet)
        Me.Grp2.Controls.Add(Me.cmdReset)
        Me.Grp2.Controls.Add(Me.chkShowCopyImage)
        Me.Grp2.Location = New System.Drawing.Point(12, 236)
        Me.Grp2.Name = "Grp2"
        Me.Grp2.Size = New System.Drawing.Size(550, 100)
        Me.Grp2.TabIndex = 10
        Me.Grp2.TabStop = False
        Me.Grp2.Text = "Reset Other Project Specific Settings"
        '
        'lblNoSettingsToSet
        '
        Me.lblNoSettingsToSet.AutoSize = True
        Me.lblNoSettingsToSet.Location = New System.Drawing.Point(14, 40)
        Me.lblNoSettingsToSet.Name = "lblNoSettingsToSet"
        Me.lblNoSettingsToSet.Size = New System.Drawing.Size(221, 13)
        Me.lblNoSettingsToSet.TabIndex = 3
        Me.lblNoSettingsToSet.Text = "There are no settings of this type currently set"
        Me.lblNoSettingsToSet.Visible = False
        '
        'chkShowCopyImage
        '
        Me.chkShowCopyImage.AutoSize = True
        Me.chkShowCopyImage.Location = New System.Drawing.Point(15, 20)
        Me.chkShowCopyImage.Name = "chkShowCopyImage"
        Me.chkShowCopyImage.Size = New System.Drawing.Size(299, 17)
        Me.chkShowCopyImage.TabIndex = 0
        Me.chkShowCopyImage.Text = "Show 'Copy Image File' dialogue (currently does not show)"
        Me.chkShowCopyImage.UseVisualStyleBackColor = True
        '
        'frmProjectRemoveComputers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(567, 383)
        Me.Controls.Add(Me.Grp2)
        Me.Controls.Add(Me.grp1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProjectRemoveComputers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources Project Settings"
        Me.grp1.ResumeLayout(False)
        Me.grp1.PerformLayout()
        Me.Grp2.ResumeLayout(False)
        Me.Grp2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lstComputers As ListBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label2 As Label
    Friend WithEvents radThisComputer As RadioButton
    Friend WithEvents radAllComputers As RadioButton
    Friend WithEvents radOtherComputers As RadioButton
    Friend WithEvents grp1 As GroupBox
    Friend WithEvents Grp2 As GroupBox
    Friend WithEvents chkShowCopyImage As CheckBox
    Friend WithEvents lblNoSettingsToSet As Label
    Friend WithEvents cmdDelete As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdHelp As clsExtendedButton
    Friend WithEvents cmdReset As clsExtendedButton
End Class
