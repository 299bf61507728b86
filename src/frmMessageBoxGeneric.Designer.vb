<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessageBoxGeneric
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        cmd0 = New clsExtendedButton()
        cmd1 = New clsExtendedButton()
        cmd2 = New clsExtendedButton()
        LabCaption = New System.Windows.Forms.Label()
        ChkAgree = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        ' 
        ' cmd0
        ' 
        cmd0.Location = New System.Drawing.Point(391, 143)
        cmd0.Name = "cmd0"
        cmd0.Size = New System.Drawing.Size(75, 23)
        cmd0.TabIndex = 0
        cmd0.UseVisualStyleBackColor = True
        ' 
        ' cmd1
        ' 
        cmd1.Location = New System.Drawing.Point(310, 143)
        cmd1.Name = "cmd1"
        cmd1.Size = New System.Drawing.Size(75, 23)
        cmd1.TabIndex = 1
        cmd1.UseVisualStyleBackColor = True
        ' 
        ' cmd2
        ' 
        cmd2.Location = New System.Drawing.Point(229, 143)
        cmd2.Name = "cmd2"
        cmd2.Size = New System.Drawing.Size(75, 23)
        cmd2.TabIndex = 2
        cmd2.UseVisualStyleBackColor = True
        ' 
        ' LabCaption
        ' 
        LabCaption.AutoSize = True
        LabCaption.Location = New System.Drawing.Point(12, 9)
        LabCaption.MaximumSize = New System.Drawing.Size(451, 79)
        LabCaption.Name = "LabCaption"
        LabCaption.Size = New System.Drawing.Size(39, 13)
        LabCaption.TabIndex = 3
        LabCaption.Text = "Label1"
        ' 
        ' ChkAgree
        ' 
        ChkAgree.Location = New System.Drawing.Point(12, 71)
        ChkAgree.Name = "ChkAgree"
        ChkAgree.Size = New System.Drawing.Size(451, 67)
        ChkAgree.TabIndex = 4
        ChkAgree.UseVisualStyleBackColor = True
        ' 
        ' frmMessageBoxGeneric
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(472, 172)
        Controls.Add(LabCaption)
        Controls.Add(cmd2)
        Controls.Add(cmd1)
        Controls.Add(cmd0)
        Controls.Add(ChkAgree)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmMessageBoxGeneric"
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "Ancestral Sources"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabCaption As System.Windows.Forms.Label
    Friend WithEvents ChkAgree As System.Windows.Forms.CheckBox
    Friend WithEvents cmd0 As clsExtendedButton
    Friend WithEvents cmd1 As clsExtendedButton
    Friend WithEvents cmd2 As clsExtendedButton
End Class
