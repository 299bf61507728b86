<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoTextConfig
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
        Me.LabTextColour = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.LabAnnotationColour = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabNest4Colour = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LabNest3Colour = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabNest2Colour = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkNesting = New System.Windows.Forms.CheckBox()
        Me.LabNest1Colour = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabFunctionColour = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabKeywordColour = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdReset = New AncestralSources.clsExtendedButton()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.LabFont = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdFont = New AncestralSources.clsExtendedButton()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.chkAnnotationItalic = New System.Windows.Forms.CheckBox()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabTextColour
        '
        Me.LabTextColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabTextColour.Location = New System.Drawing.Point(155, 89)
        Me.LabTextColour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabTextColour.Name = "LabTextColour"
        Me.LabTextColour.Size = New System.Drawing.Size(114, 28)
        Me.LabTextColour.TabIndex = 15
        Me.LabTextColour.Text = "Text Colour"
        Me.LabTextColour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(57, 96)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 14)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Text Colour"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(126, 453)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(44, 453)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.chkAnnotationItalic)
        Me.panMain.Controls.Add(Me.LabFont)
        Me.panMain.Controls.Add(Me.Label1)
        Me.panMain.Controls.Add(Me.cmdFont)
        Me.panMain.Controls.Add(Me.LabAnnotationColour)
        Me.panMain.Controls.Add(Me.Label4)
        Me.panMain.Controls.Add(Me.LabNest4Colour)
        Me.panMain.Controls.Add(Me.Label13)
        Me.panMain.Controls.Add(Me.LabNest3Colour)
        Me.panMain.Controls.Add(Me.Label11)
        Me.panMain.Controls.Add(Me.LabNest2Colour)
        Me.panMain.Controls.Add(Me.Label9)
        Me.panMain.Controls.Add(Me.chkNesting)
        Me.panMain.Controls.Add(Me.LabNest1Colour)
        Me.panMain.Controls.Add(Me.Label5)
        Me.panMain.Controls.Add(Me.LabFunctionColour)
        Me.panMain.Controls.Add(Me.Label3)
        Me.panMain.Controls.Add(Me.LabKeywordColour)
        Me.panMain.Controls.Add(Me.Label2)
        Me.panMain.Controls.Add(Me.Label6)
        Me.panMain.Controls.Add(Me.LabTextColour)
        Me.panMain.Controls.Add(Me.Label7)
        Me.panMain.Location = New System.Drawing.Point(12, 12)
        Me.panMain.Margin = New System.Windows.Forms.Padding(4)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(306, 435)
        Me.panMain.TabIndex = 19
        '
        'LabAnnotationColour
        '
        Me.LabAnnotationColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabAnnotationColour.Location = New System.Drawing.Point(155, 207)
        Me.LabAnnotationColour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabAnnotationColour.Name = "LabAnnotationColour"
        Me.LabAnnotationColour.Size = New System.Drawing.Size(114, 28)
        Me.LabAnnotationColour.TabIndex = 30
        Me.LabAnnotationColour.Text = "Annotation Colour"
        Me.LabAnnotationColour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(57, 214)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 14)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Annotation Colour"
        '
        'LabNest4Colour
        '
        Me.LabNest4Colour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabNest4Colour.Location = New System.Drawing.Point(155, 396)
        Me.LabNest4Colour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabNest4Colour.Name = "LabNest4Colour"
        Me.LabNest4Colour.Size = New System.Drawing.Size(114, 28)
        Me.LabNest4Colour.TabIndex = 28
        Me.LabNest4Colour.Text = "Level 4 Colour"
        Me.LabNest4Colour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(33, 404)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(115, 14)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Nesting Level 4 Colour"
        '
        'LabNest3Colour
        '
        Me.LabNest3Colour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabNest3Colour.Location = New System.Drawing.Point(155, 357)
        Me.LabNest3Colour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabNest3Colour.Name = "LabNest3Colour"
        Me.LabNest3Colour.Size = New System.Drawing.Size(114, 28)
        Me.LabNest3Colour.TabIndex = 26
        Me.LabNest3Colour.Text = "Level 3 Colour"
        Me.LabNest3Colour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(33, 365)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(115, 14)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Nesting Level 3 Colour"
        '
        'LabNest2Colour
        '
        Me.LabNest2Colour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabNest2Colour.Location = New System.Drawing.Point(155, 319)
        Me.LabNest2Colour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabNest2Colour.Name = "LabNest2Colour"
        Me.LabNest2Colour.Size = New System.Drawing.Size(114, 28)
        Me.LabNest2Colour.TabIndex = 24
        Me.LabNest2Colour.Text = "Level 2 Colour"
        Me.LabNest2Colour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(33, 327)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(115, 14)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Nesting Level 2 Colour"
        '
        'chkNesting
        '
        Me.chkNesting.AutoSize = True
        Me.chkNesting.Location = New System.Drawing.Point(8, 260)
        Me.chkNesting.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNesting.Name = "chkNesting"
        Me.chkNesting.Size = New System.Drawing.Size(148, 16)
        Me.chkNesting.TabIndex = 23
        Me.chkNesting.Text = "Use function nesting colours"
        Me.ToolTip1.SetToolTip(Me.chkNesting, "If this option is chosen, functions that are nested" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "within other functions can be shown in diff" & _
        "erent" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "colours to help to distinguish them.")
        Me.chkNesting.UseVisualStyleBackColor = True
        '
        'LabNest1Colour
        '
        Me.LabNest1Colour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabNest1Colour.Location = New System.Drawing.Point(155, 282)
        Me.LabNest1Colour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabNest1Colour.Name = "LabNest1Colour"
        Me.LabNest1Colour.Size = New System.Drawing.Size(114, 28)
        Me.LabNest1Colour.TabIndex = 22
        Me.LabNest1Colour.Text = "Level 1 Colour"
        Me.LabNest1Colour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(33, 290)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 14)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Nesting Level 1 Colour"
        '
        'LabFunctionColour
        '
        Me.LabFunctionColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabFunctionColour.Location = New System.Drawing.Point(155, 167)
        Me.LabFunctionColour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabFunctionColour.Name = "LabFunctionColour"
        Me.LabFunctionColour.Size = New System.Drawing.Size(114, 28)
        Me.LabFunctionColour.TabIndex = 20
        Me.LabFunctionColour.Text = "Function Colour"
        Me.LabFunctionColour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(57, 174)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 14)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Function Colour"
        '
        'LabKeywordColour
        '
        Me.LabKeywordColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabKeywordColour.Location = New System.Drawing.Point(155, 127)
        Me.LabKeywordColour.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabKeywordColour.Name = "LabKeywordColour"
        Me.LabKeywordColour.Size = New System.Drawing.Size(114, 28)
        Me.LabKeywordColour.TabIndex = 18
        Me.LabKeywordColour.Text = "Keyword Colour"
        Me.LabKeywordColour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(57, 133)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 14)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Keyword Colour"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 62)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(173, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Specify colours for the auto-text editor"
        '
        'cmdReset
        '
        Me.cmdReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdReset.Location = New System.Drawing.Point(208, 453)
        Me.cmdReset.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(76, 23)
        Me.cmdReset.TabIndex = 20
        Me.cmdReset.Text = "&Reset"
        Me.ToolTip1.SetToolTip(Me.cmdReset, "Reset colours back to installation settings")
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'LabFont
        '
        Me.LabFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabFont.AutoSize = True
        Me.LabFont.Location = New System.Drawing.Point(17, 36)
        Me.LabFont.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabFont.Name = "LabFont"
        Me.LabFont.Size = New System.Drawing.Size(36, 13)
        Me.LabFont.TabIndex = 33
        Me.LabFont.Text = "Label6"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 14)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Auto-text editor font:"
        '
        'cmdFont
        '
        Me.cmdFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdFont.Location = New System.Drawing.Point(220, 31)
        Me.cmdFont.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Size = New System.Drawing.Size(76, 23)
        Me.cmdFont.TabIndex = 31
        Me.cmdFont.Text = "&Font..."
        Me.ToolTip1.SetToolTip(Me.cmdFont, "Choose font and size to use in Ancestral Sources")
        Me.cmdFont.UseVisualStyleBackColor = True
        '
        'FontDialog1
        '
        '
        'chkAnnotationItalic
        '
        Me.chkAnnotationItalic.AutoSize = True
        Me.chkAnnotationItalic.Location = New System.Drawing.Point(92, 240)
        Me.chkAnnotationItalic.Name = "chkAnnotationItalic"
        Me.chkAnnotationItalic.Size = New System.Drawing.Size(122, 16)
        Me.chkAnnotationItalic.TabIndex = 34
        Me.chkAnnotationItalic.Text = "Annotation uses italics"
        Me.chkAnnotationItalic.UseVisualStyleBackColor = True
        '
        'frmAutoTextConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 488)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutoTextConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.Text = "Auto Text Editor Configuration"
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabTextColour As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents panMain As Panel
    Friend WithEvents LabKeywordColour As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents LabNest4Colour As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents LabNest3Colour As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents LabNest2Colour As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents chkNesting As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents LabNest1Colour As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents LabFunctionColour As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cmdReset As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents LabAnnotationColour As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents LabFont As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdFont As Button
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents chkAnnotationItalic As CheckBox
End Class
