<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASSourcePicker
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
        Me.PanTop = New System.Windows.Forms.Panel()
        Me.chkHyperlinks = New System.Windows.Forms.CheckBox()
        Me.cmdFilter = New AncestralSources.clsExtendedButton()
        Me.chkGenericSources = New System.Windows.Forms.CheckBox()
        Me.chkPlainText = New System.Windows.Forms.CheckBox()
        Me.ddlFilter3 = New AncestralSources.clsExtendedComboBox()
        Me.ddlFilter2 = New AncestralSources.clsExtendedComboBox()
        Me.ddlFilter1 = New AncestralSources.clsExtendedComboBox()
        Me.chkSourceFilter = New System.Windows.Forms.CheckBox()
        Me.chkFilter1 = New System.Windows.Forms.CheckBox()
        Me.txtFilter1 = New AncestralSources.clsExtendedTextBox()
        Me.chkFilter3 = New System.Windows.Forms.CheckBox()
        Me.chkFilter2 = New System.Windows.Forms.CheckBox()
        Me.txtFilter3 = New AncestralSources.clsExtendedTextBox()
        Me.txtFilter2 = New AncestralSources.clsExtendedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ddlSourceType = New AncestralSources.clsExtendedComboBox()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.cmdToggleView = New AncestralSources.clsExtendedButton()
        Me.lblSourceCount = New System.Windows.Forms.Label()
        Me.ddlSources = New AncestralSources.clsExtendedComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PanTop.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanTop
        '
        Me.PanTop.Controls.Add(Me.chkHyperlinks)
        Me.PanTop.Controls.Add(Me.cmdFilter)
        Me.PanTop.Controls.Add(Me.chkGenericSources)
        Me.PanTop.Controls.Add(Me.chkPlainText)
        Me.PanTop.Controls.Add(Me.ddlFilter3)
        Me.PanTop.Controls.Add(Me.ddlFilter2)
        Me.PanTop.Controls.Add(Me.ddlFilter1)
        Me.PanTop.Controls.Add(Me.chkSourceFilter)
        Me.PanTop.Controls.Add(Me.chkFilter1)
        Me.PanTop.Controls.Add(Me.txtFilter1)
        Me.PanTop.Controls.Add(Me.chkFilter3)
        Me.PanTop.Controls.Add(Me.chkFilter2)
        Me.PanTop.Controls.Add(Me.txtFilter3)
        Me.PanTop.Controls.Add(Me.txtFilter2)
        Me.PanTop.Controls.Add(Me.Label1)
        Me.PanTop.Controls.Add(Me.Label3)
        Me.PanTop.Controls.Add(Me.ddlSourceType)
        Me.PanTop.Location = New System.Drawing.Point(0, 0)
        Me.PanTop.Margin = New System.Windows.Forms.Padding(0)
        Me.PanTop.Name = "PanTop"
        Me.PanTop.Size = New System.Drawing.Size(539, 102)
        Me.PanTop.TabIndex = 36
        '
        'chkHyperlinks
        '
        Me.chkHyperlinks.AutoSize = True
        Me.chkHyperlinks.Enabled = False
        Me.chkHyperlinks.Location = New System.Drawing.Point(7, 80)
        Me.chkHyperlinks.Name = "chkHyperlinks"
        Me.chkHyperlinks.Size = New System.Drawing.Size(202, 17)
        Me.chkHyperlinks.TabIndex = 51
        Me.chkHyperlinks.Text = "Rich: No hyper-linked individuals only"
        Me.chkHyperlinks.UseVisualStyleBackColor = True
        Me.chkHyperlinks.Visible = False
        '
        'cmdFilter
        '
        Me.cmdFilter.Location = New System.Drawing.Point(459, 3)
        Me.cmdFilter.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFilter.Name = "cmdFilter"
        Me.cmdFilter.Size = New System.Drawing.Size(76, 23)
        Me.cmdFilter.TabIndex = 10
        Me.cmdFilter.Text = "Apply Filter"
        Me.cmdFilter.UseVisualStyleBackColor = True
        '
        'chkGenericSources
        '
        Me.chkGenericSources.AutoSize = True
        Me.chkGenericSources.Location = New System.Drawing.Point(7, 56)
        Me.chkGenericSources.Margin = New System.Windows.Forms.Padding(4)
        Me.chkGenericSources.Name = "chkGenericSources"
        Me.chkGenericSources.Size = New System.Drawing.Size(127, 17)
        Me.chkGenericSources.TabIndex = 20
        Me.chkGenericSources.Text = "Generic Sources only"
        Me.chkGenericSources.UseVisualStyleBackColor = True
        Me.chkGenericSources.Visible = False
        '
        'chkPlainText
        '
        Me.chkPlainText.AutoSize = True
        Me.chkPlainText.Location = New System.Drawing.Point(7, 32)
        Me.chkPlainText.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPlainText.Name = "chkPlainText"
        Me.chkPlainText.Size = New System.Drawing.Size(146, 17)
        Me.chkPlainText.TabIndex = 15
        Me.chkPlainText.Text = "Plain-text source text only"
        Me.chkPlainText.UseVisualStyleBackColor = True
        Me.chkPlainText.Visible = False
        '
        'ddlFilter3
        '
        Me.ddlFilter3.AutoComplete = False
        Me.ddlFilter3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFilter3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFilter3.FormattingEnabled = True
        Me.ddlFilter3.Items.AddRange(New Object() {"Title contains:", "Title does not contain:"})
        Me.ddlFilter3.Location = New System.Drawing.Point(227, 78)
        Me.ddlFilter3.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFilter3.Name = "ddlFilter3"
        Me.ddlFilter3.Size = New System.Drawing.Size(133, 21)
        Me.ddlFilter3.TabIndex = 55
        '
        'ddlFilter2
        '
        Me.ddlFilter2.AutoComplete = False
        Me.ddlFilter2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFilter2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFilter2.FormattingEnabled = True
        Me.ddlFilter2.Items.AddRange(New Object() {"Title contains:", "Title does not contain:"})
        Me.ddlFilter2.Location = New System.Drawing.Point(227, 54)
        Me.ddlFilter2.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFilter2.Name = "ddlFilter2"
        Me.ddlFilter2.Size = New System.Drawing.Size(133, 21)
        Me.ddlFilter2.TabIndex = 40
        '
        'ddlFilter1
        '
        Me.ddlFilter1.AutoComplete = False
        Me.ddlFilter1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlFilter1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFilter1.FormattingEnabled = True
        Me.ddlFilter1.Items.AddRange(New Object() {"Title contains:", "Title does not contain:"})
        Me.ddlFilter1.Location = New System.Drawing.Point(227, 30)
        Me.ddlFilter1.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlFilter1.Name = "ddlFilter1"
        Me.ddlFilter1.Size = New System.Drawing.Size(133, 21)
        Me.ddlFilter1.TabIndex = 25
        '
        'chkSourceFilter
        '
        Me.chkSourceFilter.AutoSize = True
        Me.chkSourceFilter.Checked = True
        Me.chkSourceFilter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSourceFilter.Location = New System.Drawing.Point(282, 8)
        Me.chkSourceFilter.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSourceFilter.Name = "chkSourceFilter"
        Me.chkSourceFilter.Size = New System.Drawing.Size(180, 17)
        Me.chkSourceFilter.TabIndex = 5
        Me.chkSourceFilter.Text = "Source Filter (see Options) and..."
        Me.chkSourceFilter.UseVisualStyleBackColor = True
        '
        'chkFilter1
        '
        Me.chkFilter1.AutoSize = True
        Me.chkFilter1.Checked = True
        Me.chkFilter1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilter1.Location = New System.Drawing.Point(459, 32)
        Me.chkFilter1.Margin = New System.Windows.Forms.Padding(4)
        Me.chkFilter1.Name = "chkFilter1"
        Me.chkFilter1.Size = New System.Drawing.Size(83, 17)
        Me.chkFilter1.TabIndex = 35
        Me.chkFilter1.Text = "Whole word"
        Me.chkFilter1.UseVisualStyleBackColor = True
        '
        'txtFilter1
        '
        Me.txtFilter1.AllowAccents = True
        Me.txtFilter1.Location = New System.Drawing.Point(368, 30)
        Me.txtFilter1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFilter1.Name = "txtFilter1"
        Me.txtFilter1.Size = New System.Drawing.Size(72, 20)
        Me.txtFilter1.TabIndex = 30
        '
        'chkFilter3
        '
        Me.chkFilter3.AutoSize = True
        Me.chkFilter3.Checked = True
        Me.chkFilter3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilter3.Location = New System.Drawing.Point(459, 80)
        Me.chkFilter3.Margin = New System.Windows.Forms.Padding(4)
        Me.chkFilter3.Name = "chkFilter3"
        Me.chkFilter3.Size = New System.Drawing.Size(83, 17)
        Me.chkFilter3.TabIndex = 65
        Me.chkFilter3.Text = "Whole word"
        Me.chkFilter3.UseVisualStyleBackColor = True
        '
        'chkFilter2
        '
        Me.chkFilter2.AutoSize = True
        Me.chkFilter2.Checked = True
        Me.chkFilter2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilter2.Location = New System.Drawing.Point(459, 56)
        Me.chkFilter2.Margin = New System.Windows.Forms.Padding(4)
        Me.chkFilter2.Name = "chkFilter2"
        Me.chkFilter2.Size = New System.Drawing.Size(83, 17)
        Me.chkFilter2.TabIndex = 50
        Me.chkFilter2.Text = "Whole word"
        Me.chkFilter2.UseVisualStyleBackColor = True
        '
        'txtFilter3
        '
        Me.txtFilter3.AllowAccents = True
        Me.txtFilter3.Location = New System.Drawing.Point(368, 78)
        Me.txtFilter3.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFilter3.Name = "txtFilter3"
        Me.txtFilter3.Size = New System.Drawing.Size(72, 20)
        Me.txtFilter3.TabIndex = 60
        '
        'txtFilter2
        '
        Me.txtFilter2.AllowAccents = True
        Me.txtFilter2.Location = New System.Drawing.Point(368, 54)
        Me.txtFilter2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFilter2.Name = "txtFilter2"
        Me.txtFilter2.Size = New System.Drawing.Size(72, 20)
        Me.txtFilter2.TabIndex = 45
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(220, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Filter"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Record Type:"
        '
        'ddlSourceType
        '
        Me.ddlSourceType.AutoComplete = False
        Me.ddlSourceType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSourceType.FormattingEnabled = True
        Me.ddlSourceType.Location = New System.Drawing.Point(83, 6)
        Me.ddlSourceType.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlSourceType.Name = "ddlSourceType"
        Me.ddlSourceType.Size = New System.Drawing.Size(122, 21)
        Me.ddlSourceType.TabIndex = 1
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.cmdToggleView)
        Me.panBottom.Controls.Add(Me.lblSourceCount)
        Me.panBottom.Controls.Add(Me.ddlSources)
        Me.panBottom.Controls.Add(Me.Label6)
        Me.panBottom.Location = New System.Drawing.Point(0, 103)
        Me.panBottom.Margin = New System.Windows.Forms.Padding(0)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(539, 37)
        Me.panBottom.TabIndex = 37
        '
        'cmdToggleView
        '
        Me.cmdToggleView.Location = New System.Drawing.Point(459, 18)
        Me.cmdToggleView.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdToggleView.Name = "cmdToggleView"
        Me.cmdToggleView.Size = New System.Drawing.Size(76, 18)
        Me.cmdToggleView.TabIndex = 75
        Me.cmdToggleView.Text = "^"
        Me.cmdToggleView.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdToggleView.UseVisualStyleBackColor = True
        '
        'lblSourceCount
        '
        Me.lblSourceCount.AutoSize = True
        Me.lblSourceCount.Location = New System.Drawing.Point(407, 4)
        Me.lblSourceCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSourceCount.Name = "lblSourceCount"
        Me.lblSourceCount.Size = New System.Drawing.Size(0, 13)
        Me.lblSourceCount.TabIndex = 38
        '
        'ddlSources
        '
        Me.ddlSources.AutoComplete = False
        Me.ddlSources.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlSources.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSources.FormattingEnabled = True
        Me.ddlSources.Location = New System.Drawing.Point(58, 1)
        Me.ddlSources.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlSources.Name = "ddlSources"
        Me.ddlSources.Size = New System.Drawing.Size(341, 21)
        Me.ddlSources.TabIndex = 70
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 4)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Source:"
        '
        'ASSourcePicker
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.PanTop)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ASSourcePicker"
        Me.Size = New System.Drawing.Size(539, 140)
        Me.PanTop.ResumeLayout(False)
        Me.PanTop.PerformLayout()
        Me.panBottom.ResumeLayout(False)
        Me.panBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanTop As System.Windows.Forms.Panel
    Friend WithEvents chkGenericSources As CheckBox
    Friend WithEvents chkPlainText As CheckBox
    Friend WithEvents chkSourceFilter As CheckBox
    Friend WithEvents chkFilter1 As CheckBox
    Friend WithEvents chkFilter3 As CheckBox
    Friend WithEvents chkFilter2 As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents panBottom As Panel
    Friend WithEvents lblSourceCount As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents chkHyperlinks As CheckBox
    Friend WithEvents cmdFilter As clsExtendedButton
    Friend WithEvents ddlFilter3 As clsExtendedComboBox
    Friend WithEvents ddlFilter2 As clsExtendedComboBox
    Friend WithEvents ddlFilter1 As clsExtendedComboBox
    Friend WithEvents txtFilter1 As clsExtendedTextBox
    Friend WithEvents txtFilter3 As clsExtendedTextBox
    Friend WithEvents txtFilter2 As clsExtendedTextBox
    Friend WithEvents ddlSourceType As clsExtendedComboBox
    Friend WithEvents cmdToggleView As clsExtendedButton
    Friend WithEvents ddlSources As clsExtendedComboBox
End Class
