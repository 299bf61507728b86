<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASMinister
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

    'Required for Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabMinister = New System.Windows.Forms.Label()
        Me.txtMinister = New AncestralSources.clsExtendedTextBox()
        Me.SuspendLayout()
        '
        'LabMinister
        '
        Me.LabMinister.AutoSize = True
        Me.LabMinister.Location = New System.Drawing.Point(3, 19)
        Me.LabMinister.Name = "LabMinister"
        Me.LabMinister.Size = New System.Drawing.Size(46, 13)
        Me.LabMinister.TabIndex = 7
        Me.LabMinister.Text = "Minister:"
        '
        'txtMinister
        '
        Me.txtMinister.Location = New System.Drawing.Point(57, 16)
        Me.txtMinister.Name = "txtMinister"
        Me.txtMinister.Size = New System.Drawing.Size(391, 20)
        Me.txtMinister.TabIndex = 8
        '
        'ASMinister
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.txtMinister)
        Me.Controls.Add(Me.LabMinister)
        Me.Name = "ASMinister"
        Me.Size = New System.Drawing.Size(451, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabMinister As System.Windows.Forms.Label
    Friend WithEvents txtMinister As clsExtendedTextBox

End Class
