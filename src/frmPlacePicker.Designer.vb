<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlacePicker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlacePicker))
        Me.panPlace = New System.Windows.Forms.Panel()
        Me.lblPlaceCount = New System.Windows.Forms.Label()
        Me.chkPlaceContains = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstPlace = New System.Windows.Forms.ListBox()
        Me.txtPlace = New AncestralSources.clsExtendedTextBox()
        Me.panAddress = New System.Windows.Forms.Panel()
        Me.cmdChurchFlatButton = New AncestralSources.clsExtendedButton()
        Me.lblAddressCount = New System.Windows.Forms.Label()
        Me.chkAddressContains = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstAddress = New System.Windows.Forms.ListBox()
        Me.txtAddress = New AncestralSources.clsExtendedTextBox()
        Me.PanButtons = New System.Windows.Forms.Panel()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panPlace.SuspendLayout
        Me.panAddress.SuspendLayout
        Me.PanButtons.SuspendLayout
        Me.SuspendLayout
        '
        'panPlace
        '
        Me.panPlace.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
                    Or System.Windows.Forms.AnchorStyles.Bottom)  _
                    Or System.Windows.Forms.AnchorStyles.Left)  _
                    Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.panPlace.Controls.Add(Me.lblPlaceCount)
        Me.panPlace.Controls.Add(Me.chkPlaceContains)
        Me.panPlace.Controls.Add(Me.Label1)
        Me.panPlace.Controls.Add(Me.lstPlace)
        Me.panPlace.Controls.Add(Me.txtPlace)
        Me.panPlace.Location = New System.Drawing.Point(6, 10)
        Me.panPlace.Name = "panPlace"
        Me.panPlace.Size = New System.Drawing.Size(613, 189)
        Me.panPlace.TabIndex = 2
        '
        'lblPlaceCount
        '
        Me.lblPlaceCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lblPlaceCount.AutoSize = true
        Me.lblPlaceCount.Location = New System.Drawing.Point(533, 165)
        Me.lblPlaceCount.Name = "lblPlaceCount"
        Me.lblPlaceCount.Size = New System.Drawing.Size(34, 13)
        Me.lblPlaceCount.TabIndex = 12
        Me.lblPlaceCount.Text = "Place"
        Me.lblPlaceCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkPlaceContains
        '
        Me.chkPlaceContains.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkPlaceContains.AutoSize = true
        Me.chkPlaceContains.Location = New System.Drawing.Point(532, 18)
        Me.chkPlaceContains.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkPlaceContains.Name = "chkPlaceContains"
        Me.chkPlaceContains.Size = New System.Drawing.Size(67, 17)
        Me.chkPlaceContains.TabIndex = 10
        Me.chkPlaceContains.Text = "Contains"
        Me.ToolTip1.SetToolTip(Me.chkPlaceContains, resources.GetString("chkPlaceContains.ToolTip"))
        Me.chkPlaceContains.UseVisualStyleBackColor = true
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(14, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Place:"
        '
        'lstPlace
        '
        Me.lstPlace.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
                    Or System.Windows.Forms.AnchorStyles.Bottom)  _
                    Or System.Windows.Forms.AnchorStyles.Left)  _
                    Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lstPlace.FormattingEnabled = true
        Me.lstPlace.Location = New System.Drawing.Point(81, 39)
        Me.lstPlace.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lstPlace.Name = "lstPlace"
        Me.lstPlace.Size = New System.Drawing.Size(484, 108)
        Me.lstPlace.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.lstPlace, "Select a place from this list")
        '
        'txtPlace
        '
        Me.txtPlace.AllowAccents = true
        Me.txtPlace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top  _
                    Or System.Windows.Forms.AnchorStyles.Left)  _
                    Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtPlace.Location = New System.Drawing.Point(65, 16)
        Me.txtPlace.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtPlace.Name = "txtPlace"
        Me.txtPlace.Size = New System.Drawing.Size(462, 20)
        Me.txtPlace.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtPlace, "Enter the place to be searched for - how this operates"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"will depend on whether the Contains check box is selected.")
        '
        'panAddress
        '
        Me.panAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom  _
                    Or System.Windows.Forms.AnchorStyles.Left)  _
                    Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.panAddress.Controls.Add(Me.cmdChurchFlatButton)
        Me.panAddress.Controls.Add(Me.lblAddressCount)
        Me.panAddress.Controls.Add(Me.chkAddressContains)
        Me.panAddress.Controls.Add(Me.Label2)
        Me.panAddress.Controls.Add(Me.lstAddress)
        Me.panAddress.Controls.Add(Me.txtAddress)
        Me.panAddress.Location = New System.Drawing.Point(6, 212)
        Me.panAddress.Name = "panAddress"
        Me.panAddress.Size = New System.Drawing.Size(613, 176)
        Me.panAddress.TabIndex = 4
        Me.panAddress.TabStop = true
        '
        'cmdChurchFlatButton
        '
        Me.cmdChurchFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdChurchFlatButton.BackgroundImage = My.Resources.ASResources.smallchurch32x32
        Me.cmdChurchFlatButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdChurchFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdChurchFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChurchFlatButton.Location = New System.Drawing.Point(495, 11)
        Me.cmdChurchFlatButton.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdChurchFlatButton.Name = "cmdChurchFlatButton"
        Me.cmdChurchFlatButton.Size = New System.Drawing.Size(20, 20)
        Me.cmdChurchFlatButton.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.cmdChurchFlatButton, "If the church button is selected then the addresses displayed"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"will only be those that appear in baptism, marriage, bur"& _
        "ial and cremation records.")
        Me.cmdChurchFlatButton.UseVisualStyleBackColor = true
        '
        'lblAddressCount
        '
        Me.lblAddressCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lblAddressCount.AutoSize = true
        Me.lblAddressCount.Location = New System.Drawing.Point(521, 157)
        Me.lblAddressCount.Name = "lblAddressCount"
        Me.lblAddressCount.Size = New System.Drawing.Size(45, 13)
        Me.lblAddressCount.TabIndex = 16
        Me.lblAddressCount.Text = "Address"
        Me.lblAddressCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAddressContains
        '
        Me.chkAddressContains.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkAddressContains.AutoSize = true
        Me.chkAddressContains.Location = New System.Drawing.Point(532, 14)
        Me.chkAddressContains.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkAddressContains.Name = "chkAddressContains"
        Me.chkAddressContains.Size = New System.Drawing.Size(67, 17)
        Me.chkAddressContains.TabIndex = 30
        Me.chkAddressContains.Text = "Contains"
        Me.ToolTip1.SetToolTip(Me.chkAddressContains, resources.GetString("chkAddressContains.ToolTip"))
        Me.chkAddressContains.UseVisualStyleBackColor = true
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(14, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Address:"
        '
        'lstAddress
        '
        Me.lstAddress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
                    Or System.Windows.Forms.AnchorStyles.Bottom)  _
                    Or System.Windows.Forms.AnchorStyles.Left)  _
                    Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lstAddress.FormattingEnabled = true
        Me.lstAddress.Location = New System.Drawing.Point(81, 33)
        Me.lstAddress.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lstAddress.Name = "lstAddress"
        Me.lstAddress.Size = New System.Drawing.Size(484, 108)
        Me.lstAddress.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.lstAddress, "Optionally select an address from the list of addresses within"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"the selected place (if there are any).")
        '
        'txtAddress
        '
        Me.txtAddress.AllowAccents = true
        Me.txtAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top  _
                    Or System.Windows.Forms.AnchorStyles.Left)  _
                    Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtAddress.Location = New System.Drawing.Point(65, 11)
        Me.txtAddress.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(423, 20)
        Me.txtAddress.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtAddress, "Enter the address to be searched for within the selected place - how this operates"& _
        Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"will depend on whether the Contains check box is selected.")
        '
        'PanButtons
        '
        Me.PanButtons.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PanButtons.Controls.Add(Me.cmdCancel)
        Me.PanButtons.Controls.Add(Me.cmdOK)
        Me.PanButtons.Location = New System.Drawing.Point(219, 400)
        Me.PanButtons.Name = "PanButtons"
        Me.PanButtons.Size = New System.Drawing.Size(191, 31)
        Me.PanButtons.TabIndex = 6
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(106, 4)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = true
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = false
        Me.cmdOK.Location = New System.Drawing.Point(13, 4)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.cmdOK, "Click OK to confirm the place and (optional) address selected.")
        Me.cmdOK.UseVisualStyleBackColor = true
        '
        'frmPlacePicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 440)
        Me.Controls.Add(Me.PanButtons)
        Me.Controls.Add(Me.panAddress)
        Me.Controls.Add(Me.panPlace)
        Me.KeyPreview = true
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.MinimumSize = New System.Drawing.Size(642, 479)
        Me.Name = "frmPlacePicker"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Place and Address Picker"
        Me.panPlace.ResumeLayout(false)
        Me.panPlace.PerformLayout
        Me.panAddress.ResumeLayout(false)
        Me.panAddress.PerformLayout
        Me.PanButtons.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents panPlace As Panel
    Friend WithEvents panAddress As Panel
    Friend WithEvents chkPlaceContains As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lstPlace As ListBox
    Friend WithEvents txtPlace As clsExtendedTextBox
    Friend WithEvents chkAddressContains As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lstAddress As ListBox
    Friend WithEvents txtAddress As clsExtendedTextBox
    Friend WithEvents lblPlaceCount As Label
    Friend WithEvents lblAddressCount As Label
    Friend WithEvents PanButtons As Panel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdOK As clsExtendedButton
    Friend WithEvents cmdChurchFlatButton As clsExtendedButton
End Class
