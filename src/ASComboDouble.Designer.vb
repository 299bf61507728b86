Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ASComboDouble
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <DebuggerNonUserCode()>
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
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LabRole1Caption = New System.Windows.Forms.Label()
        Me.LabRole2Caption = New System.Windows.Forms.Label()
        Me.cmbRole1 = New clsExtendedComboBox()
        Me.cmbRole2 = New clsExtendedComboBox()
        Me.SuspendLayout()
        '
        'LabRole1Caption
        '
        Me.LabRole1Caption.AutoSize = True
        Me.LabRole1Caption.Location = New System.Drawing.Point(5, 6)
        Me.LabRole1Caption.Name = "LabRole1Caption"
        Me.LabRole1Caption.Size = New System.Drawing.Size(38, 13)
        Me.LabRole1Caption.TabIndex = 9
        Me.LabRole1Caption.Text = "Role1:"
        '
        'LabRole2Caption
        '
        Me.LabRole2Caption.AutoSize = True
        Me.LabRole2Caption.Location = New System.Drawing.Point(5, 30)
        Me.LabRole2Caption.Name = "LabRole2Caption"
        Me.LabRole2Caption.Size = New System.Drawing.Size(38, 13)
        Me.LabRole2Caption.TabIndex = 10
        Me.LabRole2Caption.Text = "Role2:"
        '
        'cmbRole1
        '
        Me.cmbRole1.AutoComplete = False
        Me.cmbRole1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbRole1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbRole1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbRole1.FormattingEnabled = True
        Me.cmbRole1.Location = New System.Drawing.Point(56, 3)
        Me.cmbRole1.Name = "cmbRole1"
        Me.cmbRole1.Size = New System.Drawing.Size(189, 21)
        Me.cmbRole1.TabIndex = 12
        '
        'cmbRole2
        '
        Me.cmbRole2.AutoComplete = False
        Me.cmbRole2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbRole2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbRole2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbRole2.FormattingEnabled = True
        Me.cmbRole2.Location = New System.Drawing.Point(56, 27)
        Me.cmbRole2.Name = "cmbRole2"
        Me.cmbRole2.Size = New System.Drawing.Size(189, 21)
        Me.cmbRole2.TabIndex = 13
        '
        'ASComboDouble
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cmbRole2)
        Me.Controls.Add(Me.cmbRole1)
        Me.Controls.Add(Me.LabRole2Caption)
        Me.Controls.Add(Me.LabRole1Caption)
        Me.Name = "ASComboDouble"
        Me.Size = New System.Drawing.Size(248, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabRole1Caption As Label
    Friend WithEvents LabRole2Caption As Label
    Friend WithEvents cmbRole1 As clsExtendedComboBox
    Friend WithEvents cmbRole2 As clsExtendedComboBox

End Class
