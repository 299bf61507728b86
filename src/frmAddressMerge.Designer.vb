<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddressMerge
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
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddressMerge))
        panPlace = New Panel()
        lblPlaceCount = New Label()
        chkPlaceContains = New CheckBox()
        Label1 = New Label()
        lstPlace = New ListBox()
        txtPlace = New clsExtendedTextBox()
        panAddress = New Panel()
        cmdMerge = New clsExtendedButton()
        cmdClear = New clsExtendedButton()
        cmdRemove = New clsExtendedButton()
        cmdSet = New clsExtendedButton()
        cmdAdd = New clsExtendedButton()
        lstMerge = New ListBox()
        Label3 = New Label()
        txtMergeAddress = New clsExtendedTextBox()
        cmdChurchFlatButton = New clsExtendedButton()
        lblAddressCount = New Label()
        chkAddressContains = New CheckBox()
        Label2 = New Label()
        lstAddress = New ListBox()
        txtAddress = New clsExtendedTextBox()
        PanButtons = New Panel()
        cmdCancel = New clsExtendedButton()
        cmdOK = New clsExtendedButton()
        ToolTip1 = New ToolTip(components)
        cmdHelp = New clsExtendedButton()
        panPlace.SuspendLayout()
        panAddress.SuspendLayout()
        PanButtons.SuspendLayout()
        SuspendLayout()
        ' 
        ' panPlace
        ' 
        panPlace.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        panPlace.Controls.Add(lblPlaceCount)
        panPlace.Controls.Add(chkPlaceContains)
        panPlace.Controls.Add(Label1)
        panPlace.Controls.Add(lstPlace)
        panPlace.Controls.Add(txtPlace)
        panPlace.Location = New Point(6, 10)
        panPlace.Name = "panPlace"
        panPlace.Size = New Size(613, 151)
        panPlace.TabIndex = 2
        ' 
        ' lblPlaceCount
        ' 
        lblPlaceCount.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        lblPlaceCount.AutoSize = True
        lblPlaceCount.Location = New Point(533, 130)
        lblPlaceCount.Name = "lblPlaceCount"
        lblPlaceCount.Size = New Size(34, 13)
        lblPlaceCount.TabIndex = 12
        lblPlaceCount.Text = "Place"
        lblPlaceCount.TextAlign = ContentAlignment.TopRight
        ' 
        ' chkPlaceContains
        ' 
        chkPlaceContains.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        chkPlaceContains.AutoSize = True
        chkPlaceContains.Location = New Point(532, 18)
        chkPlaceContains.Margin = New Padding(3, 2, 3, 2)
        chkPlaceContains.Name = "chkPlaceContains"
        chkPlaceContains.Size = New Size(67, 17)
        chkPlaceContains.TabIndex = 10
        chkPlaceContains.Text = "Contains"
        ToolTip1.SetToolTip(chkPlaceContains, resources.GetString("chkPlaceContains.ToolTip"))
        chkPlaceContains.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(14, 19)
        Label1.Name = "Label1"
        Label1.Size = New Size(37, 13)
        Label1.TabIndex = 10
        Label1.Text = "Place:"
        ' 
        ' lstPlace
        ' 
        lstPlace.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lstPlace.FormattingEnabled = True
        lstPlace.Location = New Point(81, 39)
        lstPlace.Margin = New Padding(3, 2, 3, 2)
        lstPlace.Name = "lstPlace"
        lstPlace.Size = New Size(484, 82)
        lstPlace.TabIndex = 30
        ToolTip1.SetToolTip(lstPlace, "Select a place from this list")
        ' 
        ' txtPlace
        ' 
        txtPlace.AllowAccents = True
        txtPlace.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtPlace.Location = New Point(65, 16)
        txtPlace.Margin = New Padding(3, 2, 3, 2)
        txtPlace.Name = "txtPlace"
        txtPlace.Size = New Size(462, 20)
        txtPlace.TabIndex = 0
        ToolTip1.SetToolTip(txtPlace, "Enter the place to be searched for - how this operates" & vbCrLf & "will depend on whether the Contains check box is selected.")
        ' 
        ' panAddress
        ' 
        panAddress.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        panAddress.Controls.Add(cmdMerge)
        panAddress.Controls.Add(cmdClear)
        panAddress.Controls.Add(cmdRemove)
        panAddress.Controls.Add(cmdSet)
        panAddress.Controls.Add(cmdAdd)
        panAddress.Controls.Add(lstMerge)
        panAddress.Controls.Add(Label3)
        panAddress.Controls.Add(txtMergeAddress)
        panAddress.Controls.Add(cmdChurchFlatButton)
        panAddress.Controls.Add(lblAddressCount)
        panAddress.Controls.Add(chkAddressContains)
        panAddress.Controls.Add(Label2)
        panAddress.Controls.Add(lstAddress)
        panAddress.Controls.Add(txtAddress)
        panAddress.Location = New Point(6, 167)
        panAddress.Name = "panAddress"
        panAddress.Size = New Size(613, 287)
        panAddress.TabIndex = 4
        panAddress.TabStop = True
        ' 
        ' cmdMerge
        ' 
        cmdMerge.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdMerge.Location = New Point(524, 250)
        cmdMerge.Name = "cmdMerge"
        cmdMerge.Size = New Size(86, 23)
        cmdMerge.TabIndex = 48
        cmdMerge.Text = "Merge"
        ToolTip1.SetToolTip(cmdMerge, "All the addresses in the merge list will be renamed" & vbCrLf & "to have the new merge address.")
        cmdMerge.UseVisualStyleBackColor = True
        ' 
        ' cmdClear
        ' 
        cmdClear.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdClear.Location = New Point(524, 221)
        cmdClear.Name = "cmdClear"
        cmdClear.Size = New Size(86, 23)
        cmdClear.TabIndex = 47
        cmdClear.Text = "Clear List"
        ToolTip1.SetToolTip(cmdClear, "Clears the merge list.")
        cmdClear.UseVisualStyleBackColor = True
        ' 
        ' cmdRemove
        ' 
        cmdRemove.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdRemove.Location = New Point(524, 192)
        cmdRemove.Name = "cmdRemove"
        cmdRemove.Size = New Size(86, 23)
        cmdRemove.TabIndex = 46
        cmdRemove.Text = "Remove"
        ToolTip1.SetToolTip(cmdRemove, "The address selected in the merge list will be removed")
        cmdRemove.UseVisualStyleBackColor = True
        ' 
        ' cmdSet
        ' 
        cmdSet.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdSet.Location = New Point(524, 165)
        cmdSet.Name = "cmdSet"
        cmdSet.Size = New Size(86, 23)
        cmdSet.TabIndex = 45
        cmdSet.Text = "Set as New"
        ToolTip1.SetToolTip(cmdSet, "The selected address in the merge list will be entered" & vbCrLf & "into the New Merge Address text box.")
        cmdSet.UseVisualStyleBackColor = True
        ' 
        ' cmdAdd
        ' 
        cmdAdd.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdAdd.Location = New Point(524, 79)
        cmdAdd.Name = "cmdAdd"
        cmdAdd.Size = New Size(86, 23)
        cmdAdd.TabIndex = 44
        cmdAdd.Text = "Add to List"
        ToolTip1.SetToolTip(cmdAdd, "Add the selected address to the Merge list below.")
        cmdAdd.UseVisualStyleBackColor = True
        ' 
        ' lstMerge
        ' 
        lstMerge.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lstMerge.FormattingEnabled = True
        lstMerge.Location = New Point(83, 165)
        lstMerge.Margin = New Padding(3, 2, 3, 2)
        lstMerge.Name = "lstMerge"
        lstMerge.Size = New Size(432, 108)
        lstMerge.TabIndex = 43
        ToolTip1.SetToolTip(lstMerge, "Addresses in this list, for the selected place, will be renamed" & vbCrLf & "to the New Merge Address entered above.")
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(14, 135)
        Label3.Name = "Label3"
        Label3.Size = New Size(106, 13)
        Label3.TabIndex = 42
        Label3.Text = "New Merge Address:"
        ' 
        ' txtMergeAddress
        ' 
        txtMergeAddress.AllowAccents = True
        txtMergeAddress.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtMergeAddress.Location = New Point(126, 132)
        txtMergeAddress.Margin = New Padding(3, 2, 3, 2)
        txtMergeAddress.Name = "txtMergeAddress"
        txtMergeAddress.Size = New Size(389, 20)
        txtMergeAddress.TabIndex = 41
        ToolTip1.SetToolTip(txtMergeAddress, "All the addresses in the merge list below will be renamed" & vbCrLf & "to the value entered here.")
        ' 
        ' cmdChurchFlatButton
        ' 
        cmdChurchFlatButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdChurchFlatButton.BackgroundImage = My.Resources.ASResources.smallchurch32x32
        cmdChurchFlatButton.BackgroundImageLayout = ImageLayout.Stretch
        cmdChurchFlatButton.FlatAppearance.BorderSize = 0
        cmdChurchFlatButton.FlatStyle = FlatStyle.Flat
        cmdChurchFlatButton.Location = New Point(495, 11)
        cmdChurchFlatButton.Margin = New Padding(0)
        cmdChurchFlatButton.Name = "cmdChurchFlatButton"
        cmdChurchFlatButton.Size = New Size(20, 20)
        cmdChurchFlatButton.TabIndex = 20
        ToolTip1.SetToolTip(cmdChurchFlatButton, "If the church button is selected then the addresses displayed" & vbCrLf & "will only be those that appear in baptism, marriage, burial and cremation records")
        cmdChurchFlatButton.UseVisualStyleBackColor = True
        ' 
        ' lblAddressCount
        ' 
        lblAddressCount.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        lblAddressCount.AutoSize = True
        lblAddressCount.Location = New Point(443, 104)
        lblAddressCount.Name = "lblAddressCount"
        lblAddressCount.Size = New Size(45, 13)
        lblAddressCount.TabIndex = 16
        lblAddressCount.Text = "Address"
        lblAddressCount.TextAlign = ContentAlignment.TopRight
        ' 
        ' chkAddressContains
        ' 
        chkAddressContains.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        chkAddressContains.AutoSize = True
        chkAddressContains.Location = New Point(532, 14)
        chkAddressContains.Margin = New Padding(3, 2, 3, 2)
        chkAddressContains.Name = "chkAddressContains"
        chkAddressContains.Size = New Size(67, 17)
        chkAddressContains.TabIndex = 30
        chkAddressContains.Text = "Contains"
        ToolTip1.SetToolTip(chkAddressContains, resources.GetString("chkAddressContains.ToolTip"))
        chkAddressContains.UseVisualStyleBackColor = True
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(14, 13)
        Label2.Name = "Label2"
        Label2.Size = New Size(48, 13)
        Label2.TabIndex = 13
        Label2.Text = "Address:"
        ' 
        ' lstAddress
        ' 
        lstAddress.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lstAddress.FormattingEnabled = True
        lstAddress.Location = New Point(81, 33)
        lstAddress.Margin = New Padding(3, 2, 3, 2)
        lstAddress.Name = "lstAddress"
        lstAddress.Size = New Size(437, 69)
        lstAddress.TabIndex = 40
        ToolTip1.SetToolTip(lstAddress, "Optionally select an address from the list of addresses within" & vbCrLf & "the selected place (if there are any)." & vbCrLf)
        ' 
        ' txtAddress
        ' 
        txtAddress.AllowAccents = True
        txtAddress.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtAddress.Location = New Point(65, 11)
        txtAddress.Margin = New Padding(3, 2, 3, 2)
        txtAddress.Name = "txtAddress"
        txtAddress.Size = New Size(423, 20)
        txtAddress.TabIndex = 10
        ' 
        ' PanButtons
        ' 
        PanButtons.Anchor = AnchorStyles.Bottom
        PanButtons.Controls.Add(cmdHelp)
        PanButtons.Controls.Add(cmdCancel)
        PanButtons.Controls.Add(cmdOK)
        PanButtons.Location = New Point(168, 460)
        PanButtons.Name = "PanButtons"
        PanButtons.Size = New Size(293, 31)
        PanButtons.TabIndex = 6
        ' 
        ' cmdCancel
        ' 
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.Location = New Point(106, 4)
        cmdCancel.Margin = New Padding(4)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.Size = New Size(76, 23)
        cmdCancel.TabIndex = 20
        cmdCancel.Text = "&Cancel"
        ToolTip1.SetToolTip(cmdCancel, "Any merged addresses that haven't been saved will be" & vbCrLf & "undone if Cancel is clicked.")
        cmdCancel.UseVisualStyleBackColor = True
        ' 
        ' cmdOK
        ' 
        cmdOK.Enabled = False
        cmdOK.Location = New Point(13, 4)
        cmdOK.Margin = New Padding(4)
        cmdOK.Name = "cmdOK"
        cmdOK.Size = New Size(76, 23)
        cmdOK.TabIndex = 10
        cmdOK.Text = "&Save"
        ToolTip1.SetToolTip(cmdOK, "This will save all the merged addresses into the project.")
        cmdOK.UseVisualStyleBackColor = True
        ' 
        ' cmdHelp
        ' 
        cmdHelp.DialogResult = DialogResult.Cancel
        cmdHelp.Location = New Point(199, 4)
        cmdHelp.Margin = New Padding(4)
        cmdHelp.Name = "cmdHelp"
        cmdHelp.Size = New Size(76, 23)
        cmdHelp.TabIndex = 21
        cmdHelp.Text = "&Help"
        ToolTip1.SetToolTip(cmdHelp, "See the help guide for this page")
        cmdHelp.UseVisualStyleBackColor = True
        ' 
        ' frmAddressMerge
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(629, 493)
        Controls.Add(PanButtons)
        Controls.Add(panAddress)
        Controls.Add(panPlace)
        KeyPreview = True
        Margin = New Padding(3, 2, 3, 2)
        MaximizeBox = False
        MinimizeBox = False
        MinimumSize = New Size(642, 479)
        Name = "frmAddressMerge"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Address Merge"
        panPlace.ResumeLayout(False)
        panPlace.PerformLayout()
        panAddress.ResumeLayout(False)
        panAddress.PerformLayout()
        PanButtons.ResumeLayout(False)
        ResumeLayout(False)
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
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdOK As clsExtendedButton
    Friend WithEvents cmdChurchFlatButton As clsExtendedButton
    Friend WithEvents lstMerge As ListBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtMergeAddress As clsExtendedTextBox
    Friend WithEvents cmdMerge As clsExtendedButton
    Friend WithEvents cmdClear As clsExtendedButton
    Friend WithEvents cmdRemove As clsExtendedButton
    Friend WithEvents cmdSet As clsExtendedButton
    Friend WithEvents cmdAdd As clsExtendedButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdHelp As clsExtendedButton
End Class
