<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASDateDouble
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
        Me.LabDate1 = New System.Windows.Forms.Label()
        Me.ErrEntryDate1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.labDate2 = New System.Windows.Forms.Label()
        Me.ErrEntryDate2 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txtDate2 = New clsExtendedTextBox()
        Me.txtDate1 = New clsExtendedTextBox()
        CType(Me.ErrEntryDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrEntryDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabDate1
        '
        Me.LabDate1.AutoSize = True
        Me.LabDate1.Location = New System.Drawing.Point(5, 6)
        Me.LabDate1.Name = "LabDate1"
        Me.LabDate1.Size = New System.Drawing.Size(65, 13)
        Me.LabDate1.TabIndex = 1
        Me.LabDate1.Text = "Death Date:"
        '
        'ErrEntryDate1
        '
        Me.ErrEntryDate1.ContainerControl = Me
        '
        'labDate2
        '
        Me.labDate2.AutoSize = True
        Me.labDate2.Location = New System.Drawing.Point(5, 30)
        Me.labDate2.Name = "labDate2"
        Me.labDate2.Size = New System.Drawing.Size(65, 13)
        Me.labDate2.TabIndex = 10
        Me.labDate2.Text = "Death Date:"
        '
        'ErrEntryDate2
        '
        Me.ErrEntryDate2.ContainerControl = Me
        '
        'txtDate2
        '
        Me.txtDate2.AllowAccents = False
        Me.txtDate2.Location = New System.Drawing.Point(75, 27)
        Me.txtDate2.Name = "txtDate2"
        Me.txtDate2.Size = New System.Drawing.Size(145, 20)
        Me.txtDate2.TabIndex = 11
        '
        'txtDate1
        '
        Me.txtDate1.AllowAccents = False
        Me.txtDate1.Location = New System.Drawing.Point(75, 3)
        Me.txtDate1.Name = "txtDate1"
        Me.txtDate1.Size = New System.Drawing.Size(145, 20)
        Me.txtDate1.TabIndex = 2
        '
        'ASDateDouble
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.txtDate2)
        Me.Controls.Add(Me.labDate2)
        Me.Controls.Add(Me.txtDate1)
        Me.Controls.Add(Me.LabDate1)
        Me.Name = "ASDateDouble"
        Me.Size = New System.Drawing.Size(248, 53)
        CType(Me.ErrEntryDate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrEntryDate2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabDate1 As Label
    Friend WithEvents txtDate1 As clsExtendedTextBox
    Friend WithEvents ErrEntryDate1 As ErrorProvider
    Friend WithEvents txtDate2 As clsExtendedTextBox
    Friend WithEvents labDate2 As Label
    Friend WithEvents ErrEntryDate2 As ErrorProvider
End Class
