<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccentDialog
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
        Me.cmdClose = New clsExtendedButton()
        Me.panClose = New System.Windows.Forms.Panel()
        Me.cmdOptions = New clsExtendedButton()
        Me.lblChar = New System.Windows.Forms.Label()
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panClose.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(0, 0)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(18, 20)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.TabStop = False
        Me.cmdClose.Text = "X"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.cmdClose, "Close the accent dialog")
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'panClose
        '
        Me.panClose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panClose.Controls.Add(Me.cmdOptions)
        Me.panClose.Controls.Add(Me.cmdClose)
        Me.panClose.Location = New System.Drawing.Point(341, 0)
        Me.panClose.Name = "panClose"
        Me.panClose.Size = New System.Drawing.Size(20, 60)
        Me.panClose.TabIndex = 1
        '
        'cmdOptions
        '
        Me.cmdOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOptions.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOptions.Location = New System.Drawing.Point(0, 38)
        Me.cmdOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdOptions.Name = "cmdOptions"
        Me.cmdOptions.Size = New System.Drawing.Size(18, 20)
        Me.cmdOptions.TabIndex = 1
        Me.cmdOptions.TabStop = False
        Me.cmdOptions.Text = "⚙"
        Me.ToolTip1.SetToolTip(Me.cmdOptions, "Accent settings")
        Me.cmdOptions.UseVisualStyleBackColor = True
        '
        'lblChar
        '
        Me.lblChar.BackColor = System.Drawing.Color.White
        Me.lblChar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblChar.Location = New System.Drawing.Point(0, 20)
        Me.lblChar.Margin = New System.Windows.Forms.Padding(0)
        Me.lblChar.Name = "lblChar"
        Me.lblChar.Size = New System.Drawing.Size(36, 40)
        Me.lblChar.TabIndex = 3
        Me.lblChar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumber
        '
        Me.lblNumber.BackColor = System.Drawing.Color.White
        Me.lblNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNumber.Location = New System.Drawing.Point(0, 0)
        Me.lblNumber.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(36, 21)
        Me.lblNumber.TabIndex = 4
        Me.lblNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmAccentDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 60)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblNumber)
        Me.Controls.Add(Me.lblChar)
        Me.Controls.Add(Me.panClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccentDialog"
        Me.ShowInTaskbar = False
        Me.Text = "frmAccentDialog"
        Me.panClose.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdClose As Button
    Friend WithEvents panClose As Panel
    Friend WithEvents lblChar As Label
    Friend WithEvents lblNumber As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdOptions As Button
End Class
