<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecover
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecover))
        Me.lblTopMessage = New System.Windows.Forms.Label()
        Me.PanControls = New System.Windows.Forms.Panel()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.PanRecover = New System.Windows.Forms.Panel()
        Me.chkLocal = New System.Windows.Forms.CheckBox()
        Me.chkAssociated = New System.Windows.Forms.CheckBox()
        Me.chkSourceTemplate = New System.Windows.Forms.CheckBox()
        Me.chkAutotext = New System.Windows.Forms.CheckBox()
        Me.chkSettings = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.panError = New System.Windows.Forms.Panel()
        Me.lblErrorDetail = New System.Windows.Forms.Label()
        Me.lblErrorTitleFont = New System.Windows.Forms.Label()
        Me.PanControls.SuspendLayout
        Me.PanRecover.SuspendLayout
        Me.panError.SuspendLayout
        Me.SuspendLayout
        '
        'lblTopMessage
        '
        Me.lblTopMessage.Location = New System.Drawing.Point(13, 17)
        Me.lblTopMessage.Name = "lblTopMessage"
        Me.lblTopMessage.Size = New System.Drawing.Size(414, 53)
        Me.lblTopMessage.TabIndex = 0
        Me.lblTopMessage.Text = resources.GetString("lblTopMessage.Text")
        '
        'PanControls
        '
        Me.PanControls.Controls.Add(Me.cmdCancel)
        Me.PanControls.Controls.Add(Me.cmdOK)
        Me.PanControls.Location = New System.Drawing.Point(16, 264)
        Me.PanControls.Margin = New System.Windows.Forms.Padding(4)
        Me.PanControls.Name = "PanControls"
        Me.PanControls.Size = New System.Drawing.Size(414, 32)
        Me.PanControls.TabIndex = 6
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(216, 5)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = true
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = false
        Me.cmdOK.Location = New System.Drawing.Point(132, 5)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = true
        '
        'PanRecover
        '
        Me.PanRecover.Controls.Add(Me.chkLocal)
        Me.PanRecover.Controls.Add(Me.chkAssociated)
        Me.PanRecover.Controls.Add(Me.chkSourceTemplate)
        Me.PanRecover.Controls.Add(Me.chkAutotext)
        Me.PanRecover.Controls.Add(Me.chkSettings)
        Me.PanRecover.Controls.Add(Me.Label2)
        Me.PanRecover.Location = New System.Drawing.Point(16, 81)
        Me.PanRecover.Name = "PanRecover"
        Me.PanRecover.Size = New System.Drawing.Size(411, 176)
        Me.PanRecover.TabIndex = 7
        '
        'chkLocal
        '
        Me.chkLocal.AutoSize = true
        Me.chkLocal.Enabled = false
        Me.chkLocal.Location = New System.Drawing.Point(39, 136)
        Me.chkLocal.Name = "chkLocal"
        Me.chkLocal.Size = New System.Drawing.Size(134, 17)
        Me.chkLocal.TabIndex = 5
        Me.chkLocal.Text = "Local Registry Settings"
        Me.chkLocal.UseVisualStyleBackColor = true
        '
        'chkAssociated
        '
        Me.chkAssociated.AutoSize = true
        Me.chkAssociated.Enabled = false
        Me.chkAssociated.Location = New System.Drawing.Point(39, 113)
        Me.chkAssociated.Name = "chkAssociated"
        Me.chkAssociated.Size = New System.Drawing.Size(257, 17)
        Me.chkAssociated.TabIndex = 4
        Me.chkAssociated.Text = "Associated.xml (Associated Individual Templates)"
        Me.chkAssociated.UseVisualStyleBackColor = true
        '
        'chkSourceTemplate
        '
        Me.chkSourceTemplate.AutoSize = true
        Me.chkSourceTemplate.Enabled = false
        Me.chkSourceTemplate.Location = New System.Drawing.Point(39, 90)
        Me.chkSourceTemplate.Name = "chkSourceTemplate"
        Me.chkSourceTemplate.Size = New System.Drawing.Size(217, 17)
        Me.chkSourceTemplate.TabIndex = 3
        Me.chkSourceTemplate.Text = "SourceTemplate.xml (Source Templates)"
        Me.chkSourceTemplate.UseVisualStyleBackColor = true
        '
        'chkAutotext
        '
        Me.chkAutotext.AutoSize = true
        Me.chkAutotext.Enabled = false
        Me.chkAutotext.Location = New System.Drawing.Point(39, 67)
        Me.chkAutotext.Name = "chkAutotext"
        Me.chkAutotext.Size = New System.Drawing.Size(187, 17)
        Me.chkAutotext.TabIndex = 2
        Me.chkAutotext.Text = "AutoText.xml (Autotext Templates)"
        Me.chkAutotext.UseVisualStyleBackColor = true
        '
        'chkSettings
        '
        Me.chkSettings.AutoSize = true
        Me.chkSettings.Enabled = false
        Me.chkSettings.Location = New System.Drawing.Point(39, 44)
        Me.chkSettings.Name = "chkSettings"
        Me.chkSettings.Size = New System.Drawing.Size(281, 17)
        Me.chkSettings.TabIndex = 1
        Me.chkSettings.Text = "Settings.xml (Main AS Options and Census Templates)"
        Me.chkSettings.UseVisualStyleBackColor = true
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(18, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(211, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Select the files from this backup to recover:"
        '
        'panError
        '
        Me.panError.Controls.Add(Me.lblErrorDetail)
        Me.panError.Controls.Add(Me.lblErrorTitleFont)
        Me.panError.Location = New System.Drawing.Point(37, 81)
        Me.panError.Name = "panError"
        Me.panError.Size = New System.Drawing.Size(364, 176)
        Me.panError.TabIndex = 8
        Me.panError.Visible = false
        '
        'lblErrorDetail
        '
        Me.lblErrorDetail.Location = New System.Drawing.Point(15, 45)
        Me.lblErrorDetail.Name = "lblErrorDetail"
        Me.lblErrorDetail.Size = New System.Drawing.Size(337, 220)
        Me.lblErrorDetail.TabIndex = 1
        Me.lblErrorDetail.Text = "There was an error accessing the backup file:"
        '
        'lblErrorTitleFont
        '
        Me.lblErrorTitleFont.AutoSize = true
        Me.lblErrorTitleFont.Location = New System.Drawing.Point(15, 16)
        Me.lblErrorTitleFont.Name = "lblErrorTitleFont"
        Me.lblErrorTitleFont.Size = New System.Drawing.Size(223, 13)
        Me.lblErrorTitleFont.TabIndex = 0
        Me.lblErrorTitleFont.Text = "There was an error accessing the backup file:"
        '
        'frmRecover
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(439, 307)
        Me.Controls.Add(Me.PanRecover)
        Me.Controls.Add(Me.panError)
        Me.Controls.Add(Me.PanControls)
        Me.Controls.Add(Me.lblTopMessage)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmRecover"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Recover from Backup"
        Me.PanControls.ResumeLayout(false)
        Me.PanRecover.ResumeLayout(false)
        Me.PanRecover.PerformLayout
        Me.panError.ResumeLayout(false)
        Me.panError.PerformLayout
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents lblTopMessage As Label
    Friend WithEvents PanControls As Panel
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdOK As clsExtendedButton
    Friend WithEvents PanRecover As Panel
    Friend WithEvents panError As Panel
    Friend WithEvents lblErrorDetail As Label
    Friend WithEvents lblErrorTitleFont As Label
    Friend WithEvents chkSourceTemplate As CheckBox
    Friend WithEvents chkAutotext As CheckBox
    Friend WithEvents chkSettings As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents chkLocal As CheckBox
    Friend WithEvents chkAssociated As CheckBox
End Class
