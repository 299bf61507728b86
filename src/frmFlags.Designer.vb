<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlags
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
        Me.PanCensusMain = New System.Windows.Forms.Panel()
        Me.cmdHelp = New clsExtendedButton()
        Me.cmdCancel = New clsExtendedButton()
        Me.cmdOK = New clsExtendedButton()
        Me.PanCensusFlagEdit = New System.Windows.Forms.Panel()
        Me.cmbType = New AncestralSources.clsExtendedComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbCountry = New AncestralSources.clsExtendedComboBox()
        Me.cmdClear = New clsExtendedButton()
        Me.cmdDelete = New clsExtendedButton()
        Me.cmbYear = New AncestralSources.clsExtendedComboBox()
        Me.CmdSave = New clsExtendedButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmbFlag = New AncestralSources.clsExtendedComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lvwCensusFlags = New System.Windows.Forms.ListView()
        Me.ColType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColCountry = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColYear = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColFlag = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanCensusMain.SuspendLayout()
        Me.PanCensusFlagEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanCensusMain
        '
        Me.PanCensusMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanCensusMain.Controls.Add(Me.cmdHelp)
        Me.PanCensusMain.Controls.Add(Me.cmdCancel)
        Me.PanCensusMain.Controls.Add(Me.cmdOK)
        Me.PanCensusMain.Controls.Add(Me.PanCensusFlagEdit)
        Me.PanCensusMain.Controls.Add(Me.lvwCensusFlags)
        Me.PanCensusMain.Location = New System.Drawing.Point(12, 12)
        Me.PanCensusMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanCensusMain.Name = "PanCensusMain"
        Me.PanCensusMain.Size = New System.Drawing.Size(501, 409)
        Me.PanCensusMain.TabIndex = 0
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdHelp.Location = New System.Drawing.Point(304, 375)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 10
        Me.cmdHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "View help page for this screen")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(222, 375)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel changes made to flags")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOK.Location = New System.Drawing.Point(140, 375)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.cmdOK, "Save changes to flags")
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'PanCensusFlagEdit
        '
        Me.PanCensusFlagEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanCensusFlagEdit.Controls.Add(Me.cmbType)
        Me.PanCensusFlagEdit.Controls.Add(Me.Label2)
        Me.PanCensusFlagEdit.Controls.Add(Me.CmbCountry)
        Me.PanCensusFlagEdit.Controls.Add(Me.cmdClear)
        Me.PanCensusFlagEdit.Controls.Add(Me.cmdDelete)
        Me.PanCensusFlagEdit.Controls.Add(Me.cmbYear)
        Me.PanCensusFlagEdit.Controls.Add(Me.CmdSave)
        Me.PanCensusFlagEdit.Controls.Add(Me.Label4)
        Me.PanCensusFlagEdit.Controls.Add(Me.CmbFlag)
        Me.PanCensusFlagEdit.Controls.Add(Me.Label1)
        Me.PanCensusFlagEdit.Controls.Add(Me.Label3)
        Me.PanCensusFlagEdit.Location = New System.Drawing.Point(18, 184)
        Me.PanCensusFlagEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.PanCensusFlagEdit.Name = "PanCensusFlagEdit"
        Me.PanCensusFlagEdit.Size = New System.Drawing.Size(470, 180)
        Me.PanCensusFlagEdit.TabIndex = 1
        '
        'cmbType
        '
        Me.cmbType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbType.AutoComplete = False
        Me.cmbType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(122, 19)
        Me.cmbType.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(149, 21)
        Me.cmbType.Sorted = True
        Me.cmbType.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.cmbType, "Select a year from this list")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(76, 22)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Type:"
        '
        'CmbCountry
        '
        Me.CmbCountry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmbCountry.AutoComplete = False
        Me.CmbCountry.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCountry.FormattingEnabled = True
        Me.CmbCountry.Location = New System.Drawing.Point(122, 46)
        Me.CmbCountry.Margin = New System.Windows.Forms.Padding(4)
        Me.CmbCountry.Name = "CmbCountry"
        Me.CmbCountry.Size = New System.Drawing.Size(247, 21)
        Me.CmbCountry.Sorted = True
        Me.CmbCountry.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.CmbCountry, "Select a country or region from this list")
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdClear.Enabled = False
        Me.cmdClear.Location = New System.Drawing.Point(286, 140)
        Me.cmdClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(76, 23)
        Me.cmdClear.TabIndex = 7
        Me.cmdClear.Text = "C&lear"
        Me.ToolTip1.SetToolTip(Me.cmdClear, "Clear the selections to allow you to choose different settings")
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(204, 140)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(76, 23)
        Me.cmdDelete.TabIndex = 6
        Me.cmdDelete.Text = "&Remove"
        Me.ToolTip1.SetToolTip(Me.cmdDelete, "Remove this flag association")
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmbYear
        '
        Me.cmbYear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbYear.AutoComplete = False
        Me.cmbYear.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYear.FormattingEnabled = True
        Me.cmbYear.Location = New System.Drawing.Point(122, 73)
        Me.cmbYear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(149, 21)
        Me.cmbYear.Sorted = True
        Me.cmbYear.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmbYear, "Select a year from this list")
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CmdSave.Enabled = False
        Me.CmdSave.Location = New System.Drawing.Point(122, 140)
        Me.CmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(76, 23)
        Me.CmdSave.TabIndex = 5
        Me.CmdSave.Text = "&Save"
        Me.ToolTip1.SetToolTip(Me.CmdSave, "Add this flag so that it is associated with the chosen census")
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(78, 76)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Year:"
        '
        'CmbFlag
        '
        Me.CmbFlag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmbFlag.AutoComplete = False
        Me.CmbFlag.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbFlag.FormattingEnabled = True
        Me.CmbFlag.Location = New System.Drawing.Point(122, 101)
        Me.CmbFlag.Margin = New System.Windows.Forms.Padding(4)
        Me.CmbFlag.Name = "CmbFlag"
        Me.CmbFlag.Size = New System.Drawing.Size(283, 21)
        Me.CmbFlag.Sorted = True
        Me.CmbFlag.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.CmbFlag, "Select an existing flag from the list or type in your own. Ancestral Sources wil" &
        "l also suggest a flag name for you.")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 49)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Country/Region:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(80, 104)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Flag:"
        '
        'lvwCensusFlags
        '
        Me.lvwCensusFlags.AllowColumnReorder = True
        Me.lvwCensusFlags.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwCensusFlags.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColType, Me.ColCountry, Me.ColYear, Me.ColFlag})
        Me.lvwCensusFlags.FullRowSelect = True
        Me.lvwCensusFlags.HideSelection = False
        Me.lvwCensusFlags.Location = New System.Drawing.Point(18, 12)
        Me.lvwCensusFlags.Margin = New System.Windows.Forms.Padding(4)
        Me.lvwCensusFlags.MultiSelect = False
        Me.lvwCensusFlags.Name = "lvwCensusFlags"
        Me.lvwCensusFlags.Size = New System.Drawing.Size(469, 165)
        Me.lvwCensusFlags.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwCensusFlags.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lvwCensusFlags, "List of flags allocated to each census")
        Me.lvwCensusFlags.UseCompatibleStateImageBehavior = False
        Me.lvwCensusFlags.View = System.Windows.Forms.View.Details
        '
        'ColType
        '
        Me.ColType.Text = "Type"
        '
        'ColCountry
        '
        Me.ColCountry.Text = "Country/Region"
        Me.ColCountry.Width = 87
        '
        'ColYear
        '
        Me.ColYear.Text = "Year"
        '
        'ColFlag
        '
        Me.ColFlag.Text = "Flag Name"
        Me.ColFlag.Width = 167
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'frmFlags
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(525, 431)
        Me.Controls.Add(Me.PanCensusMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(439, 430)
        Me.Name = "frmFlags"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Flag Assignment (Census)"
        Me.PanCensusMain.ResumeLayout(False)
        Me.PanCensusFlagEdit.ResumeLayout(False)
        Me.PanCensusFlagEdit.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanCensusMain As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbCountry As AncestralSources.clsExtendedComboBox
    Friend WithEvents cmbYear As AncestralSources.clsExtendedComboBox
    Friend WithEvents lvwCensusFlags As System.Windows.Forms.ListView
    Friend WithEvents ColCountry As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColYear As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColFlag As System.Windows.Forms.ColumnHeader
    Friend WithEvents CmbFlag As AncestralSources.clsExtendedComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PanCensusFlagEdit As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ColType As System.Windows.Forms.ColumnHeader
    Friend WithEvents CmdSave As AncestralSources.clsExtendedButton
    Friend WithEvents cmdClear As AncestralSources.clsExtendedButton
    Friend WithEvents cmdDelete As AncestralSources.clsExtendedButton
    Friend WithEvents cmdCancel As AncestralSources.clsExtendedButton
    Friend WithEvents cmdOK As AncestralSources.clsExtendedButton
    Friend WithEvents cmdHelp As AncestralSources.clsExtendedButton
    Friend WithEvents cmbType As AncestralSources.clsExtendedComboBox
End Class
