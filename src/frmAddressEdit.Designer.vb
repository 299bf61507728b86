<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddressEdit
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
        Me.LabTitle = New System.Windows.Forms.Label()
        Me.txtAddress = New AncestralSources.clsExtendedTextBox()
        Me.PanControls = New System.Windows.Forms.Panel()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanMain.SuspendLayout()
        Me.PanControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.LabTitle)
        Me.PanMain.Controls.Add(Me.txtAddress)
        Me.PanMain.Location = New System.Drawing.Point(2, 4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(361, 154)
        Me.PanMain.TabIndex = 0
        '
        'LabTitle
        '
        Me.LabTitle.AutoSize = True
        Me.LabTitle.Location = New System.Drawing.Point(8, 11)
        Me.LabTitle.Name = "LabTitle"
        Me.LabTitle.Size = New System.Drawing.Size(190, 13)
        Me.LabTitle.TabIndex = 1
        Me.LabTitle.Text = "Enter the address, one line per row:"
        '
        'txtAddress
        '
        Me.txtAddress.AcceptsReturn = True
        Me.txtAddress.Location = New System.Drawing.Point(11, 31)
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAddress.Size = New System.Drawing.Size(343, 114)
        Me.txtAddress.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtAddress, "Each row becomes one line of the address")
        '
        'PanControls
        '
        Me.PanControls.Controls.Add(Me.cmdCancel)
        Me.PanControls.Controls.Add(Me.cmdOK)
        Me.PanControls.Location = New System.Drawing.Point(2, 164)
        Me.PanControls.Name = "PanControls"
        Me.PanControls.Size = New System.Drawing.Size(361, 32)
        Me.PanControls.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(183, 5)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Keep the address as it was")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(101, 5)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.cmdOK, "Use the edited address")
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'frmAddressEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(367, 200)
        Me.Controls.Add(Me.PanControls)
        Me.Controls.Add(Me.PanMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddressEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Edit Address"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.PanControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents LabTitle As System.Windows.Forms.Label
    Friend WithEvents txtAddress As clsExtendedTextBox
    Friend WithEvents PanControls As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
