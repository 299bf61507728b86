<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASTextBoxButtonEditingControl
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
    Me.txtTextBox = New clsExtendedTextBox
    Me.cmdButton = New clsExtendedButton
    Me.SuspendLayout()
    '
    'txtTextBox
    '
    Me.txtTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtTextBox.Location = New System.Drawing.Point(0, 3)
    Me.txtTextBox.Name = "txtTextBox"
    Me.txtTextBox.Size = New System.Drawing.Size(122, 13)
    Me.txtTextBox.TabIndex = 0
    '
    'cmdButton
    '
    Me.cmdButton.FlatAppearance.BorderSize = 0
    Me.cmdButton.Location = New System.Drawing.Point(121, 0)
    Me.cmdButton.Margin = New System.Windows.Forms.Padding(0)
    Me.cmdButton.Name = "cmdButton"
    Me.cmdButton.Size = New System.Drawing.Size(24, 20)
    Me.cmdButton.TabIndex = 1
    Me.cmdButton.TabStop = False
    Me.cmdButton.Text = "…"
    Me.cmdButton.UseVisualStyleBackColor = True
    '
    'ASTextBoxButtonEditingControl
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.BackColor = System.Drawing.Color.White
    Me.Controls.Add(Me.cmdButton)
    Me.Controls.Add(Me.txtTextBox)
    Me.Name = "ASTextBoxButtonEditingControl"
    Me.Size = New System.Drawing.Size(144, 21)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents txtTextBox As AncestralSources.clsExtendedTextBox
  Friend WithEvents cmdButton As System.Windows.Forms.Button
End Class
