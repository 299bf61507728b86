<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASBirthRegistrationPerson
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
        Me.radNone = New System.Windows.Forms.RadioButton()
        Me.radFather = New System.Windows.Forms.RadioButton()
        Me.radMother = New System.Windows.Forms.RadioButton()
        Me.radOther = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'radNone
        '
        Me.radNone.Checked = True
        Me.radNone.Location = New System.Drawing.Point(12, 6)
        Me.radNone.Name = "radNone"
        Me.radNone.Size = New System.Drawing.Size(194, 24)
        Me.radNone.TabIndex = 0
        Me.radNone.TabStop = True
        Me.radNone.Text = "Birth not registered"
        Me.radNone.UseVisualStyleBackColor = True
        '
        'radFather
        '
        Me.radFather.Location = New System.Drawing.Point(12, 29)
        Me.radFather.Name = "radFather"
        Me.radFather.Size = New System.Drawing.Size(194, 24)
        Me.radFather.TabIndex = 1
        Me.radFather.Text = "Birth registered by Father"
        Me.radFather.UseVisualStyleBackColor = True
        '
        'radMother
        '
        Me.radMother.Location = New System.Drawing.Point(12, 52)
        Me.radMother.Name = "radMother"
        Me.radMother.Size = New System.Drawing.Size(194, 24)
        Me.radMother.TabIndex = 2
        Me.radMother.Text = "Birth registered by Mother"
        Me.radMother.UseVisualStyleBackColor = True
        '
        'radOther
        '
        Me.radOther.Location = New System.Drawing.Point(12, 75)
        Me.radOther.Name = "radOther"
        Me.radOther.Size = New System.Drawing.Size(197, 24)
        Me.radOther.TabIndex = 3
        Me.radOther.Text = "Birth registered by other individual"
        Me.radOther.UseVisualStyleBackColor = True
        '
        'ASBirthRegistrationPerson
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.radOther)
        Me.Controls.Add(Me.radMother)
        Me.Controls.Add(Me.radFather)
        Me.Controls.Add(Me.radNone)
        Me.Name = "ASBirthRegistrationPerson"
        Me.Size = New System.Drawing.Size(209, 98)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents radNone As RadioButton
    Friend WithEvents radFather As RadioButton
    Friend WithEvents radMother As RadioButton
    Friend WithEvents radOther As RadioButton
End Class
