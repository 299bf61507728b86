<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDonate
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
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.LabSaves = New System.Windows.Forms.Label()
        Me.LabMessage = New System.Windows.Forms.Label()
        Me.lnkDonate = New System.Windows.Forms.LinkLabel()
        Me.cmdClose = New AncestralSources.clsExtendedButton()
        Me.PanMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.LabSaves)
        Me.PanMain.Controls.Add(Me.LabMessage)
        Me.PanMain.Controls.Add(Me.lnkDonate)
        Me.PanMain.Location = New System.Drawing.Point(3, 4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(378, 126)
        Me.PanMain.TabIndex = 1
        '
        'LabSaves
        '
        Me.LabSaves.Location = New System.Drawing.Point(8, 10)
        Me.LabSaves.Name = "LabSaves"
        Me.LabSaves.Size = New System.Drawing.Size(362, 18)
        Me.LabSaves.TabIndex = 0
        Me.LabSaves.Visible = False
        '
        'LabMessage
        '
        Me.LabMessage.Location = New System.Drawing.Point(8, 32)
        Me.LabMessage.Name = "LabMessage"
        Me.LabMessage.Size = New System.Drawing.Size(362, 60)
        Me.LabMessage.TabIndex = 1
        Me.LabMessage.Text = "Ancestral Sources is free. If you find it useful, you can support its development " &
            "with a donation. The link below opens the donation page in your web browser."
        '
        'lnkDonate
        '
        Me.lnkDonate.AutoSize = True
        Me.lnkDonate.Location = New System.Drawing.Point(8, 98)
        Me.lnkDonate.Name = "lnkDonate"
        Me.lnkDonate.Size = New System.Drawing.Size(140, 13)
        Me.lnkDonate.TabIndex = 2
        Me.lnkDonate.TabStop = True
        Me.lnkDonate.Text = "Open the donation page"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(154, 136)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmDonate
        '
        Me.AcceptButton = Me.cmdClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(384, 166)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.PanMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDonate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Make a Donation"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents LabSaves As System.Windows.Forms.Label
    Friend WithEvents LabMessage As System.Windows.Forms.Label
    Friend WithEvents lnkDonate As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
