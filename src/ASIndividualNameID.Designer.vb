<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASIndividualNameID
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
        Me.LabIDCaption = New System.Windows.Forms.Label()
        Me.LabCIDCaption = New System.Windows.Forms.Label()
        Me.LabID = New System.Windows.Forms.Label()
        Me.chkName = New System.Windows.Forms.CheckBox()
        Me.lblGender = New System.Windows.Forms.Label()
        Me.lnkReset = New System.Windows.Forms.LinkLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkDeceased = New System.Windows.Forms.CheckBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.labJustAName = New System.Windows.Forms.Label()
        Me.ddlGender = New AncestralSources.clsExtendedComboBox()
        Me.txtCID = New AncestralSources.clsExtendedTextBox()
        Me.TxtName = New AncestralSources.clsExtendedTextBox()
        Me.SuspendLayout()
        '
        'LabIDCaption
        '
        Me.LabIDCaption.AutoSize = True
        Me.LabIDCaption.Location = New System.Drawing.Point(308, 7)
        Me.LabIDCaption.Name = "LabIDCaption"
        Me.LabIDCaption.Size = New System.Drawing.Size(21, 13)
        Me.LabIDCaption.TabIndex = 2
        Me.LabIDCaption.Text = "ID:"
        '
        'LabCIDCaption
        '
        Me.LabCIDCaption.AutoSize = True
        Me.LabCIDCaption.Location = New System.Drawing.Point(301, 32)
        Me.LabCIDCaption.Name = "LabCIDCaption"
        Me.LabCIDCaption.Size = New System.Drawing.Size(28, 13)
        Me.LabCIDCaption.TabIndex = 4
        Me.LabCIDCaption.Text = "CID:"
        '
        'LabID
        '
        Me.LabID.BackColor = System.Drawing.SystemColors.Window
        Me.LabID.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabID.Location = New System.Drawing.Point(335, 5)
        Me.LabID.Name = "LabID"
        Me.LabID.Size = New System.Drawing.Size(56, 18)
        Me.LabID.TabIndex = 4
        Me.LabID.Text = "<New>"
        Me.ToolTip1.SetToolTip(Me.LabID, "The GEDCOM record identifier for this person. Click to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "select this individual in the all individua" & _
       "ls list.")
        '
        'chkName
        '
        Me.chkName.AutoSize = True
        Me.chkName.Checked = True
        Me.chkName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkName.Location = New System.Drawing.Point(3, 6)
        Me.chkName.Margin = New System.Windows.Forms.Padding(0)
        Me.chkName.Name = "chkName"
        Me.chkName.Size = New System.Drawing.Size(15, 14)
        Me.chkName.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.chkName, "Tick if this individual is referred to in the entry. Untick if the individual is not" & _
        " referred to. An unticked individual will not appear in auto-text.")
        Me.chkName.UseVisualStyleBackColor = True
        '
        'lblGender
        '
        Me.lblGender.AutoSize = True
        Me.lblGender.Location = New System.Drawing.Point(26, 33)
        Me.lblGender.Name = "lblGender"
        Me.lblGender.Size = New System.Drawing.Size(45, 13)
        Me.lblGender.TabIndex = 8
        Me.lblGender.Text = "Gender:"
        '
        'lnkReset
        '
        Me.lnkReset.AutoSize = True
        Me.lnkReset.Location = New System.Drawing.Point(173, 32)
        Me.lnkReset.Name = "lnkReset"
        Me.lnkReset.Size = New System.Drawing.Size(35, 13)
        Me.lnkReset.TabIndex = 3
        Me.lnkReset.TabStop = True
        Me.lnkReset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.lnkReset, "Clear this individual. This will reset the name, gender and ID but will not delete" & _
        " any information from your file.")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'chkDeceased
        '
        Me.chkDeceased.AutoSize = True
        Me.chkDeceased.Location = New System.Drawing.Point(221, 32)
        Me.chkDeceased.Name = "chkDeceased"
        Me.chkDeceased.Size = New System.Drawing.Size(75, 17)
        Me.chkDeceased.TabIndex = 9
        Me.chkDeceased.Text = "Deceased"
        Me.chkDeceased.UseVisualStyleBackColor = True
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(19, 6)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(1, 0, 3, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(39, 13)
        Me.lblDescription.TabIndex = 10
        Me.lblDescription.Text = "Label2"
        '
        'labJustAName
        '
        Me.labJustAName.AutoSize = True
        Me.labJustAName.Location = New System.Drawing.Point(265, 37)
        Me.labJustAName.Name = "labJustAName"
        Me.labJustAName.Size = New System.Drawing.Size(107, 13)
        Me.labJustAName.TabIndex = 11
        Me.labJustAName.Text = "Name Only Individual"
        Me.labJustAName.Visible = False
        '
        'ddlGender
        '
        Me.ddlGender.AutoComplete = False
        Me.ddlGender.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlGender.FormattingEnabled = True
        Me.ddlGender.Items.AddRange(New Object() {"Female", "Male"})
        Me.ddlGender.Location = New System.Drawing.Point(87, 29)
        Me.ddlGender.Name = "ddlGender"
        Me.ddlGender.Size = New System.Drawing.Size(80, 21)
        Me.ddlGender.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ddlGender, "The gender of this person")
        '
        'txtCID
        '
        Me.txtCID.AllowAccents = True
        Me.txtCID.Location = New System.Drawing.Point(335, 29)
        Me.txtCID.Name = "txtCID"
        Me.txtCID.Size = New System.Drawing.Size(56, 20)
        Me.txtCID.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtCID, "The custom ID for this person (optional)")
        '
        'TxtName
        '
        Me.TxtName.AllowAccents = True
        Me.TxtName.Location = New System.Drawing.Point(87, 5)
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(220, 20)
        Me.TxtName.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtName, "The name of this person")
        '
        'ASIndividualNameID
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.labJustAName)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.chkDeceased)
        Me.Controls.Add(Me.lnkReset)
        Me.Controls.Add(Me.ddlGender)
        Me.Controls.Add(Me.lblGender)
        Me.Controls.Add(Me.LabID)
        Me.Controls.Add(Me.txtCID)
        Me.Controls.Add(Me.LabIDCaption)
        Me.Controls.Add(Me.TxtName)
        Me.Controls.Add(Me.LabCIDCaption)
        Me.Controls.Add(Me.chkName)
        Me.Name = "ASIndividualNameID"
        Me.Size = New System.Drawing.Size(394, 65)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtName As clsExtendedTextBox
    Friend WithEvents LabIDCaption As Label
    Friend WithEvents LabCIDCaption As Label
    Friend WithEvents txtCID As clsExtendedTextBox
    Friend WithEvents LabID As Label
    Friend WithEvents chkName As CheckBox
    Friend WithEvents lblGender As Label
    Friend WithEvents ddlGender As clsExtendedComboBox
    Friend WithEvents lnkReset As LinkLabel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkDeceased As CheckBox
    Friend WithEvents lblDescription As Label
    Friend WithEvents labJustAName As Label
End Class
