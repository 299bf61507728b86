<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASMarriageStatus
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
        Me.LabMarriageStatus = New System.Windows.Forms.Label()
        Me.cmbMarriageStatus = New AncestralSources.clsExtendedComboBox()
        Me.LabReligion = New System.Windows.Forms.Label()
        Me.txtReligion = New AncestralSources.clsExtendedTextBox()
        Me.SuspendLayout()
        '
        'LabMarriageStatus
        '
        Me.LabMarriageStatus.AutoEllipsis = True
        Me.LabMarriageStatus.Location = New System.Drawing.Point(5, 5)
        Me.LabMarriageStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabMarriageStatus.Name = "LabMarriageStatus"
        Me.LabMarriageStatus.Size = New System.Drawing.Size(118, 13)
        Me.LabMarriageStatus.TabIndex = 2
        Me.LabMarriageStatus.Text = "Marriage Status:"
        '
        'cmbMarriageStatus
        '
        Me.cmbMarriageStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbMarriageStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbMarriageStatus.FormattingEnabled = True
        Me.cmbMarriageStatus.Location = New System.Drawing.Point(5, 25)
        Me.cmbMarriageStatus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbMarriageStatus.Name = "cmbMarriageStatus"
        Me.cmbMarriageStatus.Size = New System.Drawing.Size(118, 21)
        Me.cmbMarriageStatus.TabIndex = 0
        '
        'LabReligion
        '
        Me.LabReligion.AutoEllipsis = True
        Me.LabReligion.Location = New System.Drawing.Point(128, 5)
        Me.LabReligion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabReligion.Name = "LabReligion"
        Me.LabReligion.Size = New System.Drawing.Size(118, 13)
        Me.LabReligion.TabIndex = 3
        Me.LabReligion.Text = "Religion:"
        '
        'txtReligion
        '
        Me.txtReligion.Location = New System.Drawing.Point(128, 25)
        Me.txtReligion.Margin = New System.Windows.Forms.Padding(4)
        Me.txtReligion.Name = "txtReligion"
        Me.txtReligion.Size = New System.Drawing.Size(118, 20)
        Me.txtReligion.TabIndex = 1
        '
        'ASMarriageStatus
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.txtReligion)
        Me.Controls.Add(Me.LabReligion)
        Me.Controls.Add(Me.cmbMarriageStatus)
        Me.Controls.Add(Me.LabMarriageStatus)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ASMarriageStatus"
        Me.Size = New System.Drawing.Size(251, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabMarriageStatus As Label
    Friend WithEvents cmbMarriageStatus As clsExtendedComboBox
    Friend WithEvents LabReligion As Label
    Friend WithEvents txtReligion As clsExtendedTextBox
End Class
