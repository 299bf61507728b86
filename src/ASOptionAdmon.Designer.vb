<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASOptionAdmon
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ASOptionAdmon))
        Me.grpAdmon = New System.Windows.Forms.GroupBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtFactName = New AncestralSources.clsExtendedTextBox()
        Me.ddlFactUsage = New AncestralSources.clsExtendedComboBox()
        Me.chkAdmon = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpAdmon.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAdmon
        '
        Me.grpAdmon.Controls.Add(Me.Label39)
        Me.grpAdmon.Controls.Add(Me.txtFactName)
        Me.grpAdmon.Controls.Add(Me.ddlFactUsage)
        Me.grpAdmon.Controls.Add(Me.chkAdmon)
        Me.grpAdmon.Location = New System.Drawing.Point(0, 0)
        Me.grpAdmon.Name = "grpAdmon"
        Me.grpAdmon.Size = New System.Drawing.Size(236, 108)
        Me.grpAdmon.TabIndex = 112
        Me.grpAdmon.TabStop = False
        Me.grpAdmon.Text = "Letters of Administration (Admon)"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(7, 78)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(67, 13)
        Me.Label39.TabIndex = 36
        Me.Label39.Text = "Event name:"
        '
        'txtFactName
        '
        Me.txtFactName.AllowAccents = True
        Me.txtFactName.Enabled = False
        Me.txtFactName.Location = New System.Drawing.Point(82, 75)
        Me.txtFactName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFactName.Name = "txtFactName"
        Me.txtFactName.Size = New System.Drawing.Size(147, 20)
        Me.txtFactName.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.txtFactName, "Specify the name of your custom event here. Note that" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "this event type will need to be edited in" &
        " Family Historian to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ensure that narrative sentences are displayed corrr" &
        "ectly." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ddlFactUsage
        '
        Me.ddlFactUsage.AutoComplete = False
        Me.ddlFactUsage.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFactUsage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFactUsage.DropDownWidth = 240
        Me.ddlFactUsage.FormattingEnabled = True
        Me.ddlFactUsage.Items.AddRange(New Object() {"Use Probate Fact", "Use Custom Event"})
        Me.ddlFactUsage.Location = New System.Drawing.Point(6, 44)
        Me.ddlFactUsage.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFactUsage.Name = "ddlFactUsage"
        Me.ddlFactUsage.Size = New System.Drawing.Size(223, 21)
        Me.ddlFactUsage.TabIndex = 15
        '
        'chkAdmon
        '
        Me.chkAdmon.AutoSize = True
        Me.chkAdmon.Location = New System.Drawing.Point(6, 19)
        Me.chkAdmon.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAdmon.Name = "chkAdmon"
        Me.chkAdmon.Size = New System.Drawing.Size(128, 17)
        Me.chkAdmon.TabIndex = 5
        Me.chkAdmon.Text = "Show Admon Options"
        Me.ToolTip1.SetToolTip(Me.chkAdmon, resources.GetString("chkAdmon.ToolTip"))
        Me.chkAdmon.UseVisualStyleBackColor = True
        '
        'ASOptionAdmon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpAdmon)
        Me.Name = "ASOptionAdmon"
        Me.Size = New System.Drawing.Size(239, 112)
        Me.grpAdmon.ResumeLayout(False)
        Me.grpAdmon.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAdmon As System.Windows.Forms.GroupBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtFactName As AncestralSources.clsExtendedTextBox
    Friend WithEvents ddlFactUsage As AncestralSources.clsExtendedComboBox
    Friend WithEvents chkAdmon As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
