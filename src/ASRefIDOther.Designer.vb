<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASRefIDOther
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
        Me.lblOther = New System.Windows.Forms.Label()
        Me.lblReference = New System.Windows.Forms.Label()
        Me.lblIndex = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cmbType = New AncestralSources.clsExtendedComboBox()
        Me.txtIndex = New AncestralSources.clsExtendedTextBox()
        Me.TxtReference = New AncestralSources.clsExtendedTextBox()
        Me.TxtOtherInformation = New AncestralSources.clsExtendedTextBox()
        Me.SuspendLayout()
        '
        'lblOther
        '
        Me.lblOther.AutoSize = True
        Me.lblOther.Location = New System.Drawing.Point(4, 33)
        Me.lblOther.Name = "lblOther"
        Me.lblOther.Size = New System.Drawing.Size(57, 13)
        Me.lblOther.TabIndex = 12
        Me.lblOther.Text = "Other Info:"
        '
        'lblReference
        '
        Me.lblReference.AutoSize = True
        Me.lblReference.Location = New System.Drawing.Point(4, 9)
        Me.lblReference.Name = "lblReference"
        Me.lblReference.Size = New System.Drawing.Size(41, 13)
        Me.lblReference.TabIndex = 11
        Me.lblReference.Text = "Ref ID:"
        '
        'lblIndex
        '
        Me.lblIndex.AutoSize = True
        Me.lblIndex.Location = New System.Drawing.Point(216, 33)
        Me.lblIndex.Name = "lblIndex"
        Me.lblIndex.Size = New System.Drawing.Size(36, 13)
        Me.lblIndex.TabIndex = 15
        Me.lblIndex.Text = "Index:"
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(216, 9)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(52, 13)
        Me.lblType.TabIndex = 16
        Me.lblType.Text = "Sub-type:"
        '
        'cmbType
        '
        Me.cmbType.AutoComplete = False
        Me.cmbType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(270, 6)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(104, 21)
        Me.cmbType.TabIndex = 5
        '
        'txtIndex
        '
        Me.txtIndex.AllowAccents = True
        Me.txtIndex.Location = New System.Drawing.Point(258, 31)
        Me.txtIndex.Name = "txtIndex"
        Me.txtIndex.Size = New System.Drawing.Size(116, 20)
        Me.txtIndex.TabIndex = 10
        '
        'TxtReference
        '
        Me.TxtReference.AllowAccents = True
        Me.TxtReference.Location = New System.Drawing.Point(73, 6)
        Me.TxtReference.Name = "TxtReference"
        Me.TxtReference.Size = New System.Drawing.Size(137, 20)
        Me.TxtReference.TabIndex = 0
        '
        'TxtOtherInformation
        '
        Me.TxtOtherInformation.AllowAccents = True
        Me.TxtOtherInformation.Location = New System.Drawing.Point(73, 31)
        Me.TxtOtherInformation.Name = "TxtOtherInformation"
        Me.TxtOtherInformation.Size = New System.Drawing.Size(137, 20)
        Me.TxtOtherInformation.TabIndex = 1
        '
        'ASRefIDOther
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.txtIndex)
        Me.Controls.Add(Me.lblIndex)
        Me.Controls.Add(Me.TxtReference)
        Me.Controls.Add(Me.TxtOtherInformation)
        Me.Controls.Add(Me.lblOther)
        Me.Controls.Add(Me.lblReference)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ASRefIDOther"
        Me.Size = New System.Drawing.Size(383, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtReference As clsExtendedTextBox
    Friend WithEvents TxtOtherInformation As clsExtendedTextBox
    Friend WithEvents lblOther As System.Windows.Forms.Label
    Friend WithEvents lblReference As System.Windows.Forms.Label
    Friend WithEvents lblIndex As System.Windows.Forms.Label
    Friend WithEvents txtIndex As clsExtendedTextBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbType As clsExtendedComboBox

End Class
