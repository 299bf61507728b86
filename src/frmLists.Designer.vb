<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLists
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLists))
        Me.panTop = New System.Windows.Forms.Panel
        Me.cmdNew = New clsExtendedButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbList = New clsExtendedComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtListTitle = New clsExtendedTextBox
        Me.chkSorted = New System.Windows.Forms.CheckBox
        Me.LabThisColumn = New System.Windows.Forms.Label
        Me.lstListItems = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdAddFlatButton = New clsExtendedButton
        Me.cmdRemoveFlatButton = New clsExtendedButton
        Me.cmdUpFlatButton = New clsExtendedButton
        Me.cmdDownFlatButton = New clsExtendedButton
        Me.panMain = New System.Windows.Forms.Panel
        Me.txtListDescription = New clsExtendedTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtItem = New clsExtendedTextBox
        Me.PanBottom = New System.Windows.Forms.Panel
        Me.panButton = New System.Windows.Forms.Panel
        Me.cmdClose = New clsExtendedButton
        Me.cmdDuplicate = New clsExtendedButton
        Me.cmdCancel = New clsExtendedButton
        Me.cmdSave = New clsExtendedButton
        Me.cmdDelete = New clsExtendedButton
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.panTop.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.PanBottom.SuspendLayout()
        Me.panButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panTop.Controls.Add(Me.cmdNew)
        Me.panTop.Controls.Add(Me.Label2)
        Me.panTop.Controls.Add(Me.cmbList)
        Me.panTop.Controls.Add(Me.Label1)
        Me.panTop.Location = New System.Drawing.Point(13, 13)
        Me.panTop.Margin = New System.Windows.Forms.Padding(4)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(441, 66)
        Me.panTop.TabIndex = 0
        '
        'cmdNew
        '
        Me.cmdNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNew.Location = New System.Drawing.Point(353, 29)
        Me.cmdNew.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(76, 23)
        Me.cmdNew.TabIndex = 4
        Me.cmdNew.Text = "&New"
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 11)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(250, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Select a list to edit, or click New to create a new list"
        '
        'cmbList
        '
        Me.cmbList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbList.AutoComplete = False
        Me.cmbList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbList.FormattingEnabled = True
        Me.cmbList.Location = New System.Drawing.Point(48, 31)
        Me.cmbList.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbList.Name = "cmbList"
        Me.cmbList.Size = New System.Drawing.Size(298, 21)
        Me.cmbList.Sorted = True
        Me.cmbList.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 34)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "List:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 15)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "List Title:"
        '
        'txtListTitle
        '
        Me.txtListTitle.AllowAccents = True
        Me.txtListTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtListTitle.Location = New System.Drawing.Point(71, 12)
        Me.txtListTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.txtListTitle.Name = "txtListTitle"
        Me.txtListTitle.Size = New System.Drawing.Size(275, 20)
        Me.txtListTitle.TabIndex = 2
        '
        'chkSorted
        '
        Me.chkSorted.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSorted.AutoSize = True
        Me.chkSorted.Location = New System.Drawing.Point(357, 122)
        Me.chkSorted.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSorted.Name = "chkSorted"
        Me.chkSorted.Size = New System.Drawing.Size(57, 17)
        Me.chkSorted.TabIndex = 15
        Me.chkSorted.Text = "Sorted"
        Me.chkSorted.UseVisualStyleBackColor = True
        '
        'LabThisColumn
        '
        Me.LabThisColumn.AutoSize = True
        Me.LabThisColumn.Location = New System.Drawing.Point(13, 122)
        Me.LabThisColumn.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabThisColumn.Name = "LabThisColumn"
        Me.LabThisColumn.Size = New System.Drawing.Size(51, 13)
        Me.LabThisColumn.TabIndex = 18
        Me.LabThisColumn.Text = "List Items"
        '
        'lstListItems
        '
        Me.lstListItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstListItems.FormattingEnabled = True
        Me.lstListItems.Location = New System.Drawing.Point(71, 122)
        Me.lstListItems.Margin = New System.Windows.Forms.Padding(4)
        Me.lstListItems.Name = "lstListItems"
        Me.lstListItems.Size = New System.Drawing.Size(273, 108)
        Me.lstListItems.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 299)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Item:"
        '
        'cmdAddFlatButton
        '
        Me.cmdAddFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdAddFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddFlatButton.Image = My.Resources.ASResources.listadd
        Me.cmdAddFlatButton.Location = New System.Drawing.Point(271, 247)
        Me.cmdAddFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAddFlatButton.Name = "cmdAddFlatButton"
        Me.cmdAddFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdAddFlatButton.TabIndex = 30
        Me.cmdAddFlatButton.UseVisualStyleBackColor = True
        '
        'cmdRemoveFlatButton
        '
        Me.cmdRemoveFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdRemoveFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRemoveFlatButton.Image = My.Resources.ASResources.listremove
        Me.cmdRemoveFlatButton.Location = New System.Drawing.Point(310, 247)
        Me.cmdRemoveFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRemoveFlatButton.Name = "cmdRemoveFlatButton"
        Me.cmdRemoveFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdRemoveFlatButton.TabIndex = 35
        Me.cmdRemoveFlatButton.UseVisualStyleBackColor = True
        Me.cmdRemoveFlatButton.Visible = False
        '
        'cmdUpFlatButton
        '
        Me.cmdUpFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdUpFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdUpFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUpFlatButton.Image = CType(resources.GetObject("cmdUpFlatButton.Image"), System.Drawing.Image)
        Me.cmdUpFlatButton.Location = New System.Drawing.Point(67, 247)
        Me.cmdUpFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdUpFlatButton.Name = "cmdUpFlatButton"
        Me.cmdUpFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdUpFlatButton.TabIndex = 20
        Me.cmdUpFlatButton.UseVisualStyleBackColor = True
        Me.cmdUpFlatButton.Visible = False
        '
        'cmdDownFlatButton
        '
        Me.cmdDownFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDownFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdDownFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDownFlatButton.Image = My.Resources.ASResources.listmovedown
        Me.cmdDownFlatButton.Location = New System.Drawing.Point(102, 247)
        Me.cmdDownFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDownFlatButton.Name = "cmdDownFlatButton"
        Me.cmdDownFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdDownFlatButton.TabIndex = 25
        Me.cmdDownFlatButton.UseVisualStyleBackColor = True
        Me.cmdDownFlatButton.Visible = False
        '
        'panMain
        '
        Me.panMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panMain.Controls.Add(Me.txtListDescription)
        Me.panMain.Controls.Add(Me.Label5)
        Me.panMain.Controls.Add(Me.cmdDownFlatButton)
        Me.panMain.Controls.Add(Me.cmdUpFlatButton)
        Me.panMain.Controls.Add(Me.cmdRemoveFlatButton)
        Me.panMain.Controls.Add(Me.cmdAddFlatButton)
        Me.panMain.Controls.Add(Me.txtItem)
        Me.panMain.Controls.Add(Me.Label4)
        Me.panMain.Controls.Add(Me.lstListItems)
        Me.panMain.Controls.Add(Me.LabThisColumn)
        Me.panMain.Controls.Add(Me.chkSorted)
        Me.panMain.Controls.Add(Me.txtListTitle)
        Me.panMain.Controls.Add(Me.Label3)
        Me.panMain.Location = New System.Drawing.Point(13, 85)
        Me.panMain.Margin = New System.Windows.Forms.Padding(4)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(441, 329)
        Me.panMain.TabIndex = 1
        '
        'txtListDescription
        '
        Me.txtListDescription.AllowAccents = True
        Me.txtListDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtListDescription.Location = New System.Drawing.Point(69, 51)
        Me.txtListDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.txtListDescription.Multiline = True
        Me.txtListDescription.Name = "txtListDescription"
        Me.txtListDescription.Size = New System.Drawing.Size(275, 56)
        Me.txtListDescription.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 51)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Description:"
        '
        'txtItem
        '
        Me.txtItem.AllowAccents = True
        Me.txtItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtItem.Enabled = False
        Me.txtItem.Location = New System.Drawing.Point(73, 296)
        Me.txtItem.Margin = New System.Windows.Forms.Padding(4)
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(273, 20)
        Me.txtItem.TabIndex = 40
        '
        'PanBottom
        '
        Me.PanBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanBottom.Controls.Add(Me.panButton)
        Me.PanBottom.Location = New System.Drawing.Point(13, 421)
        Me.PanBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.PanBottom.Name = "PanBottom"
        Me.PanBottom.Size = New System.Drawing.Size(441, 51)
        Me.PanBottom.TabIndex = 12
        '
        'panButton
        '
        Me.panButton.Controls.Add(Me.cmdClose)
        Me.panButton.Controls.Add(Me.cmdDuplicate)
        Me.panButton.Controls.Add(Me.cmdCancel)
        Me.panButton.Controls.Add(Me.cmdSave)
        Me.panButton.Controls.Add(Me.cmdDelete)
        Me.panButton.Location = New System.Drawing.Point(8, 9)
        Me.panButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.panButton.Name = "panButton"
        Me.panButton.Size = New System.Drawing.Size(424, 34)
        Me.panButton.TabIndex = 12
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(338, 6)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(76, 23)
        Me.cmdClose.TabIndex = 16
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdDuplicate
        '
        Me.cmdDuplicate.Location = New System.Drawing.Point(172, 6)
        Me.cmdDuplicate.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDuplicate.Name = "cmdDuplicate"
        Me.cmdDuplicate.Size = New System.Drawing.Size(76, 23)
        Me.cmdDuplicate.TabIndex = 15
        Me.cmdDuplicate.Text = "&Duplicate"
        Me.cmdDuplicate.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(90, 6)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(8, 6)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(76, 23)
        Me.cmdSave.TabIndex = 12
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(254, 6)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(76, 23)
        Me.cmdDelete.TabIndex = 14
        Me.cmdDelete.Text = "&Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "List Items"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 175
        '
        'frmLists
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(469, 488)
        Me.Controls.Add(Me.PanBottom)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panTop)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(485, 527)
        Me.Name = "frmLists"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Lists"
        Me.panTop.ResumeLayout(False)
        Me.panTop.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.PanBottom.ResumeLayout(False)
        Me.panButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkSorted As System.Windows.Forms.CheckBox
    Friend WithEvents LabThisColumn As System.Windows.Forms.Label
    Friend WithEvents lstListItems As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtItem As AncestralSources.clsExtendedTextBox
    Friend WithEvents panMain As System.Windows.Forms.Panel
    Friend WithEvents PanBottom As System.Windows.Forms.Panel
    Friend WithEvents panButton As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdClose As AncestralSources.clsExtendedButton
    Friend WithEvents cmbList As AncestralSources.clsExtendedComboBox
    Friend WithEvents cmdNew As AncestralSources.clsExtendedButton
    Friend WithEvents txtListTitle As AncestralSources.clsExtendedTextBox
    Friend WithEvents cmdAddFlatButton As AncestralSources.clsExtendedButton
    Friend WithEvents cmdRemoveFlatButton As AncestralSources.clsExtendedButton
    Friend WithEvents cmdUpFlatButton As AncestralSources.clsExtendedButton
    Friend WithEvents cmdDownFlatButton As AncestralSources.clsExtendedButton
    Friend WithEvents cmdCancel As AncestralSources.clsExtendedButton
    Friend WithEvents cmdSave As AncestralSources.clsExtendedButton
    Friend WithEvents cmdDelete As AncestralSources.clsExtendedButton
    Friend WithEvents txtListDescription As AncestralSources.clsExtendedTextBox
    Friend WithEvents cmdDuplicate As AncestralSources.clsExtendedButton
End Class
