<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewIndividualGender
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
        Me.LabTopLabel = New System.Windows.Forms.Label()
        Me.cmdMale = New System.Windows.Forms.Button()
        Me.cmdFemale = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabTopLabel
        '
        Me.LabTopLabel.Location = New System.Drawing.Point(13, 13)
        Me.LabTopLabel.Name = "LabTopLabel"
        Me.LabTopLabel.Size = New System.Drawing.Size(259, 42)
        Me.LabTopLabel.TabIndex = 0
        Me.LabTopLabel.Text = "Please select the gender of "
        '
        'cmdMale
        '
        Me.cmdMale.Location = New System.Drawing.Point(159, 70)
        Me.cmdMale.Name = "cmdMale"
        Me.cmdMale.Size = New System.Drawing.Size(76, 24)
        Me.cmdMale.TabIndex = 1
        Me.cmdMale.Text = "&Male"
        Me.cmdMale.UseVisualStyleBackColor = True
        '
        'cmdFemale
        '
        Me.cmdFemale.Location = New System.Drawing.Point(159, 109)
        Me.cmdFemale.Name = "cmdFemale"
        Me.cmdFemale.Size = New System.Drawing.Size(76, 24)
        Me.cmdFemale.TabIndex = 2
        Me.cmdFemale.Text = "&Female"
        Me.cmdFemale.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(159, 149)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 24)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmNewIndividualGender
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(394, 206)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdFemale)
        Me.Controls.Add(Me.cmdMale)
        Me.Controls.Add(Me.LabTopLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewIndividualGender"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Select Gender"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabTopLabel As System.Windows.Forms.Label
    Friend WithEvents cmdMale As System.Windows.Forms.Button
    Friend WithEvents cmdFemale As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
