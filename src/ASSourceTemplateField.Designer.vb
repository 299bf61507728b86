<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASSourceTemplateField
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.lblFieldTitle = New System.Windows.Forms.Label()
        Me.txtFieldValue = New AncestralSources.clsExtendedTextBox()
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.cmbFieldValue = New AncestralSources.clsExtendedComboBox()
        Me.SuspendLayout()
        '
        'lblFieldTitle
        '
        Me.lblFieldTitle.AutoSize = True
        Me.lblFieldTitle.Location = New System.Drawing.Point(3, 7)
        Me.lblFieldTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFieldTitle.Name = "lblFieldTitle"
        Me.lblFieldTitle.Size = New System.Drawing.Size(39, 13)
        Me.lblFieldTitle.TabIndex = 0
        Me.lblFieldTitle.Text = "Label1"
        '
        'txtFieldValue
        '
        Me.txtFieldValue.Location = New System.Drawing.Point(134, 3)
        Me.txtFieldValue.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFieldValue.Name = "txtFieldValue"
        Me.txtFieldValue.Size = New System.Drawing.Size(198, 20)
        Me.txtFieldValue.TabIndex = 1
        '
        'lblPreview
        '
        Me.lblPreview.Location = New System.Drawing.Point(134, 30)
        Me.lblPreview.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(198, 20)
        Me.lblPreview.TabIndex = 2
        '
        'cmbFieldValue
        '
        Me.cmbFieldValue.FormattingEnabled = True
        Me.cmbFieldValue.Location = New System.Drawing.Point(134, 4)
        Me.cmbFieldValue.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFieldValue.Name = "cmbFieldValue"
        Me.cmbFieldValue.Size = New System.Drawing.Size(198, 21)
        Me.cmbFieldValue.TabIndex = 3
        Me.cmbFieldValue.Visible = False
        '
        'ASSourceTemplateField
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.cmbFieldValue)
        Me.Controls.Add(Me.lblPreview)
        Me.Controls.Add(Me.txtFieldValue)
        Me.Controls.Add(Me.lblFieldTitle)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ASSourceTemplateField"
        Me.Size = New System.Drawing.Size(335, 52)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFieldTitle As System.Windows.Forms.Label
    Friend WithEvents txtFieldValue As clsExtendedTextBox
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents cmbFieldValue As clsExtendedComboBox

End Class
