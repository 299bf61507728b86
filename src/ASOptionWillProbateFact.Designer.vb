<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASOptionWillProbateFact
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
        Me.grpWillProbateFact = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.chkNote = New System.Windows.Forms.CheckBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtFactName = New AncestralSources.clsExtendedTextBox()
        Me.ddlFactType = New AncestralSources.clsExtendedComboBox()
        Me.ddlFactUsage = New AncestralSources.clsExtendedComboBox()
        Me.chkWitness = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpWillProbateFact.SuspendLayout
        Me.SuspendLayout
        '
        'grpWillProbateFact
        '
        Me.grpWillProbateFact.Controls.Add(Me.Label40)
        Me.grpWillProbateFact.Controls.Add(Me.chkNote)
        Me.grpWillProbateFact.Controls.Add(Me.Label39)
        Me.grpWillProbateFact.Controls.Add(Me.txtFactName)
        Me.grpWillProbateFact.Controls.Add(Me.ddlFactType)
        Me.grpWillProbateFact.Controls.Add(Me.ddlFactUsage)
        Me.grpWillProbateFact.Controls.Add(Me.chkWitness)
        Me.grpWillProbateFact.Location = New System.Drawing.Point(0, 0)
        Me.grpWillProbateFact.Name = "grpWillProbateFact"
        Me.grpWillProbateFact.Size = New System.Drawing.Size(239, 172)
        Me.grpWillProbateFact.TabIndex = 111
        Me.grpWillProbateFact.TabStop = false
        Me.grpWillProbateFact.Text = "Will - Associated Individuals"
        '
        'Label40
        '
        Me.Label40.AutoSize = true
        Me.Label40.Location = New System.Drawing.Point(9, 87)
        Me.Label40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(54, 13)
        Me.Label40.TabIndex = 38
        Me.Label40.Text = "Fact type:"
        '
        'chkNote
        '
        Me.chkNote.AutoSize = true
        Me.chkNote.Location = New System.Drawing.Point(6, 38)
        Me.chkNote.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNote.Name = "chkNote"
        Me.chkNote.Size = New System.Drawing.Size(107, 17)
        Me.chkNote.TabIndex = 10
        Me.chkNote.Text = "Include Will Note"
        Me.chkNote.UseVisualStyleBackColor = true
        '
        'Label39
        '
        Me.Label39.AutoSize = true
        Me.Label39.Location = New System.Drawing.Point(8, 137)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(60, 13)
        Me.Label39.TabIndex = 36
        Me.Label39.Text = "Fact name:"
        '
        'txtFactName
        '
        Me.txtFactName.AllowAccents = true
        Me.txtFactName.Location = New System.Drawing.Point(70, 134)
        Me.txtFactName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFactName.Name = "txtFactName"
        Me.txtFactName.Size = New System.Drawing.Size(162, 20)
        Me.txtFactName.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.txtFactName, "Specify the name of your custom fact here. Note that"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"this fact type will need to be edit"& _
        "ed in Family Historian to"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ensure that narrative sentences are displayed cor"& _
        "rrectly.")
        '
        'ddlFactType
        '
        Me.ddlFactType.AutoComplete = false
        Me.ddlFactType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFactType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFactType.DropDownWidth = 240
        Me.ddlFactType.FormattingEnabled = true
        Me.ddlFactType.Items.AddRange(New Object() {"Custom Attribute with role as value", "Custom Event"})
        Me.ddlFactType.Location = New System.Drawing.Point(11, 105)
        Me.ddlFactType.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFactType.Name = "ddlFactType"
        Me.ddlFactType.Size = New System.Drawing.Size(221, 21)
        Me.ddlFactType.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.ddlFactType, "You can choose whether to use an attribute or event for"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"your custom fact. An attribute is pr"& _
        "eferable as the role"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"(e.g. beneficiary) will be included as the attribute"& _
        "'s value.")
        '
        'ddlFactUsage
        '
        Me.ddlFactUsage.AutoComplete = false
        Me.ddlFactUsage.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFactUsage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFactUsage.DropDownWidth = 240
        Me.ddlFactUsage.FormattingEnabled = true
        Me.ddlFactUsage.Items.AddRange(New Object() {"Do not create Will assoc. fact (default)", "Use Will assoc. fact if testator is 'just a name'", "Always create Will assocation fact"})
        Me.ddlFactUsage.Location = New System.Drawing.Point(4, 59)
        Me.ddlFactUsage.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFactUsage.Name = "ddlFactUsage"
        Me.ddlFactUsage.Size = New System.Drawing.Size(231, 21)
        Me.ddlFactUsage.TabIndex = 15
        '
        'chkWitness
        '
        Me.chkWitness.AutoSize = true
        Me.chkWitness.Location = New System.Drawing.Point(6, 19)
        Me.chkWitness.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWitness.Name = "chkWitness"
        Me.chkWitness.Size = New System.Drawing.Size(159, 17)
        Me.chkWitness.TabIndex = 5
        Me.chkWitness.Text = "Use witness role for Will fact"
        Me.chkWitness.UseVisualStyleBackColor = true
        '
        'ASOptionWillProbateFact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpWillProbateFact)
        Me.Name = "ASOptionWillProbateFact"
        Me.Size = New System.Drawing.Size(239, 177)
        Me.grpWillProbateFact.ResumeLayout(false)
        Me.grpWillProbateFact.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents grpWillProbateFact As System.Windows.Forms.GroupBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents chkNote As System.Windows.Forms.CheckBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtFactName As AncestralSources.clsExtendedTextBox
    Friend WithEvents ddlFactType As AncestralSources.clsExtendedComboBox
    Friend WithEvents ddlFactUsage As AncestralSources.clsExtendedComboBox
    Friend WithEvents chkWitness As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
