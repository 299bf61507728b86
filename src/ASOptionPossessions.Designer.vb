<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASOptionPossessions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ASOptionPossessions))
        Me.grpAdmon = New System.Windows.Forms.GroupBox()
        Me.chkBeforeDeathProbateKey = New System.Windows.Forms.CheckBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtFactNameKey = New AncestralSources.clsExtendedTextBox()
        Me.ddlFactUsageKey = New AncestralSources.clsExtendedComboBox()
        Me.chkPossessionKey = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAfterWillAssociated = New System.Windows.Forms.CheckBox()
        Me.txtFactNameAssociated = New AncestralSources.clsExtendedTextBox()
        Me.chkPossessionAssociated = New System.Windows.Forms.CheckBox()
        Me.chkAfterProbateAssociated = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ddlFactUsageAssociated = New AncestralSources.clsExtendedComboBox()
        Me.grpAdmon.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAdmon
        '
        Me.grpAdmon.Controls.Add(Me.chkBeforeDeathProbateKey)
        Me.grpAdmon.Controls.Add(Me.Label39)
        Me.grpAdmon.Controls.Add(Me.txtFactNameKey)
        Me.grpAdmon.Controls.Add(Me.ddlFactUsageKey)
        Me.grpAdmon.Controls.Add(Me.chkPossessionKey)
        Me.grpAdmon.Location = New System.Drawing.Point(0, 0)
        Me.grpAdmon.Name = "grpAdmon"
        Me.grpAdmon.Size = New System.Drawing.Size(236, 145)
        Me.grpAdmon.TabIndex = 112
        Me.grpAdmon.TabStop = False
        Me.grpAdmon.Text = "Possession/Inventory (Testator)"
        '
        'chkBeforeDeathProbateKey
        '
        Me.chkBeforeDeathProbateKey.AutoSize = True
        Me.chkBeforeDeathProbateKey.Location = New System.Drawing.Point(8, 110)
        Me.chkBeforeDeathProbateKey.Margin = New System.Windows.Forms.Padding(4)
        Me.chkBeforeDeathProbateKey.Name = "chkBeforeDeathProbateKey"
        Me.chkBeforeDeathProbateKey.Size = New System.Drawing.Size(217, 17)
        Me.chkBeforeDeathProbateKey.TabIndex = 37
        Me.chkBeforeDeathProbateKey.Text = "Use 'before' death/probate if no will date"
        Me.ToolTip1.SetToolTip(Me.chkBeforeDeathProbateKey, resources.GetString("chkBeforeDeathProbateKey.ToolTip"))
        Me.chkBeforeDeathProbateKey.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(7, 78)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(60, 13)
        Me.Label39.TabIndex = 36
        Me.Label39.Text = "Fact name:"
        '
        'txtFactNameKey
        '
        Me.txtFactNameKey.AllowAccents = True
        Me.txtFactNameKey.Enabled = False
        Me.txtFactNameKey.Location = New System.Drawing.Point(74, 75)
        Me.txtFactNameKey.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFactNameKey.Name = "txtFactNameKey"
        Me.txtFactNameKey.Size = New System.Drawing.Size(155, 20)
        Me.txtFactNameKey.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.txtFactNameKey, resources.GetString("txtFactNameKey.ToolTip"))
        '
        'ddlFactUsageKey
        '
        Me.ddlFactUsageKey.AutoComplete = False
        Me.ddlFactUsageKey.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFactUsageKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFactUsageKey.DropDownWidth = 240
        Me.ddlFactUsageKey.FormattingEnabled = True
        Me.ddlFactUsageKey.Items.AddRange(New Object() {"Use Possessions Attribute", "Use Custom Attribute", "Use Custom Event", "Do not use event/attribute"})
        Me.ddlFactUsageKey.Location = New System.Drawing.Point(6, 44)
        Me.ddlFactUsageKey.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFactUsageKey.Name = "ddlFactUsageKey"
        Me.ddlFactUsageKey.Size = New System.Drawing.Size(223, 21)
        Me.ddlFactUsageKey.TabIndex = 15
        '
        'chkPossessionKey
        '
        Me.chkPossessionKey.AutoSize = True
        Me.chkPossessionKey.Location = New System.Drawing.Point(6, 19)
        Me.chkPossessionKey.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPossessionKey.Name = "chkPossessionKey"
        Me.chkPossessionKey.Size = New System.Drawing.Size(220, 17)
        Me.chkPossessionKey.TabIndex = 5
        Me.chkPossessionKey.Text = "Show Possessions/Inventory for Testator"
        Me.ToolTip1.SetToolTip(Me.chkPossessionKey, "A text box for entry of possessions or inventory recorded in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the will or probat" &
        "e will be displayed for the testator.")
        Me.chkPossessionKey.UseVisualStyleBackColor = True
        '
        'chkAfterWillAssociated
        '
        Me.chkAfterWillAssociated.AutoSize = True
        Me.chkAfterWillAssociated.Location = New System.Drawing.Point(8, 110)
        Me.chkAfterWillAssociated.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAfterWillAssociated.Name = "chkAfterWillAssociated"
        Me.chkAfterWillAssociated.Size = New System.Drawing.Size(208, 17)
        Me.chkAfterWillAssociated.TabIndex = 37
        Me.chkAfterWillAssociated.Text = "Use 'after' will date if no probate/death"
        Me.ToolTip1.SetToolTip(Me.chkAfterWillAssociated, "If a will date is given and no probate or death date" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "then the will date will be used." &
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If this check box is ticked then this will be an 'after' date")
        Me.chkAfterWillAssociated.UseVisualStyleBackColor = True
        '
        'txtFactNameAssociated
        '
        Me.txtFactNameAssociated.AllowAccents = True
        Me.txtFactNameAssociated.Enabled = False
        Me.txtFactNameAssociated.Location = New System.Drawing.Point(74, 75)
        Me.txtFactNameAssociated.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFactNameAssociated.Name = "txtFactNameAssociated"
        Me.txtFactNameAssociated.Size = New System.Drawing.Size(155, 20)
        Me.txtFactNameAssociated.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.txtFactNameAssociated, resources.GetString("txtFactNameAssociated.ToolTip"))
        '
        'chkPossessionAssociated
        '
        Me.chkPossessionAssociated.AutoSize = True
        Me.chkPossessionAssociated.Location = New System.Drawing.Point(6, 19)
        Me.chkPossessionAssociated.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPossessionAssociated.Name = "chkPossessionAssociated"
        Me.chkPossessionAssociated.Size = New System.Drawing.Size(233, 17)
        Me.chkPossessionAssociated.TabIndex = 5
        Me.chkPossessionAssociated.Text = "Show Possessions/Inventory for Associated"
        Me.ToolTip1.SetToolTip(Me.chkPossessionAssociated, "A text box for entry of possessions or inventory recorded in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the will or probat" &
        "e will be displayed for the testator.")
        Me.chkPossessionAssociated.UseVisualStyleBackColor = True
        '
        'chkAfterProbateAssociated
        '
        Me.chkAfterProbateAssociated.AutoSize = True
        Me.chkAfterProbateAssociated.Location = New System.Drawing.Point(8, 133)
        Me.chkAfterProbateAssociated.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAfterProbateAssociated.Name = "chkAfterProbateAssociated"
        Me.chkAfterProbateAssociated.Size = New System.Drawing.Size(168, 17)
        Me.chkAfterProbateAssociated.TabIndex = 38
        Me.chkAfterProbateAssociated.Text = "Use 'after' probate/death date"
        Me.ToolTip1.SetToolTip(Me.chkAfterProbateAssociated, resources.GetString("chkAfterProbateAssociated.ToolTip"))
        Me.chkAfterProbateAssociated.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAfterProbateAssociated)
        Me.GroupBox1.Controls.Add(Me.chkAfterWillAssociated)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtFactNameAssociated)
        Me.GroupBox1.Controls.Add(Me.ddlFactUsageAssociated)
        Me.GroupBox1.Controls.Add(Me.chkPossessionAssociated)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 151)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(236, 160)
        Me.GroupBox1.TabIndex = 113
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Possessions/Inventory (Associated)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 78)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Fact name:"
        '
        'ddlFactUsageAssociated
        '
        Me.ddlFactUsageAssociated.AutoComplete = False
        Me.ddlFactUsageAssociated.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFactUsageAssociated.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFactUsageAssociated.DropDownWidth = 240
        Me.ddlFactUsageAssociated.FormattingEnabled = True
        Me.ddlFactUsageAssociated.Items.AddRange(New Object() {"Use Possessions Attribute", "Use Custom Attribute", "Use Custom Event", "Do not use event/attribute"})
        Me.ddlFactUsageAssociated.Location = New System.Drawing.Point(6, 44)
        Me.ddlFactUsageAssociated.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFactUsageAssociated.Name = "ddlFactUsageAssociated"
        Me.ddlFactUsageAssociated.Size = New System.Drawing.Size(223, 21)
        Me.ddlFactUsageAssociated.TabIndex = 15
        '
        'ASOptionPossessions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpAdmon)
        Me.Name = "ASOptionPossessions"
        Me.Size = New System.Drawing.Size(239, 317)
        Me.grpAdmon.ResumeLayout(False)
        Me.grpAdmon.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpAdmon As GroupBox
    Friend WithEvents Label39 As Label
    Friend WithEvents txtFactNameKey As clsExtendedTextBox
    Friend WithEvents ddlFactUsageKey As clsExtendedComboBox
    Friend WithEvents chkPossessionKey As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkBeforeDeathProbateKey As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkAfterWillAssociated As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFactNameAssociated As clsExtendedTextBox
    Friend WithEvents ddlFactUsageAssociated As clsExtendedComboBox
    Friend WithEvents chkPossessionAssociated As CheckBox
    Friend WithEvents chkAfterProbateAssociated As CheckBox
End Class
