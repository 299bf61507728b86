<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASCauseofDeath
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
        Me.LabDeath = New System.Windows.Forms.Label()
        Me.txtCause = New AncestralSources.clsExtendedTextBox()
        Me.LabCause = New System.Windows.Forms.Label()
        Me.LabCertified = New System.Windows.Forms.Label()
        Me.txtCertified = New AncestralSources.clsExtendedTextBox()
        Me.SuspendLayout()
        '
        'LabDeath
        '
        Me.LabDeath.AutoSize = True
        Me.LabDeath.Location = New System.Drawing.Point(1, 6)
        Me.LabDeath.Name = "LabDeath"
        Me.LabDeath.Size = New System.Drawing.Size(84, 13)
        Me.LabDeath.TabIndex = 7
        Me.LabDeath.Text = "Cause of Death:"
        '
        'txtCause
        '
        Me.txtCause.Location = New System.Drawing.Point(53, 26)
        Me.txtCause.Name = "txtCause"
        Me.txtCause.Size = New System.Drawing.Size(149, 20)
        Me.txtCause.TabIndex = 8
        '
        'LabCause
        '
        Me.LabCause.AutoSize = True
        Me.LabCause.Location = New System.Drawing.Point(1, 29)
        Me.LabCause.Name = "LabCause"
        Me.LabCause.Size = New System.Drawing.Size(40, 13)
        Me.LabCause.TabIndex = 9
        Me.LabCause.Text = "Cause:"
        '
        'LabCertified
        '
        Me.LabCertified.AutoSize = True
        Me.LabCertified.Location = New System.Drawing.Point(1, 52)
        Me.LabCertified.Name = "LabCertified"
        Me.LabCertified.Size = New System.Drawing.Size(48, 13)
        Me.LabCertified.TabIndex = 10
        Me.LabCertified.Text = "Certified:"
        '
        'txtCertified
        '
        Me.txtCertified.Location = New System.Drawing.Point(53, 49)
        Me.txtCertified.Name = "txtCertified"
        Me.txtCertified.Size = New System.Drawing.Size(149, 20)
        Me.txtCertified.TabIndex = 11
        '
        'ASCauseofDeath
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.txtCertified)
        Me.Controls.Add(Me.LabCertified)
        Me.Controls.Add(Me.LabCause)
        Me.Controls.Add(Me.txtCause)
        Me.Controls.Add(Me.LabDeath)
        Me.Name = "ASCauseofDeath"
        Me.Size = New System.Drawing.Size(219, 78)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabDeath As Label
    Friend WithEvents txtCause As clsExtendedTextBox
    Friend WithEvents LabCause As Label
    Friend WithEvents LabCertified As Label
    Friend WithEvents txtCertified As clsExtendedTextBox
End Class
