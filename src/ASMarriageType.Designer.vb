<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASMarriageType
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
        Me.LabMarriageType = New System.Windows.Forms.Label()
        Me.cmbMarriageType = New AncestralSources.clsExtendedComboBox()
        Me.SuspendLayout()
        '
        'LabMarriageType
        '
        Me.LabMarriageType.AutoSize = True
        Me.LabMarriageType.Location = New System.Drawing.Point(5, 5)
        Me.LabMarriageType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabMarriageType.Name = "LabMarriageType"
        Me.LabMarriageType.Size = New System.Drawing.Size(78, 13)
        Me.LabMarriageType.TabIndex = 7
        Me.LabMarriageType.Text = "Marriage Type:"
        '
        'cmbMarriageType
        '
        Me.cmbMarriageType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbMarriageType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbMarriageType.FormattingEnabled = True
        Me.cmbMarriageType.Items.AddRange(New Object() {"After Banns", "By Banns", "By Certificate", "By Declaration", "By Licence", "By Publication"})
        Me.cmbMarriageType.Location = New System.Drawing.Point(5, 25)
        Me.cmbMarriageType.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbMarriageType.Name = "cmbMarriageType"
        Me.cmbMarriageType.Size = New System.Drawing.Size(224, 21)
        Me.cmbMarriageType.TabIndex = 8
        '
        'ASMarriageType
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cmbMarriageType)
        Me.Controls.Add(Me.LabMarriageType)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ASMarriageType"
        Me.Size = New System.Drawing.Size(235, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabMarriageType As Label
    Friend WithEvents cmbMarriageType As clsExtendedComboBox
End Class
