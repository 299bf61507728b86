<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarriageExisting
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
        Me.PanButtons = New System.Windows.Forms.Panel()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.LabBirthDetailsTitle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PanExistingDetails = New System.Windows.Forms.Panel()
        Me.LabExistingAddress = New System.Windows.Forms.Label()
        Me.LabExistingPlace = New System.Windows.Forms.Label()
        Me.LabExistingDate = New System.Windows.Forms.Label()
        Me.PanNewDetails = New System.Windows.Forms.Panel()
        Me.labNewAddress = New System.Windows.Forms.Label()
        Me.LabNewPlace = New System.Windows.Forms.Label()
        Me.labNewDate = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.RadReplacePlace = New System.Windows.Forms.RadioButton()
        Me.RadReplaceDate = New System.Windows.Forms.RadioButton()
        Me.radReplaceAll = New System.Windows.Forms.RadioButton()
        Me.RadNoReplace = New System.Windows.Forms.RadioButton()
        Me.chkCitation = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.PanOptions = New System.Windows.Forms.Panel()
        Me.PanButtons.SuspendLayout()
        Me.PanExistingDetails.SuspendLayout()
        Me.PanNewDetails.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.PanMain.SuspendLayout()
        Me.PanOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanButtons
        '
        Me.PanButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanButtons.Controls.Add(Me.cmdCancel)
        Me.PanButtons.Controls.Add(Me.cmdOK)
        Me.PanButtons.Location = New System.Drawing.Point(13, 376)
        Me.PanButtons.Name = "PanButtons"
        Me.PanButtons.Size = New System.Drawing.Size(430, 41)
        Me.PanButtons.TabIndex = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(222, 9)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdOK.Location = New System.Drawing.Point(134, 9)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'LabBirthDetailsTitle
        '
        Me.LabBirthDetailsTitle.AutoSize = True
        Me.LabBirthDetailsTitle.Location = New System.Drawing.Point(14, 8)
        Me.LabBirthDetailsTitle.Name = "LabBirthDetailsTitle"
        Me.LabBirthDetailsTitle.Size = New System.Drawing.Size(225, 13)
        Me.LabBirthDetailsTitle.TabIndex = 7
        Me.LabBirthDetailsTitle.Text = "An existing marriage fact exists for the parents:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Date:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Place:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Address:"
        '
        'PanExistingDetails
        '
        Me.PanExistingDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanExistingDetails.Controls.Add(Me.LabExistingAddress)
        Me.PanExistingDetails.Controls.Add(Me.LabExistingPlace)
        Me.PanExistingDetails.Controls.Add(Me.LabExistingDate)
        Me.PanExistingDetails.Controls.Add(Me.LabBirthDetailsTitle)
        Me.PanExistingDetails.Controls.Add(Me.Label3)
        Me.PanExistingDetails.Controls.Add(Me.Label1)
        Me.PanExistingDetails.Controls.Add(Me.Label2)
        Me.PanExistingDetails.Location = New System.Drawing.Point(8, 8)
        Me.PanExistingDetails.Name = "PanExistingDetails"
        Me.PanExistingDetails.Size = New System.Drawing.Size(430, 95)
        Me.PanExistingDetails.TabIndex = 11
        '
        'LabExistingAddress
        '
        Me.LabExistingAddress.AutoSize = True
        Me.LabExistingAddress.Location = New System.Drawing.Point(89, 74)
        Me.LabExistingAddress.Name = "LabExistingAddress"
        Me.LabExistingAddress.Size = New System.Drawing.Size(79, 13)
        Me.LabExistingAddress.TabIndex = 15
        Me.LabExistingAddress.Text = "<not recorded>"
        '
        'LabExistingPlace
        '
        Me.LabExistingPlace.AutoSize = True
        Me.LabExistingPlace.Location = New System.Drawing.Point(89, 52)
        Me.LabExistingPlace.Name = "LabExistingPlace"
        Me.LabExistingPlace.Size = New System.Drawing.Size(79, 13)
        Me.LabExistingPlace.TabIndex = 14
        Me.LabExistingPlace.Text = "<not recorded>"
        '
        'LabExistingDate
        '
        Me.LabExistingDate.AutoSize = True
        Me.LabExistingDate.Location = New System.Drawing.Point(89, 30)
        Me.LabExistingDate.Name = "LabExistingDate"
        Me.LabExistingDate.Size = New System.Drawing.Size(79, 13)
        Me.LabExistingDate.TabIndex = 13
        Me.LabExistingDate.Text = "<not recorded>"
        '
        'PanNewDetails
        '
        Me.PanNewDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanNewDetails.Controls.Add(Me.labNewAddress)
        Me.PanNewDetails.Controls.Add(Me.LabNewPlace)
        Me.PanNewDetails.Controls.Add(Me.labNewDate)
        Me.PanNewDetails.Controls.Add(Me.Label7)
        Me.PanNewDetails.Controls.Add(Me.Label8)
        Me.PanNewDetails.Controls.Add(Me.Label9)
        Me.PanNewDetails.Controls.Add(Me.Label10)
        Me.PanNewDetails.Location = New System.Drawing.Point(8, 109)
        Me.PanNewDetails.Name = "PanNewDetails"
        Me.PanNewDetails.Size = New System.Drawing.Size(430, 94)
        Me.PanNewDetails.TabIndex = 12
        '
        'labNewAddress
        '
        Me.labNewAddress.AutoSize = True
        Me.labNewAddress.Location = New System.Drawing.Point(89, 73)
        Me.labNewAddress.Name = "labNewAddress"
        Me.labNewAddress.Size = New System.Drawing.Size(79, 13)
        Me.labNewAddress.TabIndex = 15
        Me.labNewAddress.Text = "<not recorded>"
        '
        'LabNewPlace
        '
        Me.LabNewPlace.AutoSize = True
        Me.LabNewPlace.Location = New System.Drawing.Point(89, 51)
        Me.LabNewPlace.Name = "LabNewPlace"
        Me.LabNewPlace.Size = New System.Drawing.Size(79, 13)
        Me.LabNewPlace.TabIndex = 14
        Me.LabNewPlace.Text = "<not recorded>"
        '
        'labNewDate
        '
        Me.labNewDate.AutoSize = True
        Me.labNewDate.Location = New System.Drawing.Point(89, 29)
        Me.labNewDate.Name = "labNewDate"
        Me.labNewDate.Size = New System.Drawing.Size(79, 13)
        Me.labNewDate.TabIndex = 13
        Me.labNewDate.Text = "<not recorded>"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(215, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Marriage details recorded in this birth record:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(31, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Address:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(31, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Date:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(31, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Place:"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.RadReplacePlace)
        Me.FlowLayoutPanel1.Controls.Add(Me.RadReplaceDate)
        Me.FlowLayoutPanel1.Controls.Add(Me.radReplaceAll)
        Me.FlowLayoutPanel1.Controls.Add(Me.RadNoReplace)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkCitation)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(57, 24)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(324, 117)
        Me.FlowLayoutPanel1.TabIndex = 13
        '
        'RadReplacePlace
        '
        Me.RadReplacePlace.AutoSize = True
        Me.RadReplacePlace.Location = New System.Drawing.Point(3, 3)
        Me.RadReplacePlace.Name = "RadReplacePlace"
        Me.RadReplacePlace.Size = New System.Drawing.Size(271, 17)
        Me.RadReplacePlace.TabIndex = 1
        Me.RadReplacePlace.TabStop = True
        Me.RadReplacePlace.Text = "Update just marriage place/address with new details"
        Me.RadReplacePlace.UseVisualStyleBackColor = True
        '
        'RadReplaceDate
        '
        Me.RadReplaceDate.AutoSize = True
        Me.RadReplaceDate.Location = New System.Drawing.Point(3, 26)
        Me.RadReplaceDate.Name = "RadReplaceDate"
        Me.RadReplaceDate.Size = New System.Drawing.Size(224, 17)
        Me.RadReplaceDate.TabIndex = 2
        Me.RadReplaceDate.TabStop = True
        Me.RadReplaceDate.Text = "Update just marriage date with new details"
        Me.RadReplaceDate.UseVisualStyleBackColor = True
        '
        'radReplaceAll
        '
        Me.radReplaceAll.AutoSize = True
        Me.radReplaceAll.Location = New System.Drawing.Point(3, 49)
        Me.radReplaceAll.Name = "radReplaceAll"
        Me.radReplaceAll.Size = New System.Drawing.Size(297, 17)
        Me.radReplaceAll.TabIndex = 0
        Me.radReplaceAll.TabStop = True
        Me.radReplaceAll.Text = "Update marriage date and place/address with new details"
        Me.radReplaceAll.UseVisualStyleBackColor = True
        '
        'RadNoReplace
        '
        Me.RadNoReplace.AutoSize = True
        Me.RadNoReplace.Location = New System.Drawing.Point(3, 72)
        Me.RadNoReplace.Name = "RadNoReplace"
        Me.RadNoReplace.Size = New System.Drawing.Size(153, 17)
        Me.RadNoReplace.TabIndex = 3
        Me.RadNoReplace.TabStop = True
        Me.RadNoReplace.Text = "Don't change marriage fact"
        Me.RadNoReplace.UseVisualStyleBackColor = True
        '
        'chkCitation
        '
        Me.chkCitation.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCitation.AutoSize = True
        Me.chkCitation.Location = New System.Drawing.Point(81, 95)
        Me.chkCitation.Name = "chkCitation"
        Me.chkCitation.Size = New System.Drawing.Size(140, 17)
        Me.chkCitation.TabIndex = 4
        Me.chkCitation.Text = "Add citation for marriage"
        Me.chkCitation.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Choose:"
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.PanExistingDetails)
        Me.PanMain.Controls.Add(Me.PanNewDetails)
        Me.PanMain.Controls.Add(Me.PanOptions)
        Me.PanMain.Location = New System.Drawing.Point(5, 4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(445, 366)
        Me.PanMain.TabIndex = 15
        '
        'PanOptions
        '
        Me.PanOptions.Controls.Add(Me.Label4)
        Me.PanOptions.Controls.Add(Me.FlowLayoutPanel1)
        Me.PanOptions.Location = New System.Drawing.Point(8, 209)
        Me.PanOptions.Name = "PanOptions"
        Me.PanOptions.Size = New System.Drawing.Size(430, 150)
        Me.PanOptions.TabIndex = 15
        '
        'frmMarriageExisting
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(455, 423)
        Me.Controls.Add(Me.PanButtons)
        Me.Controls.Add(Me.PanMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMarriageExisting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Update Existing Marriage"
        Me.PanButtons.ResumeLayout(False)
        Me.PanExistingDetails.ResumeLayout(False)
        Me.PanExistingDetails.PerformLayout()
        Me.PanNewDetails.ResumeLayout(False)
        Me.PanNewDetails.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.PanMain.ResumeLayout(False)
        Me.PanOptions.ResumeLayout(False)
        Me.PanOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents LabBirthDetailsTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PanExistingDetails As System.Windows.Forms.Panel
    Friend WithEvents LabExistingAddress As Windows.Forms.Label
    Friend WithEvents LabExistingPlace As Windows.Forms.Label
    Friend WithEvents LabExistingDate As Windows.Forms.Label
    Friend WithEvents PanNewDetails As Windows.Forms.Panel
    Friend WithEvents labNewAddress As Windows.Forms.Label
    Friend WithEvents LabNewPlace As Windows.Forms.Label
    Friend WithEvents labNewDate As Windows.Forms.Label
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents Label9 As Windows.Forms.Label
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents RadReplacePlace As Windows.Forms.RadioButton
    Friend WithEvents RadReplaceDate As Windows.Forms.RadioButton
    Friend WithEvents radReplaceAll As Windows.Forms.RadioButton
    Friend WithEvents RadNoReplace As Windows.Forms.RadioButton
    Friend WithEvents chkCitation As Windows.Forms.CheckBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents PanMain As Windows.Forms.Panel
    Friend WithEvents PanOptions As Windows.Forms.Panel

End Class
