<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageCopy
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
            Me.PanMain = New System.Windows.Forms.Panel()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.ddlDestination = New AncestralSources.clsExtendedComboBox()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.Panel2 = New System.Windows.Forms.Panel()
            Me.chkRememberSetting = New System.Windows.Forms.CheckBox()
            Me.cmdCancel = New AncestralSources.clsExtendedButton()
            Me.cmdNo = New AncestralSources.clsExtendedButton()
            Me.cmdYes = New AncestralSources.clsExtendedButton()
            Me.FolCopy = New System.Windows.Forms.FolderBrowserDialog()
            Me.PanMain.SuspendLayout()
            Me.Panel2.SuspendLayout()
            Me.SuspendLayout()
            '
            'PanMain
            '
            Me.PanMain.Controls.Add(Me.Label2)
            Me.PanMain.Controls.Add(Me.ddlDestination)
            Me.PanMain.Controls.Add(Me.Label1)
            Me.PanMain.Location = New System.Drawing.Point(13, 13)
            Me.PanMain.Name = "PanMain"
            Me.PanMain.Size = New System.Drawing.Size(436, 116)
            Me.PanMain.TabIndex = 0
            '
            'Label2
            '
            Me.Label2.AutoSize = True
            Me.Label2.Location = New System.Drawing.Point(14, 80)
            Me.Label2.Name = "Label2"
            Me.Label2.Size = New System.Drawing.Size(140, 13)
            Me.Label2.TabIndex = 2
            Me.Label2.Text = "Destination folder if copying:"
            '
            'ddlDestination
            '
            Me.ddlDestination.AutoComplete = False
            Me.ddlDestination.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.ddlDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ddlDestination.FormattingEnabled = True
            Me.ddlDestination.Items.AddRange(New Object() {"Default location (Project media folder root)", "Choose folder after clicking 'Yes'"})
            Me.ddlDestination.Location = New System.Drawing.Point(180, 77)
            Me.ddlDestination.Name = "ddlDestination"
            Me.ddlDestination.Size = New System.Drawing.Size(247, 21)
            Me.ddlDestination.TabIndex = 0
            '
            'Label1
            '
            Me.Label1.Location = New System.Drawing.Point(14, 16)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(413, 56)
            Me.Label1.TabIndex = 0
            Me.Label1.Text = "Do you want to copy the selected image into your project folder (recommended)? Th" &
    "is copy will be made when the current entry/source is saved." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
            '
            'Panel2
            '
            Me.Panel2.Controls.Add(Me.chkRememberSetting)
            Me.Panel2.Controls.Add(Me.cmdCancel)
            Me.Panel2.Controls.Add(Me.cmdNo)
            Me.Panel2.Controls.Add(Me.cmdYes)
            Me.Panel2.Location = New System.Drawing.Point(13, 135)
            Me.Panel2.Name = "Panel2"
            Me.Panel2.Size = New System.Drawing.Size(436, 63)
            Me.Panel2.TabIndex = 1
            '
            'chkRememberSetting
            '
            Me.chkRememberSetting.AutoSize = True
            Me.chkRememberSetting.Location = New System.Drawing.Point(63, 40)
            Me.chkRememberSetting.Name = "chkRememberSetting"
            Me.chkRememberSetting.Size = New System.Drawing.Size(311, 17)
            Me.chkRememberSetting.TabIndex = 4
            Me.chkRememberSetting.Text = "Remember my response for this project and do not ask again"
            Me.chkRememberSetting.UseVisualStyleBackColor = True
            '
            'cmdCancel
            '
            Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.cmdCancel.Location = New System.Drawing.Point(262, 8)
            Me.cmdCancel.Name = "cmdCancel"
            Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
            Me.cmdCancel.TabIndex = 3
            Me.cmdCancel.Text = "&Cancel"
            Me.cmdCancel.UseVisualStyleBackColor = True
            '
            'cmdNo
            '
            Me.cmdNo.Location = New System.Drawing.Point(181, 8)
            Me.cmdNo.Name = "cmdNo"
            Me.cmdNo.Size = New System.Drawing.Size(75, 23)
            Me.cmdNo.TabIndex = 2
            Me.cmdNo.Text = "&No"
            Me.cmdNo.UseVisualStyleBackColor = True
            '
            'cmdYes
            '
            Me.cmdYes.Location = New System.Drawing.Point(100, 8)
            Me.cmdYes.Name = "cmdYes"
            Me.cmdYes.Size = New System.Drawing.Size(75, 23)
            Me.cmdYes.TabIndex = 1
            Me.cmdYes.Text = "&Yes"
            Me.cmdYes.UseVisualStyleBackColor = True
            '
            'frmImageCopy
            '
            Me.AcceptButton = Me.cmdYes
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.cmdCancel
            Me.ClientSize = New System.Drawing.Size(460, 210)
            Me.Controls.Add(Me.Panel2)
            Me.Controls.Add(Me.PanMain)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmImageCopy"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Ancestral Sources - Copy Image File?"
            Me.PanMain.ResumeLayout(False)
            Me.PanMain.PerformLayout()
            Me.Panel2.ResumeLayout(False)
            Me.Panel2.PerformLayout()
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents PanMain As Panel
        Friend WithEvents Label1 As Label
        Friend WithEvents ddlDestination As clsExtendedComboBox
        Friend WithEvents Label2 As Label
        Friend WithEvents Panel2 As Panel
        Friend WithEvents FolCopy As FolderBrowserDialog
        Friend WithEvents chkRememberSetting As CheckBox
        Friend WithEvents cmdNo As clsExtendedButton
        Friend WithEvents cmdYes As clsExtendedButton
        Friend WithEvents cmdCancel As clsExtendedButton
    End Class
