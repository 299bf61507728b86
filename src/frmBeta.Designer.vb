<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBeta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBeta))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.labTitleTitleFont = New System.Windows.Forms.Label
        Me.chkFeature1 = New System.Windows.Forms.CheckBox
        Me.lnkInfo = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Location = New System.Drawing.Point(147, 265)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(343, 170)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'labTitleTitleFont
        '
        Me.labTitleTitleFont.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.labTitleTitleFont.AutoSize = True
        Me.labTitleTitleFont.Location = New System.Drawing.Point(12, 204)
        Me.labTitleTitleFont.Name = "labTitleTitleFont"
        Me.labTitleTitleFont.Size = New System.Drawing.Size(83, 13)
        Me.labTitleTitleFont.TabIndex = 4
        Me.labTitleTitleFont.Text = "Features to test:"
        '
        'chkFeature1
        '
        Me.chkFeature1.AutoSize = True
        Me.chkFeature1.Location = New System.Drawing.Point(55, 233)
        Me.chkFeature1.Name = "chkFeature1"
        Me.chkFeature1.Size = New System.Drawing.Size(162, 17)
        Me.chkFeature1.TabIndex = 5
        Me.chkFeature1.Text = "Will/Probate Source Support"
        Me.chkFeature1.UseVisualStyleBackColor = True
        '
        'lnkInfo
        '
        Me.lnkInfo.AutoSize = True
        Me.lnkInfo.Location = New System.Drawing.Point(105, 179)
        Me.lnkInfo.Name = "lnkInfo"
        Me.lnkInfo.Size = New System.Drawing.Size(158, 13)
        Me.lnkInfo.TabIndex = 6
        Me.lnkInfo.TabStop = True
        Me.lnkInfo.Text = "FHUG Ancestral Sources Forum"
        '
        'frmBeta
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(368, 305)
        Me.Controls.Add(Me.lnkInfo)
        Me.Controls.Add(Me.chkFeature1)
        Me.Controls.Add(Me.labTitleTitleFont)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBeta"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Beta Testing"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents labTitleTitleFont As System.Windows.Forms.Label
    Friend WithEvents chkFeature1 As System.Windows.Forms.CheckBox
    Friend WithEvents lnkInfo As System.Windows.Forms.LinkLabel
End Class
