<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRepository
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
        Me.PanExisting = New System.Windows.Forms.Panel()
        Me.RadExisting = New System.Windows.Forms.RadioButton()
        Me.RadNoRepos = New System.Windows.Forms.RadioButton()
        Me.RadNew = New System.Windows.Forms.RadioButton()
        Me.chkBookmark = New System.Windows.Forms.CheckBox()
        Me.PanNewSubPanel = New System.Windows.Forms.Panel()
        Me.txtCustomID = New AncestralSources.clsExtendedTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtNote = New AncestralSources.clsExtendedTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtWebsite = New AncestralSources.clsExtendedTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEmail = New AncestralSources.clsExtendedTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTelephone = New AncestralSources.clsExtendedTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAddress = New AncestralSources.clsExtendedTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtName = New AncestralSources.clsExtendedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.panExistingSubPanel = New System.Windows.Forms.Panel()
        Me.chkRepoContains = New System.Windows.Forms.CheckBox()
        Me.txtFilter = New AncestralSources.clsExtendedTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ddlRepos = New AncestralSources.clsExtendedComboBox()
        Me.PanExisting.SuspendLayout()
        Me.PanNewSubPanel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.panExistingSubPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanExisting
        '
        Me.PanExisting.Controls.Add(Me.RadExisting)
        Me.PanExisting.Controls.Add(Me.RadNoRepos)
        Me.PanExisting.Controls.Add(Me.RadNew)
        Me.PanExisting.Controls.Add(Me.chkBookmark)
        Me.PanExisting.Controls.Add(Me.PanNewSubPanel)
        Me.PanExisting.Location = New System.Drawing.Point(8, 7)
        Me.PanExisting.Name = "PanExisting"
        Me.PanExisting.Size = New System.Drawing.Size(474, 422)
        Me.PanExisting.TabIndex = 0
        '
        'RadExisting
        '
        Me.RadExisting.AutoSize = True
        Me.RadExisting.Location = New System.Drawing.Point(20, 6)
        Me.RadExisting.Name = "RadExisting"
        Me.RadExisting.Size = New System.Drawing.Size(215, 17)
        Me.RadExisting.TabIndex = 0
        Me.RadExisting.TabStop = True
        Me.RadExisting.Tag = "A"
        Me.RadExisting.Text = "Link an existing repository to this source:"
        Me.RadExisting.UseVisualStyleBackColor = True
        '
        'RadNoRepos
        '
        Me.RadNoRepos.AutoSize = True
        Me.RadNoRepos.Location = New System.Drawing.Point(20, 396)
        Me.RadNoRepos.Name = "RadNoRepos"
        Me.RadNoRepos.Size = New System.Drawing.Size(147, 17)
        Me.RadNoRepos.TabIndex = 8
        Me.RadNoRepos.TabStop = True
        Me.RadNoRepos.Tag = "A"
        Me.RadNoRepos.Text = "Do not record a repository"
        Me.RadNoRepos.UseVisualStyleBackColor = True
        '
        'RadNew
        '
        Me.RadNew.AutoSize = True
        Me.RadNew.Location = New System.Drawing.Point(20, 98)
        Me.RadNew.Name = "RadNew"
        Me.RadNew.Size = New System.Drawing.Size(194, 17)
        Me.RadNew.TabIndex = 7
        Me.RadNew.TabStop = True
        Me.RadNew.Tag = "A"
        Me.RadNew.Text = "Link a new repository to this source:"
        Me.RadNew.UseVisualStyleBackColor = True
        '
        'chkBookmark
        '
        Me.chkBookmark.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBookmark.AutoSize = True
        Me.chkBookmark.Location = New System.Drawing.Point(381, 7)
        Me.chkBookmark.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBookmark.Name = "chkBookmark"
        Me.chkBookmark.Size = New System.Drawing.Size(86, 17)
        Me.chkBookmark.TabIndex = 12
        Me.chkBookmark.Text = "Bookmarked"
        Me.chkBookmark.UseVisualStyleBackColor = True
        '
        'PanNewSubPanel
        '
        Me.PanNewSubPanel.Controls.Add(Me.txtCustomID)
        Me.PanNewSubPanel.Controls.Add(Me.Label8)
        Me.PanNewSubPanel.Controls.Add(Me.txtNote)
        Me.PanNewSubPanel.Controls.Add(Me.Label7)
        Me.PanNewSubPanel.Controls.Add(Me.txtWebsite)
        Me.PanNewSubPanel.Controls.Add(Me.Label6)
        Me.PanNewSubPanel.Controls.Add(Me.txtEmail)
        Me.PanNewSubPanel.Controls.Add(Me.Label5)
        Me.PanNewSubPanel.Controls.Add(Me.txtTelephone)
        Me.PanNewSubPanel.Controls.Add(Me.Label4)
        Me.PanNewSubPanel.Controls.Add(Me.txtAddress)
        Me.PanNewSubPanel.Controls.Add(Me.Label3)
        Me.PanNewSubPanel.Controls.Add(Me.txtName)
        Me.PanNewSubPanel.Controls.Add(Me.Label2)
        Me.PanNewSubPanel.Enabled = False
        Me.PanNewSubPanel.Location = New System.Drawing.Point(35, 122)
        Me.PanNewSubPanel.Name = "PanNewSubPanel"
        Me.PanNewSubPanel.Size = New System.Drawing.Size(435, 265)
        Me.PanNewSubPanel.TabIndex = 4
        '
        'txtCustomID
        '
        Me.txtCustomID.AllowAccents = True
        Me.txtCustomID.Location = New System.Drawing.Point(88, 235)
        Me.txtCustomID.Name = "txtCustomID"
        Me.txtCustomID.Size = New System.Drawing.Size(334, 20)
        Me.txtCustomID.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 238)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "Custom ID:"
        '
        'txtNote
        '
        Me.txtNote.AllowAccents = True
        Me.txtNote.Location = New System.Drawing.Point(88, 179)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(334, 50)
        Me.txtNote.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 179)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 13)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Note:"
        '
        'txtWebsite
        '
        Me.txtWebsite.AllowAccents = True
        Me.txtWebsite.Location = New System.Drawing.Point(88, 150)
        Me.txtWebsite.Name = "txtWebsite"
        Me.txtWebsite.Size = New System.Drawing.Size(334, 20)
        Me.txtWebsite.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Website:"
        '
        'txtEmail
        '
        Me.txtEmail.AllowAccents = True
        Me.txtEmail.Location = New System.Drawing.Point(88, 124)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(334, 20)
        Me.txtEmail.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Email:"
        '
        'txtTelephone
        '
        Me.txtTelephone.AllowAccents = True
        Me.txtTelephone.Location = New System.Drawing.Point(88, 98)
        Me.txtTelephone.Name = "txtTelephone"
        Me.txtTelephone.Size = New System.Drawing.Size(334, 20)
        Me.txtTelephone.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Telephone:"
        '
        'txtAddress
        '
        Me.txtAddress.AllowAccents = True
        Me.txtAddress.Location = New System.Drawing.Point(88, 32)
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAddress.Size = New System.Drawing.Size(334, 60)
        Me.txtAddress.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Address:"
        '
        'txtName
        '
        Me.txtName.AllowAccents = True
        Me.txtName.Location = New System.Drawing.Point(88, 6)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(334, 20)
        Me.txtName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Name:"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdHelp)
        Me.Panel2.Controls.Add(Me.cmdCancel)
        Me.Panel2.Controls.Add(Me.cmdOK)
        Me.Panel2.Location = New System.Drawing.Point(8, 435)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(474, 37)
        Me.Panel2.TabIndex = 3
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(282, 7)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(75, 23)
        Me.cmdHelp.TabIndex = 2
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(201, 7)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(118, 7)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'panExistingSubPanel
        '
        Me.panExistingSubPanel.Controls.Add(Me.chkRepoContains)
        Me.panExistingSubPanel.Controls.Add(Me.txtFilter)
        Me.panExistingSubPanel.Controls.Add(Me.Label9)
        Me.panExistingSubPanel.Controls.Add(Me.Label1)
        Me.panExistingSubPanel.Controls.Add(Me.ddlRepos)
        Me.panExistingSubPanel.Location = New System.Drawing.Point(43, 36)
        Me.panExistingSubPanel.Name = "panExistingSubPanel"
        Me.panExistingSubPanel.Size = New System.Drawing.Size(435, 62)
        Me.panExistingSubPanel.TabIndex = 9
        '
        'chkRepoContains
        '
        Me.chkRepoContains.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRepoContains.AutoSize = True
        Me.chkRepoContains.Location = New System.Drawing.Point(346, 10)
        Me.chkRepoContains.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkRepoContains.Name = "chkRepoContains"
        Me.chkRepoContains.Size = New System.Drawing.Size(67, 17)
        Me.chkRepoContains.TabIndex = 9
        Me.chkRepoContains.Text = "Contains"
        Me.chkRepoContains.UseVisualStyleBackColor = True
        '
        'txtFilter
        '
        Me.txtFilter.AllowAccents = True
        Me.txtFilter.Location = New System.Drawing.Point(83, 7)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(253, 20)
        Me.txtFilter.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Filter:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Repository:"
        '
        'ddlRepos
        '
        Me.ddlRepos.AutoComplete = False
        Me.ddlRepos.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlRepos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlRepos.FormattingEnabled = True
        Me.ddlRepos.Location = New System.Drawing.Point(83, 32)
        Me.ddlRepos.Name = "ddlRepos"
        Me.ddlRepos.Size = New System.Drawing.Size(334, 21)
        Me.ddlRepos.Sorted = True
        Me.ddlRepos.TabIndex = 11
        '
        'frmRepository
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(490, 476)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.panExistingSubPanel)
        Me.Controls.Add(Me.PanExisting)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRepository"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Repository"
        Me.PanExisting.ResumeLayout(False)
        Me.PanExisting.PerformLayout()
        Me.PanNewSubPanel.ResumeLayout(False)
        Me.PanNewSubPanel.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.panExistingSubPanel.ResumeLayout(False)
        Me.panExistingSubPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanExisting As System.Windows.Forms.Panel
    Friend WithEvents RadExisting As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadNoRepos As RadioButton
    Friend WithEvents RadNew As RadioButton
    Friend WithEvents PanNewSubPanel As Panel
    Friend WithEvents txtCustomID As clsExtendedTextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtNote As clsExtendedTextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtWebsite As clsExtendedTextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtEmail As clsExtendedTextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtTelephone As clsExtendedTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtAddress As clsExtendedTextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtName As clsExtendedTextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdHelp As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdOK As clsExtendedButton
    Friend WithEvents panExistingSubPanel As System.Windows.Forms.Panel
    Friend WithEvents chkRepoContains As System.Windows.Forms.CheckBox
    Friend WithEvents txtFilter As clsExtendedTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkBookmark As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlRepos As clsExtendedComboBox
End Class
