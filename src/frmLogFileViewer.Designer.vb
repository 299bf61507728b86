<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogFileViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogFileViewer))
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.txtEntryText = New AncestralSources.clsExtendedTextBox()
        Me.LabFile = New System.Windows.Forms.Label()
        Me.LabEntryType = New System.Windows.Forms.Label()
        Me.LabEntryTime = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.ToolStrip1 = New AncestralSources.ASToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ddlFiles = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ddlSourceType = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPrevEntry = New System.Windows.Forms.ToolStripButton()
        Me.labCurrentEntry = New System.Windows.Forms.ToolStripLabel()
        Me.cmdNextEntry = New System.Windows.Forms.ToolStripButton()
        Me.PanMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanMain.Controls.Add(Me.txtEntryText)
        Me.PanMain.Controls.Add(Me.LabFile)
        Me.PanMain.Controls.Add(Me.LabEntryType)
        Me.PanMain.Controls.Add(Me.LabEntryTime)
        Me.PanMain.Controls.Add(Me.Label3)
        Me.PanMain.Controls.Add(Me.Label2)
        Me.PanMain.Controls.Add(Me.Label1)
        Me.PanMain.Location = New System.Drawing.Point(13, 38)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(647, 312)
        Me.PanMain.TabIndex = 1
        '
        'txtEntryText
        '
        Me.txtEntryText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEntryText.Location = New System.Drawing.Point(15, 63)
        Me.txtEntryText.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtEntryText.Multiline = True
        Me.txtEntryText.Name = "txtEntryText"
        Me.txtEntryText.ReadOnly = True
        Me.txtEntryText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtEntryText.Size = New System.Drawing.Size(615, 236)
        Me.txtEntryText.TabIndex = 0
        '
        'LabFile
        '
        Me.LabFile.AutoSize = True
        Me.LabFile.Location = New System.Drawing.Point(45, 33)
        Me.LabFile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabFile.Name = "LabFile"
        Me.LabFile.Size = New System.Drawing.Size(0, 13)
        Me.LabFile.TabIndex = 5
        '
        'LabEntryType
        '
        Me.LabEntryType.AutoSize = True
        Me.LabEntryType.Location = New System.Drawing.Point(350, 9)
        Me.LabEntryType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabEntryType.Name = "LabEntryType"
        Me.LabEntryType.Size = New System.Drawing.Size(0, 13)
        Me.LabEntryType.TabIndex = 4
        '
        'LabEntryTime
        '
        Me.LabEntryTime.AutoSize = True
        Me.LabEntryTime.Location = New System.Drawing.Point(82, 9)
        Me.LabEntryTime.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabEntryTime.Name = "LabEntryTime"
        Me.LabEntryTime.Size = New System.Drawing.Size(0, 13)
        Me.LabEntryTime.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 33)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "File:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(271, 9)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Entry Type:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Entry Time:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.cmdHelp)
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Location = New System.Drawing.Point(13, 360)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(647, 40)
        Me.Panel1.TabIndex = 3
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Location = New System.Drawing.Point(316, 8)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 1
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Location = New System.Drawing.Point(234, 8)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(15, 16)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ddlFiles, Me.ToolStripLabel2, Me.ToolStripLabel3, Me.ddlSourceType, Me.ToolStripSeparator1, Me.cmdPrevEntry, Me.labCurrentEntry, Me.cmdNextEntry})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(672, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(49, 23)
        Me.ToolStripLabel1.Text = "Log File:"
        '
        'ddlFiles
        '
        Me.ddlFiles.AutoSize = False
        Me.ddlFiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFiles.DropDownWidth = 150
        Me.ddlFiles.Name = "ddlFiles"
        Me.ddlFiles.Size = New System.Drawing.Size(175, 23)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(5, 25)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(61, 23)
        Me.ToolStripLabel3.Text = "Entry Type:"
        '
        'ddlSourceType
        '
        Me.ddlSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSourceType.Name = "ddlSourceType"
        Me.ddlSourceType.Size = New System.Drawing.Size(151, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(5, 25)
        '
        'cmdPrevEntry
        '
        Me.cmdPrevEntry.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdPrevEntry.Image = CType(resources.GetObject("cmdPrevEntry.Image"), System.Drawing.Image)
        Me.cmdPrevEntry.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPrevEntry.Name = "cmdPrevEntry"
        Me.cmdPrevEntry.Size = New System.Drawing.Size(22, 23)
        Me.cmdPrevEntry.Text = "<"
        Me.cmdPrevEntry.ToolTipText = "View previous log entry"
        '
        'labCurrentEntry
        '
        Me.labCurrentEntry.Name = "labCurrentEntry"
        Me.labCurrentEntry.Size = New System.Drawing.Size(64, 23)
        Me.labCurrentEntry.Text = "Entry 0 of 0"
        '
        'cmdNextEntry
        '
        Me.cmdNextEntry.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdNextEntry.Image = CType(resources.GetObject("cmdNextEntry.Image"), System.Drawing.Image)
        Me.cmdNextEntry.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNextEntry.Name = "cmdNextEntry"
        Me.cmdNextEntry.Size = New System.Drawing.Size(22, 23)
        Me.cmdNextEntry.Text = ">"
        Me.cmdNextEntry.ToolTipText = "View next log entry"
        '
        'frmLogFileViewer
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(672, 401)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanMain)
        Me.Controls.Add(Me.ToolStrip1)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(673, 420)
        Me.Name = "frmLogFileViewer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - View Log Files"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ASToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ddlFiles As ToolStripComboBox
    Friend WithEvents ToolStripLabel2 As ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents ddlSourceType As ToolStripComboBox
    Friend WithEvents PanMain As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LabFile As Label
    Friend WithEvents LabEntryType As Label
    Friend WithEvents LabEntryTime As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtEntryText As clsExtendedTextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmdOK As Button
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents cmdPrevEntry As ToolStripButton
    Friend WithEvents labCurrentEntry As ToolStripLabel
    Friend WithEvents cmdNextEntry As ToolStripButton
    Friend WithEvents cmdHelp As Button
End Class
