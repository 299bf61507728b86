<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNameChange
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
		Me.components = New System.ComponentModel.Container()
		Me.PanMain = New System.Windows.Forms.Panel()
		Me.LabID = New System.Windows.Forms.Label()
		Me.LabTitle = New System.Windows.Forms.Label()
		Me.txtname = New AncestralSources.clsExtendedTextBox()
		Me.PanControls = New System.Windows.Forms.Panel()
        Me.cmdCancel = New clsExtendedButton()
        Me.cmdOK = New clsExtendedButton()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.PanMain.SuspendLayout()
		Me.PanControls.SuspendLayout()
		Me.SuspendLayout()
		'
		'PanMain
		'
		Me.PanMain.Controls.Add(Me.LabID)
		Me.PanMain.Controls.Add(Me.LabTitle)
		Me.PanMain.Controls.Add(Me.txtname)
		Me.PanMain.Location = New System.Drawing.Point(2, 4)
		Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
		Me.PanMain.Name = "PanMain"
		Me.PanMain.Size = New System.Drawing.Size(361, 94)
		Me.PanMain.TabIndex = 2
		'
		'LabID
		'
		Me.LabID.AutoSize = True
		Me.LabID.Location = New System.Drawing.Point(73, 33)
		Me.LabID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabID.Name = "LabID"
		Me.LabID.Size = New System.Drawing.Size(0, 13)
		Me.LabID.TabIndex = 5
		'
		'LabTitle
		'
		Me.LabTitle.AutoSize = True
		Me.LabTitle.Location = New System.Drawing.Point(8, 11)
		Me.LabTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabTitle.Name = "LabTitle"
		Me.LabTitle.Size = New System.Drawing.Size(152, 13)
		Me.LabTitle.TabIndex = 3
		Me.LabTitle.Text = "Enter new name for individual: "
		'
		'txtname
		'
		Me.txtname.Location = New System.Drawing.Point(11, 49)
		Me.txtname.Margin = New System.Windows.Forms.Padding(4)
		Me.txtname.MaxLength = 200
		Me.txtname.Name = "txtname"
		Me.txtname.Size = New System.Drawing.Size(343, 20)
		Me.txtname.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.txtname, "Enter the new name for the individual here")
		'
		'PanControls
		'
		Me.PanControls.Controls.Add(Me.cmdCancel)
		Me.PanControls.Controls.Add(Me.cmdOK)
		Me.PanControls.Location = New System.Drawing.Point(2, 104)
		Me.PanControls.Margin = New System.Windows.Forms.Padding(4)
		Me.PanControls.Name = "PanControls"
		Me.PanControls.Size = New System.Drawing.Size(361, 32)
		Me.PanControls.TabIndex = 5
		'
		'cmdCancel
		'
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(183, 5)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
		Me.cmdCancel.TabIndex = 2
		Me.cmdCancel.Text = "&Cancel"
		Me.ToolTip1.SetToolTip(Me.cmdCancel, "Do not change the individual's name")
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(101, 5)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(76, 23)
		Me.cmdOK.TabIndex = 1
		Me.cmdOK.Text = "&OK"
		Me.ToolTip1.SetToolTip(Me.cmdOK, "Confirm the new name change")
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'ToolTip1
		'
		Me.ToolTip1.AutoPopDelay = 20000
		Me.ToolTip1.InitialDelay = 500
		Me.ToolTip1.ReshowDelay = 100
		'
		'frmNameChange
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(367, 144)
		Me.Controls.Add(Me.PanControls)
		Me.Controls.Add(Me.PanMain)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmNameChange"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Ancestral Sources - Name Change"
		Me.PanMain.ResumeLayout(False)
		Me.PanMain.PerformLayout()
		Me.PanControls.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents PanMain As System.Windows.Forms.Panel
	Friend WithEvents LabID As System.Windows.Forms.Label
	Friend WithEvents LabTitle As System.Windows.Forms.Label
	Friend WithEvents txtname As clsExtendedTextBox
    Friend WithEvents PanControls As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
