<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASRoleNote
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
        Me.LabCause = New System.Windows.Forms.Label()
        Me.LabCertified = New System.Windows.Forms.Label()
        Me.txtNote = New AncestralSources.clsExtendedTextBox()
        Me.cmbRole = New AncestralSources.clsExtendedComboBox()
        Me.SuspendLayout()
        '
        'LabCause
        '
        Me.LabCause.AutoSize = True
        Me.LabCause.Location = New System.Drawing.Point(5, 6)
        Me.LabCause.Name = "LabCause"
        Me.LabCause.Size = New System.Drawing.Size(32, 13)
        Me.LabCause.TabIndex = 9
        Me.LabCause.Text = "Role:"
        '
        'LabCertified
        '
        Me.LabCertified.AutoSize = True
        Me.LabCertified.Location = New System.Drawing.Point(5, 30)
        Me.LabCertified.Name = "LabCertified"
        Me.LabCertified.Size = New System.Drawing.Size(33, 13)
        Me.LabCertified.TabIndex = 10
        Me.LabCertified.Text = "Note:"
        '
        'txtNote
        '
        Me.txtNote.AllowAccents = True
        Me.txtNote.Location = New System.Drawing.Point(57, 27)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(188, 20)
        Me.txtNote.TabIndex = 11
        '
        'cmbRole
        '
        Me.cmbRole.AutoComplete = False
        Me.cmbRole.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbRole.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbRole.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbRole.FormattingEnabled = True
        Me.cmbRole.Location = New System.Drawing.Point(56, 3)
        Me.cmbRole.Name = "cmbRole"
        Me.cmbRole.Size = New System.Drawing.Size(189, 21)
        Me.cmbRole.TabIndex = 12
        '
        'ASRoleNote
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cmbRole)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.LabCertified)
        Me.Controls.Add(Me.LabCause)
        Me.Name = "ASRoleNote"
        Me.Size = New System.Drawing.Size(248, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabCause As System.Windows.Forms.Label
    Friend WithEvents LabCertified As System.Windows.Forms.Label
    Friend WithEvents txtNote As clsExtendedTextBox
    Friend WithEvents cmbRole As clsExtendedComboBox
End Class
