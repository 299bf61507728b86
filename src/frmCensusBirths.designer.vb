<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCensusBirths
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
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkCreateCitation = New System.Windows.Forms.CheckBox()
        Me.RadOption4 = New System.Windows.Forms.RadioButton()
        Me.RadOption5 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RadOption3 = New System.Windows.Forms.RadioButton()
        Me.RadOption2 = New System.Windows.Forms.RadioButton()
        Me.RadOption1 = New System.Windows.Forms.RadioButton()
        Me.PanCensusBirthDetails = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtCensusBirthPlace = New AncestralSources.clsExtendedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabCensusBirthPlace = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabCensusBirthDate = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panIndividual = New System.Windows.Forms.Panel()
        Me.PanBirthDetails = New System.Windows.Forms.Panel()
        Me.LabBirthDateTitle = New System.Windows.Forms.Label()
        Me.LabBirthPlace = New System.Windows.Forms.Label()
        Me.LabBirthPlaceTitle = New System.Windows.Forms.Label()
        Me.LabBirthDate = New System.Windows.Forms.Label()
        Me.LabBirthDetails = New System.Windows.Forms.Label()
        Me.LabBirthDetailsTitle = New System.Windows.Forms.Label()
        Me.labIndName = New System.Windows.Forms.Label()
        Me.PanControls = New System.Windows.Forms.Panel()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdNext = New AncestralSources.clsExtendedButton()
        Me.cmdPrev = New AncestralSources.clsExtendedButton()
        Me.cmdFinish = New AncestralSources.clsExtendedButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanCensusBirthDetails.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.panIndividual.SuspendLayout()
        Me.PanBirthDetails.SuspendLayout()
        Me.PanControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.Panel1)
        Me.PanMain.Controls.Add(Me.PanCensusBirthDetails)
        Me.PanMain.Controls.Add(Me.panIndividual)
        Me.PanMain.Location = New System.Drawing.Point(12, 12)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(440, 367)
        Me.PanMain.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.chkCreateCitation)
        Me.Panel1.Controls.Add(Me.RadOption4)
        Me.Panel1.Controls.Add(Me.RadOption5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.RadOption3)
        Me.Panel1.Controls.Add(Me.RadOption2)
        Me.Panel1.Controls.Add(Me.RadOption1)
        Me.Panel1.Location = New System.Drawing.Point(13, 213)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(414, 151)
        Me.Panel1.TabIndex = 8
        '
        'chkCreateCitation
        '
        Me.chkCreateCitation.AutoSize = True
        Me.chkCreateCitation.Location = New System.Drawing.Point(242, 114)
        Me.chkCreateCitation.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCreateCitation.Name = "chkCreateCitation"
        Me.chkCreateCitation.Size = New System.Drawing.Size(120, 17)
        Me.chkCreateCitation.TabIndex = 12
        Me.chkCreateCitation.Text = "Add citation for birth"
        Me.ToolTip1.SetToolTip(Me.chkCreateCitation, "A citation to the existing birth event to show that this new entry supports it")
        Me.chkCreateCitation.UseVisualStyleBackColor = True
        '
        'RadOption4
        '
        Me.RadOption4.AutoSize = True
        Me.RadOption4.Location = New System.Drawing.Point(21, 90)
        Me.RadOption4.Margin = New System.Windows.Forms.Padding(4)
        Me.RadOption4.Name = "RadOption4"
        Me.RadOption4.Size = New System.Drawing.Size(371, 17)
        Me.RadOption4.TabIndex = 11
        Me.RadOption4.TabStop = True
        Me.RadOption4.Text = "Create an additional birth event with date and place suggested by census"
        Me.RadOption4.UseVisualStyleBackColor = True
        '
        'RadOption5
        '
        Me.RadOption5.AutoSize = True
        Me.RadOption5.Location = New System.Drawing.Point(21, 113)
        Me.RadOption5.Margin = New System.Windows.Forms.Padding(4)
        Me.RadOption5.Name = "RadOption5"
        Me.RadOption5.Size = New System.Drawing.Size(213, 17)
        Me.RadOption5.TabIndex = 4
        Me.RadOption5.TabStop = True
        Me.RadOption5.Text = "Do not make changes to the birth event"
        Me.RadOption5.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 5)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Choose:"
        '
        'RadOption3
        '
        Me.RadOption3.AutoSize = True
        Me.RadOption3.Location = New System.Drawing.Point(21, 67)
        Me.RadOption3.Margin = New System.Windows.Forms.Padding(4)
        Me.RadOption3.Name = "RadOption3"
        Me.RadOption3.Size = New System.Drawing.Size(354, 17)
        Me.RadOption3.TabIndex = 3
        Me.RadOption3.TabStop = True
        Me.RadOption3.Text = "Replace existing birth date and place with those suggested by census"
        Me.RadOption3.UseVisualStyleBackColor = True
        '
        'RadOption2
        '
        Me.RadOption2.AutoSize = True
        Me.RadOption2.Location = New System.Drawing.Point(21, 44)
        Me.RadOption2.Margin = New System.Windows.Forms.Padding(4)
        Me.RadOption2.Name = "RadOption2"
        Me.RadOption2.Size = New System.Drawing.Size(299, 17)
        Me.RadOption2.TabIndex = 2
        Me.RadOption2.TabStop = True
        Me.RadOption2.Text = "Replace existing birth date with date suggested by census"
        Me.RadOption2.UseVisualStyleBackColor = True
        '
        'RadOption1
        '
        Me.RadOption1.AutoSize = True
        Me.RadOption1.Location = New System.Drawing.Point(21, 21)
        Me.RadOption1.Margin = New System.Windows.Forms.Padding(4)
        Me.RadOption1.Name = "RadOption1"
        Me.RadOption1.Size = New System.Drawing.Size(309, 17)
        Me.RadOption1.TabIndex = 1
        Me.RadOption1.TabStop = True
        Me.RadOption1.Text = "Replace existing birth place with place suggested by census"
        Me.RadOption1.UseVisualStyleBackColor = True
        '
        'PanCensusBirthDetails
        '
        Me.PanCensusBirthDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanCensusBirthDetails.Controls.Add(Me.Panel2)
        Me.PanCensusBirthDetails.Controls.Add(Me.Label1)
        Me.PanCensusBirthDetails.Location = New System.Drawing.Point(13, 121)
        Me.PanCensusBirthDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.PanCensusBirthDetails.Name = "PanCensusBirthDetails"
        Me.PanCensusBirthDetails.Size = New System.Drawing.Size(414, 86)
        Me.PanCensusBirthDetails.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtCensusBirthPlace)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.LabCensusBirthPlace)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.LabCensusBirthDate)
        Me.Panel2.Location = New System.Drawing.Point(21, 25)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(384, 47)
        Me.Panel2.TabIndex = 13
        '
        'txtCensusBirthPlace
        '
        Me.txtCensusBirthPlace.AllowAccents = True
        Me.txtCensusBirthPlace.Location = New System.Drawing.Point(52, 23)
        Me.txtCensusBirthPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCensusBirthPlace.Name = "txtCensusBirthPlace"
        Me.txtCensusBirthPlace.Size = New System.Drawing.Size(301, 20)
        Me.txtCensusBirthPlace.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCensusBirthPlace, "If census entry suggests a date of birth for this individual enter it here, otherw" &
                "ise leave blank")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 4)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Date:"
        '
        'LabCensusBirthPlace
        '
        Me.LabCensusBirthPlace.AutoSize = True
        Me.LabCensusBirthPlace.Location = New System.Drawing.Point(49, 26)
        Me.LabCensusBirthPlace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabCensusBirthPlace.Name = "LabCensusBirthPlace"
        Me.LabCensusBirthPlace.Size = New System.Drawing.Size(34, 13)
        Me.LabCensusBirthPlace.TabIndex = 10
        Me.LabCensusBirthPlace.Text = "Place"
        Me.ToolTip1.SetToolTip(Me.LabCensusBirthPlace, "This is the date of birth suggested by the census")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 26)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Place:"
        '
        'LabCensusBirthDate
        '
        Me.LabCensusBirthDate.AutoSize = True
        Me.LabCensusBirthDate.Location = New System.Drawing.Point(49, 4)
        Me.LabCensusBirthDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabCensusBirthDate.Name = "LabCensusBirthDate"
        Me.LabCensusBirthDate.Size = New System.Drawing.Size(0, 13)
        Me.LabCensusBirthDate.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.LabCensusBirthDate, "The age or birth date information in the census leads to this estimated birthdate")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(191, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Birth Details Suggested by this Census:"
        '
        'panIndividual
        '
        Me.panIndividual.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panIndividual.Controls.Add(Me.PanBirthDetails)
        Me.panIndividual.Controls.Add(Me.LabBirthDetails)
        Me.panIndividual.Controls.Add(Me.LabBirthDetailsTitle)
        Me.panIndividual.Controls.Add(Me.labIndName)
        Me.panIndividual.Location = New System.Drawing.Point(13, 14)
        Me.panIndividual.Margin = New System.Windows.Forms.Padding(4)
        Me.panIndividual.Name = "panIndividual"
        Me.panIndividual.Size = New System.Drawing.Size(414, 100)
        Me.panIndividual.TabIndex = 5
        '
        'PanBirthDetails
        '
        Me.PanBirthDetails.Controls.Add(Me.LabBirthDateTitle)
        Me.PanBirthDetails.Controls.Add(Me.LabBirthPlace)
        Me.PanBirthDetails.Controls.Add(Me.LabBirthPlaceTitle)
        Me.PanBirthDetails.Controls.Add(Me.LabBirthDate)
        Me.PanBirthDetails.Location = New System.Drawing.Point(21, 46)
        Me.PanBirthDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.PanBirthDetails.Name = "PanBirthDetails"
        Me.PanBirthDetails.Size = New System.Drawing.Size(384, 47)
        Me.PanBirthDetails.TabIndex = 12
        '
        'LabBirthDateTitle
        '
        Me.LabBirthDateTitle.AutoSize = True
        Me.LabBirthDateTitle.Location = New System.Drawing.Point(3, 4)
        Me.LabBirthDateTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthDateTitle.Name = "LabBirthDateTitle"
        Me.LabBirthDateTitle.Size = New System.Drawing.Size(33, 13)
        Me.LabBirthDateTitle.TabIndex = 7
        Me.LabBirthDateTitle.Text = "Date:"
        '
        'LabBirthPlace
        '
        Me.LabBirthPlace.AutoSize = True
        Me.LabBirthPlace.Location = New System.Drawing.Point(49, 26)
        Me.LabBirthPlace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthPlace.Name = "LabBirthPlace"
        Me.LabBirthPlace.Size = New System.Drawing.Size(34, 13)
        Me.LabBirthPlace.TabIndex = 10
        Me.LabBirthPlace.Text = "Place"
        Me.ToolTip1.SetToolTip(Me.LabBirthPlace, "Place of birth currently recorded for this individual")
        '
        'LabBirthPlaceTitle
        '
        Me.LabBirthPlaceTitle.AutoSize = True
        Me.LabBirthPlaceTitle.Location = New System.Drawing.Point(3, 26)
        Me.LabBirthPlaceTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthPlaceTitle.Name = "LabBirthPlaceTitle"
        Me.LabBirthPlaceTitle.Size = New System.Drawing.Size(37, 13)
        Me.LabBirthPlaceTitle.TabIndex = 8
        Me.LabBirthPlaceTitle.Text = "Place:"
        '
        'LabBirthDate
        '
        Me.LabBirthDate.AutoSize = True
        Me.LabBirthDate.Location = New System.Drawing.Point(49, 4)
        Me.LabBirthDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthDate.Name = "LabBirthDate"
        Me.LabBirthDate.Size = New System.Drawing.Size(30, 13)
        Me.LabBirthDate.TabIndex = 9
        Me.LabBirthDate.Text = "Date"
        Me.ToolTip1.SetToolTip(Me.LabBirthDate, "Date of birth currently recorded for this individual")
        '
        'LabBirthDetails
        '
        Me.LabBirthDetails.AutoSize = True
        Me.LabBirthDetails.Location = New System.Drawing.Point(94, 30)
        Me.LabBirthDetails.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthDetails.Name = "LabBirthDetails"
        Me.LabBirthDetails.Size = New System.Drawing.Size(78, 13)
        Me.LabBirthDetails.TabIndex = 11
        Me.LabBirthDetails.Text = "None recorded"
        Me.ToolTip1.SetToolTip(Me.LabBirthDetails, "There isn't current a birth event for this individual (or the birth event is blank" &
                ")")
        '
        'LabBirthDetailsTitle
        '
        Me.LabBirthDetailsTitle.AutoSize = True
        Me.LabBirthDetailsTitle.Location = New System.Drawing.Point(6, 30)
        Me.LabBirthDetailsTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabBirthDetailsTitle.Name = "LabBirthDetailsTitle"
        Me.LabBirthDetailsTitle.Size = New System.Drawing.Size(66, 13)
        Me.LabBirthDetailsTitle.TabIndex = 6
        Me.LabBirthDetailsTitle.Text = "Birth Details:"
        '
        'labIndName
        '
        Me.labIndName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labIndName.Location = New System.Drawing.Point(3, 9)
        Me.labIndName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labIndName.Name = "labIndName"
        Me.labIndName.Size = New System.Drawing.Size(305, 17)
        Me.labIndName.TabIndex = 5
        Me.labIndName.Text = "Name"
        '
        'PanControls
        '
        Me.PanControls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanControls.Controls.Add(Me.cmdHelp)
        Me.PanControls.Controls.Add(Me.cmdCancel)
        Me.PanControls.Controls.Add(Me.cmdNext)
        Me.PanControls.Controls.Add(Me.cmdPrev)
        Me.PanControls.Controls.Add(Me.cmdFinish)
        Me.PanControls.Location = New System.Drawing.Point(12, 385)
        Me.PanControls.Margin = New System.Windows.Forms.Padding(4)
        Me.PanControls.Name = "PanControls"
        Me.PanControls.Size = New System.Drawing.Size(440, 48)
        Me.PanControls.TabIndex = 1
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(347, 13)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 9
        Me.cmdHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Read help page for this screen")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(265, 13)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Return to the main screen to edit the census")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(101, 13)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(76, 23)
        Me.cmdNext.TabIndex = 6
        Me.cmdNext.Text = "&Next >"
        Me.ToolTip1.SetToolTip(Me.cmdNext, "View/edit the birth details for next individual")
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdPrev
        '
        Me.cmdPrev.Location = New System.Drawing.Point(19, 13)
        Me.cmdPrev.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(76, 23)
        Me.cmdPrev.TabIndex = 5
        Me.cmdPrev.Text = "< &Previous"
        Me.ToolTip1.SetToolTip(Me.cmdPrev, "View/edit the birth details for previous individual")
        Me.cmdPrev.UseVisualStyleBackColor = True
        '
        'cmdFinish
        '
        Me.cmdFinish.Enabled = False
        Me.cmdFinish.Location = New System.Drawing.Point(183, 13)
        Me.cmdFinish.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(76, 23)
        Me.cmdFinish.TabIndex = 7
        Me.cmdFinish.Text = "&Finish"
        Me.ToolTip1.SetToolTip(Me.cmdFinish, "Click this when all the birth detail options for each individual have been set")
        Me.cmdFinish.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.BackColor = System.Drawing.SystemColors.InfoText
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'frmCensusBirths
        '
        Me.AcceptButton = Me.cmdNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(463, 443)
        Me.Controls.Add(Me.PanControls)
        Me.Controls.Add(Me.PanMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCensusBirths"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Birth Events from Census"
        Me.PanMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanCensusBirthDetails.ResumeLayout(False)
        Me.PanCensusBirthDetails.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.panIndividual.ResumeLayout(False)
        Me.panIndividual.PerformLayout()
        Me.PanBirthDetails.ResumeLayout(False)
        Me.PanBirthDetails.PerformLayout()
        Me.PanControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanMain As Panel
    Friend WithEvents PanControls As Panel
    Friend WithEvents panIndividual As Panel
    Friend WithEvents labIndName As Label
    Friend WithEvents LabBirthDetailsTitle As Label
    Friend WithEvents LabBirthDateTitle As Label
    Friend WithEvents LabBirthPlace As Label
    Friend WithEvents LabBirthDate As Label
    Friend WithEvents LabBirthPlaceTitle As Label
    Friend WithEvents LabBirthDetails As Label
    Friend WithEvents PanBirthDetails As Panel
    Friend WithEvents PanCensusBirthDetails As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents LabCensusBirthPlace As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents LabCensusBirthDate As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents RadOption3 As RadioButton
    Friend WithEvents RadOption2 As RadioButton
    Friend WithEvents RadOption1 As RadioButton
    Friend WithEvents RadOption5 As RadioButton
    Friend WithEvents txtCensusBirthPlace As AncestralSources.clsExtendedTextBox
    Friend WithEvents RadOption4 As RadioButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkCreateCitation As CheckBox
    Friend WithEvents cmdPrev As AncestralSources.clsExtendedButton
    Friend WithEvents cmdFinish As AncestralSources.clsExtendedButton
    Friend WithEvents cmdNext As AncestralSources.clsExtendedButton
    Friend WithEvents cmdCancel As AncestralSources.clsExtendedButton
    Friend WithEvents cmdHelp As AncestralSources.clsExtendedButton
End Class
