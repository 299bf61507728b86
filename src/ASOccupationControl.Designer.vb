<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASOccupationControl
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
        Me.LabOccupation = New System.Windows.Forms.Label()
        Me.lnkClear = New System.Windows.Forms.LinkLabel()
        Me.cmbOccupation = New AncestralSources.clsExtendedComboBox()
        Me.SuspendLayout()
        '
        'LabOccupation
        '
        Me.LabOccupation.Location = New System.Drawing.Point(5, 7)
        Me.LabOccupation.Name = "LabOccupation"
        Me.LabOccupation.Size = New System.Drawing.Size(113, 13)
        Me.LabOccupation.TabIndex = 6
        Me.LabOccupation.Text = "Individual Occupation:"
        '
        'lnkClear
        '
        Me.lnkClear.AutoSize = True
        Me.lnkClear.Location = New System.Drawing.Point(210, 7)
        Me.lnkClear.Name = "lnkClear"
        Me.lnkClear.Size = New System.Drawing.Size(31, 13)
        Me.lnkClear.TabIndex = 10
        Me.lnkClear.TabStop = True
        Me.lnkClear.Text = "Clear"
        '
        'cmbOccupation
        '
        Me.cmbOccupation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbOccupation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbOccupation.FormattingEnabled = True
        Me.cmbOccupation.Location = New System.Drawing.Point(5, 27)
        Me.cmbOccupation.Name = "cmbOccupation"
        Me.cmbOccupation.Size = New System.Drawing.Size(183, 21)
        Me.cmbOccupation.Sorted = True
        Me.cmbOccupation.TabIndex = 8
        '
        'ASOccupationControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lnkClear)
        Me.Controls.Add(Me.cmbOccupation)
        Me.Controls.Add(Me.LabOccupation)
        Me.Name = "ASOccupationControl"
        Me.Size = New System.Drawing.Size(251, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabOccupation As System.Windows.Forms.Label
    Friend WithEvents cmbOccupation As clsExtendedComboBox
    Friend WithEvents lnkClear As System.Windows.Forms.LinkLabel

End Class
