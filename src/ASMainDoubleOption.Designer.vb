<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASMainDoubleOption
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
        Me.RadOption1 = New System.Windows.Forms.RadioButton()
        Me.RadOption2 = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'RadOption1
        '
        Me.RadOption1.AutoSize = True
        Me.RadOption1.Checked = True
        Me.RadOption1.Location = New System.Drawing.Point(5, 5)
        Me.RadOption1.Name = "RadOption1"
        Me.RadOption1.Size = New System.Drawing.Size(65, 17)
        Me.RadOption1.TabIndex = 0
        Me.RadOption1.TabStop = True
        Me.RadOption1.Text = "Option 1"
        Me.RadOption1.UseVisualStyleBackColor = True
        '
        'RadOption2
        '
        Me.RadOption2.AutoSize = True
        Me.RadOption2.Location = New System.Drawing.Point(5, 28)
        Me.RadOption2.Name = "RadOption2"
        Me.RadOption2.Size = New System.Drawing.Size(65, 17)
        Me.RadOption2.TabIndex = 1
        Me.RadOption2.Text = "Option 2"
        Me.RadOption2.UseVisualStyleBackColor = True
        '
        'ASMainDoubleOption
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.RadOption2)
        Me.Controls.Add(Me.RadOption1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ASMainDoubleOption"
        Me.Size = New System.Drawing.Size(175, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadOption2 As System.Windows.Forms.RadioButton

End Class
