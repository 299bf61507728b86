<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASOptionEstateValue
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
        Me.grpEstateValue = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFactName = New AncestralSources.clsExtendedTextBox()
        Me.ddlFactUsage = New AncestralSources.clsExtendedComboBox()
        Me.chkEstateValue = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpEstateValue.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpEstateValue
        '
        Me.grpEstateValue.Controls.Add(Me.Label1)
        Me.grpEstateValue.Controls.Add(Me.txtFactName)
        Me.grpEstateValue.Controls.Add(Me.ddlFactUsage)
        Me.grpEstateValue.Controls.Add(Me.chkEstateValue)
        Me.grpEstateValue.Location = New System.Drawing.Point(0, 0)
        Me.grpEstateValue.Name = "grpEstateValue"
        Me.grpEstateValue.Size = New System.Drawing.Size(236, 108)
        Me.grpEstateValue.TabIndex = 0
        Me.grpEstateValue.TabStop = False
        Me.grpEstateValue.Text = "Estate Value"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 78)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Fact name:"
        '
        'txtFactName
        '
        Me.txtFactName.AllowAccents = True
        Me.txtFactName.Enabled = False
        Me.txtFactName.Location = New System.Drawing.Point(82, 75)
        Me.txtFactName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFactName.Name = "txtFactName"
        Me.txtFactName.Size = New System.Drawing.Size(147, 20)
        Me.txtFactName.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtFactName, "Specify the name of your custom fact here. Note that" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "this fact type will need to be edited in Family Historian to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ensure that narrative sentences are displayed correctly.")
        '
        'ddlFactUsage
        '
        Me.ddlFactUsage.AutoComplete = False
        Me.ddlFactUsage.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFactUsage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFactUsage.DropDownWidth = 240
        Me.ddlFactUsage.Enabled = False
        Me.ddlFactUsage.FormattingEnabled = True
        Me.ddlFactUsage.Items.AddRange(New Object() {"Add to Probate Fact", "Use Custom Attribute", "Use Custom Event"})
        Me.ddlFactUsage.Location = New System.Drawing.Point(6, 44)
        Me.ddlFactUsage.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFactUsage.Name = "ddlFactUsage"
        Me.ddlFactUsage.Size = New System.Drawing.Size(223, 21)
        Me.ddlFactUsage.TabIndex = 1
        '
        'chkEstateValue
        '
        Me.chkEstateValue.AutoSize = True
        Me.chkEstateValue.Location = New System.Drawing.Point(6, 19)
        Me.chkEstateValue.Margin = New System.Windows.Forms.Padding(4)
        Me.chkEstateValue.Name = "chkEstateValue"
        Me.chkEstateValue.Size = New System.Drawing.Size(115, 17)
        Me.chkEstateValue.TabIndex = 0
        Me.chkEstateValue.Text = "Show Estate Value"
        Me.ToolTip1.SetToolTip(Me.chkEstateValue, "A text box for entry of the value of the estate" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "as recorded in the probate.")
        Me.chkEstateValue.UseVisualStyleBackColor = True
        '
        'ASOptionEstateValue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpEstateValue)
        Me.Name = "ASOptionEstateValue"
        Me.Size = New System.Drawing.Size(239, 112)
        Me.grpEstateValue.ResumeLayout(False)
        Me.grpEstateValue.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpEstateValue As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFactName As AncestralSources.clsExtendedTextBox
    Friend WithEvents ddlFactUsage As AncestralSources.clsExtendedComboBox
    Friend WithEvents chkEstateValue As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
