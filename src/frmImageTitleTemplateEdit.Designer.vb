<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageTitleTemplateEdit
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
        Me.PanTitle = New System.Windows.Forms.Panel()
        Me.LabImageTitle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.ddlSpouse = New AncestralSources.clsExtendedComboBox()
        Me.LabSpouse = New System.Windows.Forms.Label()
        Me.ddlKeyPerson = New AncestralSources.clsExtendedComboBox()
        Me.txtReference = New AncestralSources.clsExtendedTextBox()
        Me.txtOther = New AncestralSources.clsExtendedTextBox()
        Me.txtAddress = New AncestralSources.clsExtendedTextBox()
        Me.txtPlace = New AncestralSources.clsExtendedTextBox()
        Me.TxtDate = New AncestralSources.clsExtendedTextBox()
        Me.LabKeyPerson = New System.Windows.Forms.Label()
        Me.LabReference = New System.Windows.Forms.Label()
        Me.LabOther = New System.Windows.Forms.Label()
        Me.LabAddress = New System.Windows.Forms.Label()
        Me.LabPlace = New System.Windows.Forms.Label()
        Me.labDate = New System.Windows.Forms.Label()
        Me.LabCensus = New System.Windows.Forms.Label()
        Me.ddlCensus = New AncestralSources.clsExtendedComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanButtons = New System.Windows.Forms.Panel()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanTitle.SuspendLayout()
        Me.PanMain.SuspendLayout()
        Me.PanButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanTitle
        '
        Me.PanTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanTitle.Controls.Add(Me.LabImageTitle)
        Me.PanTitle.Controls.Add(Me.Label1)
        Me.PanTitle.Location = New System.Drawing.Point(4, 4)
        Me.PanTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.PanTitle.Name = "PanTitle"
        Me.PanTitle.Size = New System.Drawing.Size(385, 65)
        Me.PanTitle.TabIndex = 0
        '
        'LabImageTitle
        '
        Me.LabImageTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabImageTitle.Location = New System.Drawing.Point(18, 28)
        Me.LabImageTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabImageTitle.Name = "LabImageTitle"
        Me.LabImageTitle.Size = New System.Drawing.Size(364, 26)
        Me.LabImageTitle.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(230, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Current image title based on template would be:"
        '
        'PanMain
        '
        Me.PanMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanMain.AutoScroll = True
        Me.PanMain.Controls.Add(Me.ddlSpouse)
        Me.PanMain.Controls.Add(Me.LabSpouse)
        Me.PanMain.Controls.Add(Me.ddlKeyPerson)
        Me.PanMain.Controls.Add(Me.txtReference)
        Me.PanMain.Controls.Add(Me.txtOther)
        Me.PanMain.Controls.Add(Me.txtAddress)
        Me.PanMain.Controls.Add(Me.txtPlace)
        Me.PanMain.Controls.Add(Me.TxtDate)
        Me.PanMain.Controls.Add(Me.LabKeyPerson)
        Me.PanMain.Controls.Add(Me.LabReference)
        Me.PanMain.Controls.Add(Me.LabOther)
        Me.PanMain.Controls.Add(Me.LabAddress)
        Me.PanMain.Controls.Add(Me.LabPlace)
        Me.PanMain.Controls.Add(Me.labDate)
        Me.PanMain.Controls.Add(Me.LabCensus)
        Me.PanMain.Controls.Add(Me.ddlCensus)
        Me.PanMain.Controls.Add(Me.Label2)
        Me.PanMain.Location = New System.Drawing.Point(4, 76)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(385, 272)
        Me.PanMain.TabIndex = 1
        '
        'ddlSpouse
        '
        Me.ddlSpouse.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlSpouse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSpouse.FormattingEnabled = True
        Me.ddlSpouse.Location = New System.Drawing.Point(93, 243)
        Me.ddlSpouse.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlSpouse.Name = "ddlSpouse"
        Me.ddlSpouse.Size = New System.Drawing.Size(282, 21)
        Me.ddlSpouse.Sorted = True
        Me.ddlSpouse.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.ddlSpouse, "The spouse of the key person for this entry, where relevant")
        '
        'LabSpouse
        '
        Me.LabSpouse.AutoSize = True
        Me.LabSpouse.Location = New System.Drawing.Point(18, 246)
        Me.LabSpouse.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabSpouse.Name = "LabSpouse"
        Me.LabSpouse.Size = New System.Drawing.Size(46, 13)
        Me.LabSpouse.TabIndex = 11
        Me.LabSpouse.Text = "Spouse:"
        '
        'ddlKeyPerson
        '
        Me.ddlKeyPerson.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlKeyPerson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlKeyPerson.FormattingEnabled = True
        Me.ddlKeyPerson.Location = New System.Drawing.Point(93, 213)
        Me.ddlKeyPerson.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlKeyPerson.Name = "ddlKeyPerson"
        Me.ddlKeyPerson.Size = New System.Drawing.Size(282, 21)
        Me.ddlKeyPerson.Sorted = True
        Me.ddlKeyPerson.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.ddlKeyPerson, "The key person for this entry, e.g. subject of the event, head of census househol" &
        "d, etc.")
        '
        'txtReference
        '
        Me.txtReference.AllowAccents = True
        Me.txtReference.Location = New System.Drawing.Point(112, 182)
        Me.txtReference.Margin = New System.Windows.Forms.Padding(4)
        Me.txtReference.Name = "txtReference"
        Me.txtReference.Size = New System.Drawing.Size(262, 20)
        Me.txtReference.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtReference, "The data you would normally enter in the 'Reference ID' box on the main screen fo" &
        "r this type of source entry")
        '
        'txtOther
        '
        Me.txtOther.AllowAccents = True
        Me.txtOther.Location = New System.Drawing.Point(93, 156)
        Me.txtOther.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOther.Name = "txtOther"
        Me.txtOther.Size = New System.Drawing.Size(282, 20)
        Me.txtOther.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtOther, "The data you would normally enter in the 'Other Info' box on the main screen for " &
        "this type of source entry")
        '
        'txtAddress
        '
        Me.txtAddress.AllowAccents = True
        Me.txtAddress.Location = New System.Drawing.Point(77, 126)
        Me.txtAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(298, 20)
        Me.txtAddress.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtAddress, "The address where the event took place")
        '
        'txtPlace
        '
        Me.txtPlace.AllowAccents = True
        Me.txtPlace.Location = New System.Drawing.Point(77, 98)
        Me.txtPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPlace.Name = "txtPlace"
        Me.txtPlace.Size = New System.Drawing.Size(298, 20)
        Me.txtPlace.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtPlace, "The place where the event took place")
        '
        'TxtDate
        '
        Me.TxtDate.AllowAccents = False
        Me.TxtDate.Location = New System.Drawing.Point(77, 70)
        Me.TxtDate.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtDate.Name = "TxtDate"
        Me.TxtDate.Size = New System.Drawing.Size(207, 20)
        Me.TxtDate.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtDate, "The date of the event")
        '
        'LabKeyPerson
        '
        Me.LabKeyPerson.AutoSize = True
        Me.LabKeyPerson.Location = New System.Drawing.Point(18, 213)
        Me.LabKeyPerson.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabKeyPerson.Name = "LabKeyPerson"
        Me.LabKeyPerson.Size = New System.Drawing.Size(63, 13)
        Me.LabKeyPerson.TabIndex = 9
        Me.LabKeyPerson.Text = "Key person:"
        '
        'LabReference
        '
        Me.LabReference.AutoSize = True
        Me.LabReference.Location = New System.Drawing.Point(18, 185)
        Me.LabReference.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabReference.Name = "LabReference"
        Me.LabReference.Size = New System.Drawing.Size(74, 13)
        Me.LabReference.TabIndex = 8
        Me.LabReference.Text = "Reference ID:"
        '
        'LabOther
        '
        Me.LabOther.AutoSize = True
        Me.LabOther.Location = New System.Drawing.Point(18, 159)
        Me.LabOther.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabOther.Name = "LabOther"
        Me.LabOther.Size = New System.Drawing.Size(57, 13)
        Me.LabOther.TabIndex = 7
        Me.LabOther.Text = "Other Info:"
        '
        'LabAddress
        '
        Me.LabAddress.AutoSize = True
        Me.LabAddress.Location = New System.Drawing.Point(18, 129)
        Me.LabAddress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabAddress.Name = "LabAddress"
        Me.LabAddress.Size = New System.Drawing.Size(48, 13)
        Me.LabAddress.TabIndex = 6
        Me.LabAddress.Text = "Address:"
        '
        'LabPlace
        '
        Me.LabPlace.AutoSize = True
        Me.LabPlace.Location = New System.Drawing.Point(18, 101)
        Me.LabPlace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabPlace.Name = "LabPlace"
        Me.LabPlace.Size = New System.Drawing.Size(37, 13)
        Me.LabPlace.TabIndex = 5
        Me.LabPlace.Text = "Place:"
        '
        'labDate
        '
        Me.labDate.AutoSize = True
        Me.labDate.Location = New System.Drawing.Point(18, 73)
        Me.labDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labDate.Name = "labDate"
        Me.labDate.Size = New System.Drawing.Size(33, 13)
        Me.labDate.TabIndex = 4
        Me.labDate.Text = "Date:"
        '
        'LabCensus
        '
        Me.LabCensus.AutoSize = True
        Me.LabCensus.Location = New System.Drawing.Point(18, 42)
        Me.LabCensus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabCensus.Name = "LabCensus"
        Me.LabCensus.Size = New System.Drawing.Size(45, 13)
        Me.LabCensus.TabIndex = 3
        Me.LabCensus.Text = "Census:"
        '
        'ddlCensus
        '
        Me.ddlCensus.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlCensus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCensus.FormattingEnabled = True
        Me.ddlCensus.Location = New System.Drawing.Point(77, 39)
        Me.ddlCensus.Margin = New System.Windows.Forms.Padding(4)
        Me.ddlCensus.Name = "ddlCensus"
        Me.ddlCensus.Size = New System.Drawing.Size(298, 21)
        Me.ddlCensus.Sorted = True
        Me.ddlCensus.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ddlCensus, "If this is a census source then select the appropriate census country and date he" &
        "re")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 10)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(254, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Template elements (irrelevant items are not editable):"
        '
        'PanButtons
        '
        Me.PanButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanButtons.Controls.Add(Me.cmdCancel)
        Me.PanButtons.Controls.Add(Me.cmdOK)
        Me.PanButtons.Location = New System.Drawing.Point(4, 355)
        Me.PanButtons.Margin = New System.Windows.Forms.Padding(4)
        Me.PanButtons.Name = "PanButtons"
        Me.PanButtons.Size = New System.Drawing.Size(385, 52)
        Me.PanButtons.TabIndex = 2
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(197, 14)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel changes to the template data")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(112, 14)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.cmdOK, "Confirm data to fill in template")
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'frmImageTitleTemplateEdit
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(394, 410)
        Me.Controls.Add(Me.PanButtons)
        Me.Controls.Add(Me.PanMain)
        Me.Controls.Add(Me.PanTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImageTitleTemplateEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Edit Image Title Elements"
        Me.PanTitle.ResumeLayout(False)
        Me.PanTitle.PerformLayout()
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.PanButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanTitle As Panel
    Friend WithEvents LabImageTitle As Label
    Friend WithEvents PanMain As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents PanButtons As Panel
    Friend WithEvents LabCensus As Label
    Friend WithEvents ddlCensus As clsExtendedComboBox
    Friend WithEvents LabPlace As Label
    Friend WithEvents labDate As Label
    Friend WithEvents LabOther As Label
    Friend WithEvents LabAddress As Label
    Friend WithEvents LabReference As Label
    Friend WithEvents txtReference As clsExtendedTextBox
    Friend WithEvents txtOther As clsExtendedTextBox
    Friend WithEvents txtAddress As clsExtendedTextBox
    Friend WithEvents txtPlace As clsExtendedTextBox
    Friend WithEvents TxtDate As clsExtendedTextBox
    Friend WithEvents LabKeyPerson As Label
    Friend WithEvents ddlKeyPerson As clsExtendedComboBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ddlSpouse As clsExtendedComboBox
    Friend WithEvents LabSpouse As Label
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdOK As clsExtendedButton
End Class
