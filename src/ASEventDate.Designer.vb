<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASEventDate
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
        Me.LabEventDate = New System.Windows.Forms.Label()
        Me.txtEventDate = New AncestralSources.clsExtendedTextBox()
        Me.ErrEntryDate = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ErrEntryDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabEventDate
        '
        Me.LabEventDate.AutoSize = True
        Me.LabEventDate.Location = New System.Drawing.Point(5, 5)
        Me.LabEventDate.Name = "LabEventDate"
        Me.LabEventDate.Size = New System.Drawing.Size(45, 13)
        Me.LabEventDate.TabIndex = 1
        Me.LabEventDate.Text = "Label20"
        '
        'txtEventDate
        '
        Me.txtEventDate.AllowAccents = False
        Me.txtEventDate.Location = New System.Drawing.Point(5, 27)
        Me.txtEventDate.Name = "txtEventDate"
        Me.txtEventDate.Size = New System.Drawing.Size(138, 20)
        Me.txtEventDate.TabIndex = 2
        '
        'ErrEntryDate
        '
        Me.ErrEntryDate.ContainerControl = Me
        '
        'ASEventDate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.txtEventDate)
        Me.Controls.Add(Me.LabEventDate)
        Me.Name = "ASEventDate"
        Me.Size = New System.Drawing.Size(154, 53)
        CType(Me.ErrEntryDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabEventDate As System.Windows.Forms.Label
    Friend WithEvents txtEventDate As clsExtendedTextBox
    Friend WithEvents ErrEntryDate As System.Windows.Forms.ErrorProvider

End Class
