<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSourceTemplate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSourceTemplate))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.lblTopMessage = New System.Windows.Forms.Label()
        Me.lnkTemplateEditor = New System.Windows.Forms.LinkLabel()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.ddlASTemplates = New AncestralSources.clsExtendedComboBox()
        Me.PafFields = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanNotAvailable = New System.Windows.Forms.Panel()
        Me.lblSourceTemplateNotSetup = New System.Windows.Forms.Label()
        Me.lblNoSourceTemplates = New System.Windows.Forms.Label()
        Me.lblNotAvailable = New System.Windows.Forms.Label()
        Me.HeadingTitleFont = New System.Windows.Forms.Label()
        Me.panButtons = New System.Windows.Forms.Panel()
        Me.PanButtonCentre = New System.Windows.Forms.Panel()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.panTop.SuspendLayout()
        Me.PanNotAvailable.SuspendLayout()
        Me.panButtons.SuspendLayout()
        Me.PanButtonCentre.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.lblTopMessage)
        Me.panTop.Controls.Add(Me.lnkTemplateEditor)
        Me.panTop.Controls.Add(Me.lblTemplate)
        Me.panTop.Controls.Add(Me.ddlASTemplates)
        Me.panTop.Location = New System.Drawing.Point(7, 8)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(625, 46)
        Me.panTop.TabIndex = 0
        '
        'lblTopMessage
        '
        Me.lblTopMessage.AutoSize = True
        Me.lblTopMessage.Location = New System.Drawing.Point(68, 28)
        Me.lblTopMessage.Name = "lblTopMessage"
        Me.lblTopMessage.Size = New System.Drawing.Size(0, 13)
        Me.lblTopMessage.TabIndex = 13
        '
        'lnkTemplateEditor
        '
        Me.lnkTemplateEditor.AutoSize = True
        Me.lnkTemplateEditor.Location = New System.Drawing.Point(532, 28)
        Me.lnkTemplateEditor.Name = "lnkTemplateEditor"
        Me.lnkTemplateEditor.Size = New System.Drawing.Size(90, 13)
        Me.lnkTemplateEditor.TabIndex = 11
        Me.lnkTemplateEditor.TabStop = True
        Me.lnkTemplateEditor.Text = "Template Editor..."
        '
        'lblTemplate
        '
        Me.lblTemplate.AutoSize = True
        Me.lblTemplate.Location = New System.Drawing.Point(5, 7)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(54, 13)
        Me.lblTemplate.TabIndex = 10
        Me.lblTemplate.Text = "Template:"
        '
        'ddlASTemplates
        '
        Me.ddlASTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlASTemplates.FormattingEnabled = True
        Me.ddlASTemplates.Location = New System.Drawing.Point(65, 4)
        Me.ddlASTemplates.Name = "ddlASTemplates"
        Me.ddlASTemplates.Size = New System.Drawing.Size(557, 21)
        Me.ddlASTemplates.Sorted = True
        Me.ddlASTemplates.TabIndex = 9
        '
        'PafFields
        '
        Me.PafFields.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.PafFields.Location = New System.Drawing.Point(7, 60)
        Me.PafFields.Name = "PafFields"
        Me.PafFields.Size = New System.Drawing.Size(625, 387)
        Me.PafFields.TabIndex = 1
        Me.PafFields.WrapContents = False
        '
        'PanNotAvailable
        '
        Me.PanNotAvailable.Controls.Add(Me.lblSourceTemplateNotSetup)
        Me.PanNotAvailable.Controls.Add(Me.lblNoSourceTemplates)
        Me.PanNotAvailable.Controls.Add(Me.lblNotAvailable)
        Me.PanNotAvailable.Controls.Add(Me.HeadingTitleFont)
        Me.PanNotAvailable.Location = New System.Drawing.Point(7, 88)
        Me.PanNotAvailable.Name = "PanNotAvailable"
        Me.PanNotAvailable.Size = New System.Drawing.Size(546, 312)
        Me.PanNotAvailable.TabIndex = 13
        Me.PanNotAvailable.Visible = False
        '
        'lblSourceTemplateNotSetup
        '
        Me.lblSourceTemplateNotSetup.Location = New System.Drawing.Point(5, 58)
        Me.lblSourceTemplateNotSetup.Name = "lblSourceTemplateNotSetup"
        Me.lblSourceTemplateNotSetup.Size = New System.Drawing.Size(485, 249)
        Me.lblSourceTemplateNotSetup.TabIndex = 17
        Me.lblSourceTemplateNotSetup.Text = "The source template attached to this source has not been set up in Ancestral Sour" &
    "ces." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Go to the Source Template Editor to set up this temp" &
    "late."
        Me.lblSourceTemplateNotSetup.Visible = False
        '
        'lblNoSourceTemplates
        '
        Me.lblNoSourceTemplates.Location = New System.Drawing.Point(5, 58)
        Me.lblNoSourceTemplates.Name = "lblNoSourceTemplates"
        Me.lblNoSourceTemplates.Size = New System.Drawing.Size(485, 249)
        Me.lblNoSourceTemplates.TabIndex = 16
        Me.lblNoSourceTemplates.Text = "There are no source templates available for this source type." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Go to the Source Template Edito" &
    "r to set up a template for this" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "source type "
        Me.lblNoSourceTemplates.Visible = False
        '
        'lblNotAvailable
        '
        Me.lblNotAvailable.Location = New System.Drawing.Point(5, 58)
        Me.lblNotAvailable.Name = "lblNotAvailable"
        Me.lblNotAvailable.Size = New System.Drawing.Size(485, 249)
        Me.lblNotAvailable.TabIndex = 15
        Me.lblNotAvailable.Text = resources.GetString("lblNotAvailable.Text")
        '
        'HeadingTitleFont
        '
        Me.HeadingTitleFont.AutoSize = True
        Me.HeadingTitleFont.Location = New System.Drawing.Point(4, 15)
        Me.HeadingTitleFont.Name = "HeadingTitleFont"
        Me.HeadingTitleFont.Size = New System.Drawing.Size(222, 20)
        Me.HeadingTitleFont.TabIndex = 0
        Me.HeadingTitleFont.Text = "Source Template not available"
        '
        'panButtons
        '
        Me.panButtons.Controls.Add(Me.PanButtonCentre)
        Me.panButtons.Location = New System.Drawing.Point(7, 453)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.Size = New System.Drawing.Size(628, 40)
        Me.panButtons.TabIndex = 14
        '
        'PanButtonCentre
        '
        Me.PanButtonCentre.Controls.Add(Me.cmdOK)
        Me.PanButtonCentre.Controls.Add(Me.cmdHelp)
        Me.PanButtonCentre.Controls.Add(Me.cmdCancel)
        Me.PanButtonCentre.Location = New System.Drawing.Point(170, 3)
        Me.PanButtonCentre.Name = "PanButtonCentre"
        Me.PanButtonCentre.Size = New System.Drawing.Size(246, 34)
        Me.PanButtonCentre.TabIndex = 3
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(3, 5)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(165, 5)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(75, 23)
        Me.cmdHelp.TabIndex = 2
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(84, 5)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmSourceTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(805, 620)
        Me.Controls.Add(Me.panButtons)
        Me.Controls.Add(Me.PanNotAvailable)
        Me.Controls.Add(Me.panTop)
        Me.Controls.Add(Me.PafFields)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(660, 535)
        Me.Name = "frmSourceTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Templated Source"
        Me.panTop.ResumeLayout(False)
        Me.panTop.PerformLayout()
        Me.PanNotAvailable.ResumeLayout(False)
        Me.PanNotAvailable.PerformLayout()
        Me.panButtons.ResumeLayout(False)
        Me.PanButtonCentre.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As Panel
    Friend WithEvents PafFields As FlowLayoutPanel
    Friend WithEvents lblTemplate As System.Windows.Forms.Label
    Friend WithEvents ddlASTemplates As System.Windows.Forms.ComboBox
    Friend WithEvents PanNotAvailable As Panel
    Friend WithEvents lblNotAvailable As Label
    Friend WithEvents HeadingTitleFont As Label
    Friend WithEvents lblNoSourceTemplates As Label
    Friend WithEvents lnkTemplateEditor As LinkLabel
    Friend WithEvents panButtons As Panel
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents PanButtonCentre As System.Windows.Forms.Panel
    Friend WithEvents cmdHelp As Button
    Friend WithEvents lblTopMessage As Label
    Friend WithEvents lblSourceTemplateNotSetup As Label
End Class
