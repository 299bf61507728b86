<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASTreeView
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
        Me.TreChart = New AncestralSources.clsExtendedTreeView()
        Me.panTop = New System.Windows.Forms.Panel()
        Me.cmdSpouses = New AncestralSources.clsExtendedButton()
        Me.cmdAddToEntry = New AncestralSources.clsExtendedButton()
        Me.lblMultiSelect = New System.Windows.Forms.Label()
        Me.cmdHide = New AncestralSources.clsExtendedButton()
        Me.ImlTree = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuAddIndividualTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menContextRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.menContextAddParent = New System.Windows.Forms.ToolStripMenuItem()
        Me.menContextAddSpouse = New System.Windows.Forms.ToolStripMenuItem()
        Me.menContextAddSibling = New System.Windows.Forms.ToolStripMenuItem()
        Me.menContextAddChild = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.lvwSpouses = New System.Windows.Forms.ListView()
        Me.colSpouseName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.panTop.SuspendLayout()
        Me.ContextMenuAddIndividualTree.SuspendLayout()
        Me.PanMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreChart
        '
        Me.TreChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreChart.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawAll
        Me.TreChart.Indent = 80
        Me.TreChart.ItemHeight = 50
        Me.TreChart.LineColor = System.Drawing.Color.SteelBlue
        Me.TreChart.Location = New System.Drawing.Point(0, 0)
        Me.TreChart.Name = "TreChart"
        Me.TreChart.ShowRootLines = False
        Me.TreChart.Size = New System.Drawing.Size(888, 620)
        Me.TreChart.TabIndex = 1
        '
        'panTop
        '
        Me.panTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panTop.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.panTop.Controls.Add(Me.cmdSpouses)
        Me.panTop.Controls.Add(Me.cmdAddToEntry)
        Me.panTop.Controls.Add(Me.lblMultiSelect)
        Me.panTop.Controls.Add(Me.cmdHide)
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(889, 29)
        Me.panTop.TabIndex = 2
        '
        'cmdSpouses
        '
        Me.cmdSpouses.Location = New System.Drawing.Point(4, 3)
        Me.cmdSpouses.Name = "cmdSpouses"
        Me.cmdSpouses.Size = New System.Drawing.Size(75, 23)
        Me.cmdSpouses.TabIndex = 4
        Me.cmdSpouses.Text = "Spouses"
        Me.ToolTip1.SetToolTip(Me.cmdSpouses, "Add the selected individuals to the census entry")
        Me.cmdSpouses.UseVisualStyleBackColor = True
        '
        'cmdAddToEntry
        '
        Me.cmdAddToEntry.Location = New System.Drawing.Point(268, 3)
        Me.cmdAddToEntry.Name = "cmdAddToEntry"
        Me.cmdAddToEntry.Size = New System.Drawing.Size(85, 23)
        Me.cmdAddToEntry.TabIndex = 3
        Me.cmdAddToEntry.Text = "Add Chosen"
        Me.ToolTip1.SetToolTip(Me.cmdAddToEntry, "Add the selected individuals to the census entry")
        Me.cmdAddToEntry.UseVisualStyleBackColor = True
        '
        'lblMultiSelect
        '
        Me.lblMultiSelect.AutoSize = True
        Me.lblMultiSelect.Location = New System.Drawing.Point(111, 8)
        Me.lblMultiSelect.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblMultiSelect.Name = "lblMultiSelect"
        Me.lblMultiSelect.Size = New System.Drawing.Size(39, 13)
        Me.lblMultiSelect.TabIndex = 1
        Me.lblMultiSelect.Text = "Label1"
        '
        'cmdHide
        '
        Me.cmdHide.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHide.Location = New System.Drawing.Point(811, 3)
        Me.cmdHide.Name = "cmdHide"
        Me.cmdHide.Size = New System.Drawing.Size(75, 23)
        Me.cmdHide.TabIndex = 0
        Me.cmdHide.Text = "Hide Tree >"
        Me.ToolTip1.SetToolTip(Me.cmdHide, "Hide the descendant tree")
        Me.cmdHide.UseVisualStyleBackColor = True
        '
        'ImlTree
        '
        Me.ImlTree.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImlTree.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImlTree.TransparentColor = System.Drawing.Color.Transparent
        '
        'ContextMenuAddIndividualTree
        '
        Me.ContextMenuAddIndividualTree.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuAddIndividualTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menContextRename, Me.menContextAddParent, Me.menContextAddSpouse, Me.menContextAddSibling, Me.menContextAddChild})
        Me.ContextMenuAddIndividualTree.Name = "ContextMenuAddIndividualTree"
        Me.ContextMenuAddIndividualTree.Size = New System.Drawing.Size(160, 114)
        '
        'menContextRename
        '
        Me.menContextRename.Name = "menContextRename"
        Me.menContextRename.Size = New System.Drawing.Size(159, 22)
        Me.menContextRename.Text = "Change Name..."
        '
        'menContextAddParent
        '
        Me.menContextAddParent.Name = "menContextAddParent"
        Me.menContextAddParent.Size = New System.Drawing.Size(159, 22)
        Me.menContextAddParent.Text = "Add Parent..."
        '
        'menContextAddSpouse
        '
        Me.menContextAddSpouse.Name = "menContextAddSpouse"
        Me.menContextAddSpouse.Size = New System.Drawing.Size(159, 22)
        Me.menContextAddSpouse.Text = "Add Spouse..."
        '
        'menContextAddSibling
        '
        Me.menContextAddSibling.Name = "menContextAddSibling"
        Me.menContextAddSibling.Size = New System.Drawing.Size(159, 22)
        Me.menContextAddSibling.Text = "Add Sibling..."
        '
        'menContextAddChild
        '
        Me.menContextAddChild.Name = "menContextAddChild"
        Me.menContextAddChild.Size = New System.Drawing.Size(159, 22)
        Me.menContextAddChild.Text = "Add Child..."
        '
        'PanMain
        '
        Me.PanMain.AutoScroll = True
        Me.PanMain.Controls.Add(Me.TreChart)
        Me.PanMain.Location = New System.Drawing.Point(0, 29)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(2)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(888, 620)
        Me.PanMain.TabIndex = 3
        '
        'lvwSpouses
        '
        Me.lvwSpouses.CheckBoxes = True
        Me.lvwSpouses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSpouseName})
        Me.lvwSpouses.FullRowSelect = True
        Me.lvwSpouses.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwSpouses.HideSelection = False
        Me.lvwSpouses.Location = New System.Drawing.Point(4, -5)
        Me.lvwSpouses.Name = "lvwSpouses"
        Me.lvwSpouses.Size = New System.Drawing.Size(312, 64)
        Me.lvwSpouses.TabIndex = 2
        Me.lvwSpouses.UseCompatibleStateImageBehavior = False
        Me.lvwSpouses.View = System.Windows.Forms.View.List
        Me.lvwSpouses.Visible = False
        '
        'colSpouseName
        '
        Me.colSpouseName.Text = "Name"
        '
        'ASTreeView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Controls.Add(Me.lvwSpouses)
        Me.Controls.Add(Me.panTop)
        Me.Controls.Add(Me.PanMain)
        Me.Name = "ASTreeView"
        Me.Size = New System.Drawing.Size(889, 653)
        Me.panTop.ResumeLayout(False)
        Me.panTop.PerformLayout()
        Me.ContextMenuAddIndividualTree.ResumeLayout(False)
        Me.PanMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreChart As AncestralSources.clsExtendedTreeView
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents ImlTree As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuAddIndividualTree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menContextAddParent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menContextAddSpouse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menContextAddSibling As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menContextAddChild As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMultiSelect As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents lvwSpouses As System.Windows.Forms.ListView
    Friend WithEvents colSpouseName As System.Windows.Forms.ColumnHeader
    Friend WithEvents menContextRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdHide As AncestralSources.clsExtendedButton
    Friend WithEvents cmdAddToEntry As AncestralSources.clsExtendedButton
    Friend WithEvents cmdSpouses As AncestralSources.clsExtendedButton
End Class
