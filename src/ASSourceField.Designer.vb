<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASSourceField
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
        Me.components = New System.ComponentModel.Container()
        Me.lblFieldName = New System.Windows.Forms.Label()
        Me.txtFieldValue = New AncestralSources.clsExtendedTextBox()
        Me.cmdRepository = New AncestralSources.clsExtendedButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrFieldValue = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ErrFieldValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFieldName
        '
        Me.lblFieldName.AutoEllipsis = True
        Me.lblFieldName.Location = New System.Drawing.Point(3, 7)
        Me.lblFieldName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFieldName.Name = "lblFieldName"
        Me.lblFieldName.Size = New System.Drawing.Size(170, 13)
        Me.lblFieldName.TabIndex = 0
        Me.lblFieldName.Text = "Field:"
        '
        'txtFieldValue
        '
        Me.txtFieldValue.Location = New System.Drawing.Point(176, 3)
        Me.txtFieldValue.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFieldValue.Name = "txtFieldValue"
        Me.txtFieldValue.Size = New System.Drawing.Size(280, 20)
        Me.txtFieldValue.TabIndex = 1
        '
        'cmdRepository
        '
        Me.cmdRepository.Location = New System.Drawing.Point(458, 2)
        Me.cmdRepository.Name = "cmdRepository"
        Me.cmdRepository.Size = New System.Drawing.Size(30, 22)
        Me.cmdRepository.TabIndex = 2
        Me.cmdRepository.Text = "..."
        Me.ToolTip1.SetToolTip(Me.cmdRepository, "Choose the repository")
        Me.cmdRepository.UseVisualStyleBackColor = True
        Me.cmdRepository.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'ErrFieldValue
        '
        Me.ErrFieldValue.ContainerControl = Me
        '
        'ASSourceField
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cmdRepository)
        Me.Controls.Add(Me.txtFieldValue)
        Me.Controls.Add(Me.lblFieldName)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ASSourceField"
        Me.Size = New System.Drawing.Size(510, 27)
        CType(Me.ErrFieldValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFieldName As System.Windows.Forms.Label
    Friend WithEvents txtFieldValue As clsExtendedTextBox
    Friend WithEvents cmdRepository As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ErrFieldValue As System.Windows.Forms.ErrorProvider

End Class
