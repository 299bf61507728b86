Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCensusCreatorItems
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCensusCreatorItems))
        Me.LabThisColumn = New System.Windows.Forms.Label()
        Me.lstListItems = New System.Windows.Forms.ListBox()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.cmdCopyFrom = New clsExtendedButton()
        Me.ddlCopyFrom = New clsExtendedComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ddlKeys = New clsExtendedComboBox()
        Me.Labkey = New System.Windows.Forms.Label()
        Me.cmdDownFlatButton = New clsExtendedButton()
        Me.cmdUpFlatButton = New clsExtendedButton()
        Me.cmdRemoveFlatButton = New clsExtendedButton()
        Me.cmdAddFlatButton = New clsExtendedButton()
        Me.txtTitle = New clsExtendedTextBox()
        Me.txtItem = New clsExtendedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOK = New clsExtendedButton()
        Me.cmdCancel = New clsExtendedButton()
        Me.cmdHelp = New clsExtendedButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabThisColumn
        '
        Me.LabThisColumn.AutoSize = True
        Me.LabThisColumn.Location = New System.Drawing.Point(10, 7)
        Me.LabThisColumn.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabThisColumn.Name = "LabThisColumn"
        Me.LabThisColumn.Size = New System.Drawing.Size(51, 13)
        Me.LabThisColumn.TabIndex = 4
        Me.LabThisColumn.Text = "List Items"
        '
        'lstListItems
        '
        Me.lstListItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstListItems.FormattingEnabled = True
        Me.lstListItems.Location = New System.Drawing.Point(13, 26)
        Me.lstListItems.Margin = New System.Windows.Forms.Padding(4)
        Me.lstListItems.Name = "lstListItems"
        Me.lstListItems.Size = New System.Drawing.Size(381, 69)
        Me.lstListItems.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstListItems, "These are the items that will appear in the drop-down list for the column being e" &
        "dited")
        '
        'PanMain
        '
        Me.PanMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanMain.Controls.Add(Me.cmdCopyFrom)
        Me.PanMain.Controls.Add(Me.ddlCopyFrom)
        Me.PanMain.Controls.Add(Me.Label3)
        Me.PanMain.Controls.Add(Me.ddlKeys)
        Me.PanMain.Controls.Add(Me.Labkey)
        Me.PanMain.Controls.Add(Me.cmdDownFlatButton)
        Me.PanMain.Controls.Add(Me.cmdUpFlatButton)
        Me.PanMain.Controls.Add(Me.cmdRemoveFlatButton)
        Me.PanMain.Controls.Add(Me.cmdAddFlatButton)
        Me.PanMain.Controls.Add(Me.txtTitle)
        Me.PanMain.Controls.Add(Me.txtItem)
        Me.PanMain.Controls.Add(Me.Label2)
        Me.PanMain.Controls.Add(Me.Label1)
        Me.PanMain.Controls.Add(Me.lstListItems)
        Me.PanMain.Controls.Add(Me.LabThisColumn)
        Me.PanMain.Location = New System.Drawing.Point(12, 12)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(413, 274)
        Me.PanMain.TabIndex = 6
        '
        'cmdCopyFrom
        '
        Me.cmdCopyFrom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCopyFrom.Enabled = False
        Me.cmdCopyFrom.Location = New System.Drawing.Point(359, 165)
        Me.cmdCopyFrom.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCopyFrom.Name = "cmdCopyFrom"
        Me.cmdCopyFrom.Size = New System.Drawing.Size(51, 23)
        Me.cmdCopyFrom.TabIndex = 17
        Me.cmdCopyFrom.Text = "Copy^"
        Me.cmdCopyFrom.UseVisualStyleBackColor = True
        '
        'ddlCopyFrom
        '
        Me.ddlCopyFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ddlCopyFrom.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlCopyFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCopyFrom.Enabled = False
        Me.ddlCopyFrom.FormattingEnabled = True
        Me.ddlCopyFrom.Location = New System.Drawing.Point(103, 166)
        Me.ddlCopyFrom.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlCopyFrom.Name = "ddlCopyFrom"
        Me.ddlCopyFrom.Size = New System.Drawing.Size(253, 21)
        Me.ddlCopyFrom.Sorted = True
        Me.ddlCopyFrom.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.ddlCopyFrom, "Select a census column to copy list items from.")
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 169)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Copy From:"
        '
        'ddlKeys
        '
        Me.ddlKeys.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ddlKeys.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlKeys.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlKeys.Enabled = False
        Me.ddlKeys.FormattingEnabled = True
        Me.ddlKeys.Location = New System.Drawing.Point(103, 246)
        Me.ddlKeys.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlKeys.Name = "ddlKeys"
        Me.ddlKeys.Size = New System.Drawing.Size(207, 21)
        Me.ddlKeys.Sorted = True
        Me.ddlKeys.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.ddlKeys, "Selecting a key allows Ancestral Sources to identify the type of each item in the" &
        " list")
        '
        'Labkey
        '
        Me.Labkey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Labkey.AutoSize = True
        Me.Labkey.Location = New System.Drawing.Point(28, 249)
        Me.Labkey.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Labkey.Name = "Labkey"
        Me.Labkey.Size = New System.Drawing.Size(28, 13)
        Me.Labkey.TabIndex = 14
        Me.Labkey.Text = "Key:"
        '
        'cmdDownFlatButton
        '
        Me.cmdDownFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDownFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdDownFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDownFlatButton.Image = My.Resources.ASResources.listmovedown
        Me.cmdDownFlatButton.Location = New System.Drawing.Point(46, 114)
        Me.cmdDownFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDownFlatButton.Name = "cmdDownFlatButton"
        Me.cmdDownFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdDownFlatButton.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmdDownFlatButton, "Move column down in order")
        Me.cmdDownFlatButton.UseVisualStyleBackColor = True
        Me.cmdDownFlatButton.Visible = False
        '
        'cmdUpFlatButton
        '
        Me.cmdUpFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdUpFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdUpFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUpFlatButton.Image = CType(resources.GetObject("cmdUpFlatButton.Image"), System.Drawing.Image)
        Me.cmdUpFlatButton.Location = New System.Drawing.Point(13, 114)
        Me.cmdUpFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdUpFlatButton.Name = "cmdUpFlatButton"
        Me.cmdUpFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdUpFlatButton.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmdUpFlatButton, "Move column up in order")
        Me.cmdUpFlatButton.UseVisualStyleBackColor = True
        Me.cmdUpFlatButton.Visible = False
        '
        'cmdRemoveFlatButton
        '
        Me.cmdRemoveFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdRemoveFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRemoveFlatButton.Image = My.Resources.ASResources.listremove
        Me.cmdRemoveFlatButton.Location = New System.Drawing.Point(359, 114)
        Me.cmdRemoveFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRemoveFlatButton.Name = "cmdRemoveFlatButton"
        Me.cmdRemoveFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdRemoveFlatButton.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmdRemoveFlatButton, "Delete selected row")
        Me.cmdRemoveFlatButton.UseVisualStyleBackColor = True
        Me.cmdRemoveFlatButton.Visible = False
        '
        'cmdAddFlatButton
        '
        Me.cmdAddFlatButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdAddFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddFlatButton.Image = My.Resources.ASResources.listadd
        Me.cmdAddFlatButton.Location = New System.Drawing.Point(320, 114)
        Me.cmdAddFlatButton.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAddFlatButton.Name = "cmdAddFlatButton"
        Me.cmdAddFlatButton.Size = New System.Drawing.Size(36, 36)
        Me.cmdAddFlatButton.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmdAddFlatButton, "Add row to this list")
        Me.cmdAddFlatButton.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.Enabled = False
        Me.txtTitle.Location = New System.Drawing.Point(103, 219)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(289, 20)
        Me.txtTitle.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtTitle, "If this item is inserted into a note field, this is the text that will be used")
        '
        'txtItem
        '
        Me.txtItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtItem.Enabled = False
        Me.txtItem.Location = New System.Drawing.Point(103, 193)
        Me.txtItem.Margin = New System.Windows.Forms.Padding(4)
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(207, 20)
        Me.txtItem.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtItem, "This is the text that will appear in the list")
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 221)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Note Title:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 196)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Item:"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOK.Location = New System.Drawing.Point(98, 300)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.cmdOK, "Save changes to the list items")
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(180, 300)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Do not save changes to the list items")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdHelp.Location = New System.Drawing.Point(262, 300)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 10
        Me.cmdHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Read help page for this screen")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'frmCensusCreatorItems
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(437, 335)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.PanMain)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(413, 347)
        Me.Name = "frmCensusCreatorItems"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Census Template List Editor"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabThisColumn As Label
    Friend WithEvents lstListItems As ListBox
    Friend WithEvents PanMain As Panel
    Friend WithEvents txtTitle As clsExtendedTextBox
    Friend WithEvents txtItem As clsExtendedTextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ddlKeys As clsExtendedComboBox
    Friend WithEvents Labkey As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ddlCopyFrom As clsExtendedComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmdAddFlatButton As clsExtendedButton
    Friend WithEvents cmdRemoveFlatButton As clsExtendedButton
    Friend WithEvents cmdDownFlatButton As clsExtendedButton
    Friend WithEvents cmdUpFlatButton As clsExtendedButton
    Friend WithEvents cmdOK As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdHelp As clsExtendedButton
    Friend WithEvents cmdCopyFrom As clsExtendedButton
End Class
