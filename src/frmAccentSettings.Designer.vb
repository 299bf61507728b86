<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccentSettings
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
        Me.lvwAccents = New System.Windows.Forms.ListView()
        Me.colHoldKey = New System.Windows.Forms.ColumnHeader()
        Me.colAccents = New System.Windows.Forms.ColumnHeader()
        Me.chkHideUnused = New System.Windows.Forms.CheckBox()
        Me.panEdit = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdCharacterMap = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.txtAccentList = New AncestralSources.clsExtendedTextBox()
        Me.lblHoldKey = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panButtons = New System.Windows.Forms.Panel()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.cmdReset = New AncestralSources.clsExtendedButton()
        Me.cmdClose = New AncestralSources.clsExtendedButton()
        Me.cmdSave = New AncestralSources.clsExtendedButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdImport = New AncestralSources.clsExtendedButton()
        Me.panEdit.SuspendLayout()
        Me.panButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvwAccents
        '
        Me.lvwAccents.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwAccents.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colHoldKey, Me.colAccents})
        Me.lvwAccents.FullRowSelect = True
        Me.lvwAccents.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwAccents.HideSelection = False
        Me.lvwAccents.Location = New System.Drawing.Point(12, 44)
        Me.lvwAccents.Name = "lvwAccents"
        Me.lvwAccents.Size = New System.Drawing.Size(331, 266)
        Me.lvwAccents.TabIndex = 0
        Me.lvwAccents.UseCompatibleStateImageBehavior = False
        Me.lvwAccents.View = System.Windows.Forms.View.Details
        '
        'colHoldKey
        '
        Me.colHoldKey.Text = "Hold Key"
        '
        'colAccents
        '
        Me.colAccents.Text = "Accent List"
        Me.colAccents.Width = 84
        '
        'chkHideUnused
        '
        Me.chkHideUnused.AutoSize = True
        Me.chkHideUnused.Checked = True
        Me.chkHideUnused.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHideUnused.Location = New System.Drawing.Point(13, 13)
        Me.chkHideUnused.Name = "chkHideUnused"
        Me.chkHideUnused.Size = New System.Drawing.Size(111, 17)
        Me.chkHideUnused.TabIndex = 1
        Me.chkHideUnused.Text = "Hide unused keys"
        Me.chkHideUnused.UseVisualStyleBackColor = True
        '
        'panEdit
        '
        Me.panEdit.Controls.Add(Me.Label3)
        Me.panEdit.Controls.Add(Me.cmdCharacterMap)
        Me.panEdit.Controls.Add(Me.cmdCancel)
        Me.panEdit.Controls.Add(Me.cmdOK)
        Me.panEdit.Controls.Add(Me.txtAccentList)
        Me.panEdit.Controls.Add(Me.lblHoldKey)
        Me.panEdit.Controls.Add(Me.Label2)
        Me.panEdit.Controls.Add(Me.Label1)
        Me.panEdit.Location = New System.Drawing.Point(13, 326)
        Me.panEdit.Name = "panEdit"
        Me.panEdit.Size = New System.Drawing.Size(277, 112)
        Me.panEdit.TabIndex = 2
        Me.panEdit.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Edit Accent List:"
        '
        'cmdCharacterMap
        '
        Me.cmdCharacterMap.Location = New System.Drawing.Point(168, 82)
        Me.cmdCharacterMap.Name = "cmdCharacterMap"
        Me.cmdCharacterMap.Size = New System.Drawing.Size(106, 23)
        Me.cmdCharacterMap.TabIndex = 3
        Me.cmdCharacterMap.Text = "Character Map"
        Me.ToolTip1.SetToolTip(Me.cmdCharacterMap, "Run the Windows Character Map")
        Me.cmdCharacterMap.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(87, 82)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel changes to this Hold Key")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(6, 82)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.cmdOK, "Confirm change to the Accent List for this Hold Key.")
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'txtAccentList
        '
        Me.txtAccentList.Location = New System.Drawing.Point(65, 56)
        Me.txtAccentList.MaxLength = 20
        Me.txtAccentList.Name = "txtAccentList"
        Me.txtAccentList.Size = New System.Drawing.Size(161, 20)
        Me.txtAccentList.TabIndex = 0
        '
        'lblHoldKey
        '
        Me.lblHoldKey.AutoSize = True
        Me.lblHoldKey.Location = New System.Drawing.Point(62, 33)
        Me.lblHoldKey.Name = "lblHoldKey"
        Me.lblHoldKey.Size = New System.Drawing.Size(14, 13)
        Me.lblHoldKey.TabIndex = 2
        Me.lblHoldKey.Text = "X"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Accent List:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Hold Key:"
        '
        'panButtons
        '
        Me.panButtons.Controls.Add(Me.cmdImport)
        Me.panButtons.Controls.Add(Me.cmdHelp)
        Me.panButtons.Controls.Add(Me.cmdReset)
        Me.panButtons.Controls.Add(Me.cmdClose)
        Me.panButtons.Controls.Add(Me.cmdSave)
        Me.panButtons.Location = New System.Drawing.Point(369, 13)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.Size = New System.Drawing.Size(127, 171)
        Me.panButtons.TabIndex = 3
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(4, 136)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(118, 23)
        Me.cmdHelp.TabIndex = 4
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(4, 74)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(118, 23)
        Me.cmdReset.TabIndex = 2
        Me.cmdReset.Text = "Reset to Default"
        Me.ToolTip1.SetToolTip(Me.cmdReset, "Reset the accent lists to the original installation settings.")
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(3, 44)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(118, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdClose, "Close without saving any changes")
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(3, 15)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(118, 23)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Save Changes"
        Me.ToolTip1.SetToolTip(Me.cmdSave, "Save changes made to the accent lists.")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.cmdImport.Enabled = False
        Me.cmdImport.Location = New System.Drawing.Point(6, 103)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(118, 23)
        Me.cmdImport.TabIndex = 3
        Me.cmdImport.Text = "Import from FH"
        Me.ToolTip1.SetToolTip(Me.cmdImport, "Reset the accent lists to the original installation settings.")
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'frmAccentSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 450)
        Me.Controls.Add(Me.panButtons)
        Me.Controls.Add(Me.panEdit)
        Me.Controls.Add(Me.chkHideUnused)
        Me.Controls.Add(Me.lvwAccents)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccentSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Accent Settings"
        Me.panEdit.ResumeLayout(False)
        Me.panEdit.PerformLayout()
        Me.panButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents colHoldKey As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAccents As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkHideUnused As System.Windows.Forms.CheckBox
    Friend WithEvents lvwAccents As System.Windows.Forms.ListView
    Friend WithEvents panEdit As System.Windows.Forms.Panel
    Friend WithEvents txtAccentList As System.Windows.Forms.TextBox
    Friend WithEvents lblHoldKey As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCharacterMap As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents panButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdImport As Button
End Class
