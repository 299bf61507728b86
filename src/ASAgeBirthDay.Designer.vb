<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASAgeBirthDay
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
        Me.LabAge = New System.Windows.Forms.Label()
        Me.labDob = New System.Windows.Forms.Label()
        Me.txtAge = New AncestralSources.clsExtendedTextBox()
        Me.txtDOB = New AncestralSources.clsExtendedTextBox()
        Me.lnkAge = New System.Windows.Forms.LinkLabel()
        Me.ErrEntryDate = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ErrEntryDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabAge
        '
        Me.LabAge.AutoSize = True
        Me.LabAge.Location = New System.Drawing.Point(5, 6)
        Me.LabAge.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabAge.Name = "LabAge"
        Me.LabAge.Size = New System.Drawing.Size(77, 13)
        Me.LabAge.TabIndex = 5
        Me.LabAge.Text = "Individual Age:"
        '
        'labDob
        '
        Me.labDob.AutoSize = True
        Me.labDob.Location = New System.Drawing.Point(5, 30)
        Me.labDob.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labDob.Name = "labDob"
        Me.labDob.Size = New System.Drawing.Size(69, 13)
        Me.labDob.TabIndex = 6
        Me.labDob.Text = "Date of Birth:"
        '
        'txtAge
        '
        Me.txtAge.AllowAccents = False
        Me.txtAge.Location = New System.Drawing.Point(103, 3)
        Me.txtAge.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAge.Name = "txtAge"
        Me.txtAge.Size = New System.Drawing.Size(77, 20)
        Me.txtAge.TabIndex = 0
        '
        'txtDOB
        '
        Me.txtDOB.AllowAccents = False
        Me.txtDOB.Location = New System.Drawing.Point(103, 27)
        Me.txtDOB.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDOB.Name = "txtDOB"
        Me.txtDOB.Size = New System.Drawing.Size(129, 20)
        Me.txtDOB.TabIndex = 2
        '
        'lnkAge
        '
        Me.lnkAge.AutoSize = True
        Me.lnkAge.Location = New System.Drawing.Point(186, 6)
        Me.lnkAge.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkAge.Name = "lnkAge"
        Me.lnkAge.Size = New System.Drawing.Size(34, 13)
        Me.lnkAge.TabIndex = 1
        Me.lnkAge.TabStop = True
        Me.lnkAge.Text = "Edit..."
        '
        'ErrEntryDate
        '
        Me.ErrEntryDate.ContainerControl = Me
        '
        'ASAgeBirthDay
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lnkAge)
        Me.Controls.Add(Me.txtDOB)
        Me.Controls.Add(Me.txtAge)
        Me.Controls.Add(Me.labDob)
        Me.Controls.Add(Me.LabAge)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ASAgeBirthDay"
        Me.Size = New System.Drawing.Size(251, 53)
        CType(Me.ErrEntryDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabAge As System.Windows.Forms.Label
    Friend WithEvents labDob As System.Windows.Forms.Label
    Friend WithEvents txtAge As clsExtendedTextBox
    Friend WithEvents txtDOB As clsExtendedTextBox
    Friend WithEvents lnkAge As System.Windows.Forms.LinkLabel
    Friend WithEvents ErrEntryDate As System.Windows.Forms.ErrorProvider

End Class
