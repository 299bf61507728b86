<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASProbateMIIndividual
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
        Me.chkKeyPerson = New System.Windows.Forms.CheckBox()
        Me.lnkRemove = New System.Windows.Forms.LinkLabel()
        Me.conIndividual = New AncestralSources.ASIndividualNameID()
        Me.conAgeBirthDay = New AncestralSources.ASAgeBirthDay()
        Me.conOccupation = New AncestralSources.ASOccupationControl()
        Me.conBirthPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.conResidence = New AncestralSources.ASIndividualBirthPlace()
        Me.conDeathDateCause = New AncestralSources.ASDeathDateCause()
        Me.conDeathPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.PanBurialCremation = New System.Windows.Forms.Panel()
        Me.labBurialCremation = New System.Windows.Forms.Label()
        Me.radBurial = New System.Windows.Forms.RadioButton()
        Me.radCremation = New System.Windows.Forms.RadioButton()
        Me.conBurialDate = New AncestralSources.ASEventDate()
        Me.conBurialPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.conWillProbateDate = New AncestralSources.ASDateDouble()
        Me.conWillProbateRole = New AncestralSources.ASComboDouble()
        Me.conWillPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.conProbatePlace = New AncestralSources.ASIndividualBirthPlace()
        Me.conWillNote = New AncestralSources.ASNote()
        Me.conProbateNote = New AncestralSources.ASNote()
        Me.conPossessionNote = New AncestralSources.ASNote()
        Me.conValueNote = New AncestralSources.ASNote()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanBurialCremation.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkKeyPerson
        '
        Me.chkKeyPerson.AutoCheck = False
        Me.chkKeyPerson.AutoSize = True
        Me.chkKeyPerson.Location = New System.Drawing.Point(6, 3)
        Me.chkKeyPerson.Name = "chkKeyPerson"
        Me.chkKeyPerson.Size = New System.Drawing.Size(77, 17)
        Me.chkKeyPerson.TabIndex = 0
        Me.chkKeyPerson.Text = "Key person"
        Me.ToolTip1.SetToolTip(Me.chkKeyPerson, "The key individual of this entry (referenced by the {KEYPERSON} keyword)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For a will or probate this is the testator.")
        Me.chkKeyPerson.UseVisualStyleBackColor = True
        '
        'lnkRemove
        '
        Me.lnkRemove.AutoSize = True
        Me.lnkRemove.Location = New System.Drawing.Point(550, 4)
        Me.lnkRemove.Name = "lnkRemove"
        Me.lnkRemove.Size = New System.Drawing.Size(47, 13)
        Me.lnkRemove.TabIndex = 1
        Me.lnkRemove.TabStop = True
        Me.lnkRemove.Text = "Remove"
        Me.ToolTip1.SetToolTip(Me.lnkRemove, "Remove this individual from the entry. This will not delete any information from your file.")
        '
        'conIndividual
        '
        Me.conIndividual.AllowEdit = False
        Me.conIndividual.AllowReset = False
        Me.conIndividual.Checked = True
        Me.conIndividual.CheckEnabled = False
        Me.conIndividual.CustomID = False
        Me.conIndividual.Deceased = False
        Me.conIndividual.DefaultGender = AncestralSources.ASIndividualNameID.EnumDefaultGender.NotSpecified
        Me.conIndividual.IndividualCaption = "Individual:"
        Me.conIndividual.IndividualGender = ""
        Me.conIndividual.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndProbateMI
        Me.conIndividual.Location = New System.Drawing.Point(3, 22)
        Me.conIndividual.Margin = New System.Windows.Forms.Padding(4)
        Me.conIndividual.Name = "conIndividual"
        Me.conIndividual.OriginalValue = ""
        Me.conIndividual.ReplaceEntry = False
        Me.conIndividual.Size = New System.Drawing.Size(594, 53)
        Me.conIndividual.TabIndex = 2
        '
        'conAgeBirthDay
        '
        Me.conAgeBirthDay.AllowRange = False
        Me.conAgeBirthDay.BirthDateVisible = True
        Me.conAgeBirthDay.IndividualDescription = "Individual"
        Me.conAgeBirthDay.Location = New System.Drawing.Point(3, 78)
        Me.conAgeBirthDay.Margin = New System.Windows.Forms.Padding(4)
        Me.conAgeBirthDay.Name = "conAgeBirthDay"
        Me.conAgeBirthDay.Size = New System.Drawing.Size(294, 53)
        Me.conAgeBirthDay.TabIndex = 3
        '
        'conOccupation
        '
        Me.conOccupation.IndividualID = CType(-1, Long)
        Me.conOccupation.IndividualType = AncestralSourcesGlobals.EnumIndividualType.IndProbateMI
        Me.conOccupation.Location = New System.Drawing.Point(300, 78)
        Me.conOccupation.Margin = New System.Windows.Forms.Padding(4)
        Me.conOccupation.Name = "conOccupation"
        Me.conOccupation.OccupationCaption = "Occupation:"
        Me.conOccupation.Size = New System.Drawing.Size(294, 53)
        Me.conOccupation.TabIndex = 4
        '
        'conBirthPlace
        '
        Me.conBirthPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conBirthPlace.Caption = "Birth Place:"
        Me.conBirthPlace.Checked = True
        Me.conBirthPlace.CheckEnabled = True
        Me.conBirthPlace.Edited = False
        Me.conBirthPlace.Location = New System.Drawing.Point(3, 134)
        Me.conBirthPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.conBirthPlace.Name = "conBirthPlace"
        Me.conBirthPlace.Size = New System.Drawing.Size(294, 78)
        Me.conBirthPlace.TabIndex = 5
        '
        'conResidence
        '
        Me.conResidence.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conResidence.Caption = "Residence:"
        Me.conResidence.Checked = True
        Me.conResidence.CheckEnabled = True
        Me.conResidence.Edited = False
        Me.conResidence.Location = New System.Drawing.Point(300, 134)
        Me.conResidence.Margin = New System.Windows.Forms.Padding(4)
        Me.conResidence.Name = "conResidence"
        Me.conResidence.Size = New System.Drawing.Size(294, 78)
        Me.conResidence.TabIndex = 6
        '
        'conDeathDateCause
        '
        Me.conDeathDateCause.AllowEmptyDate = True
        Me.conDeathDateCause.DateText = ""
        Me.conDeathDateCause.Location = New System.Drawing.Point(3, 215)
        Me.conDeathDateCause.Margin = New System.Windows.Forms.Padding(4)
        Me.conDeathDateCause.Name = "conDeathDateCause"
        Me.conDeathDateCause.Size = New System.Drawing.Size(294, 53)
        Me.conDeathDateCause.TabIndex = 7
        '
        'conDeathPlace
        '
        Me.conDeathPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conDeathPlace.Caption = "Death Place:"
        Me.conDeathPlace.Checked = True
        Me.conDeathPlace.CheckEnabled = True
        Me.conDeathPlace.Edited = False
        Me.conDeathPlace.Location = New System.Drawing.Point(300, 215)
        Me.conDeathPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.conDeathPlace.Name = "conDeathPlace"
        Me.conDeathPlace.Size = New System.Drawing.Size(294, 78)
        Me.conDeathPlace.TabIndex = 8
        '
        'PanBurialCremation
        '
        Me.PanBurialCremation.Controls.Add(Me.labBurialCremation)
        Me.PanBurialCremation.Controls.Add(Me.radBurial)
        Me.PanBurialCremation.Controls.Add(Me.radCremation)
        Me.PanBurialCremation.Location = New System.Drawing.Point(3, 296)
        Me.PanBurialCremation.Name = "PanBurialCremation"
        Me.PanBurialCremation.Size = New System.Drawing.Size(294, 53)
        Me.PanBurialCremation.TabIndex = 9
        '
        'labBurialCremation
        '
        Me.labBurialCremation.AutoSize = True
        Me.labBurialCremation.Location = New System.Drawing.Point(5, 6)
        Me.labBurialCremation.Name = "labBurialCremation"
        Me.labBurialCremation.Size = New System.Drawing.Size(103, 13)
        Me.labBurialCremation.TabIndex = 0
        Me.labBurialCremation.Text = "Burial or Cremation:"
        '
        'radBurial
        '
        Me.radBurial.AutoSize = True
        Me.radBurial.Checked = True
        Me.radBurial.Location = New System.Drawing.Point(10, 27)
        Me.radBurial.Name = "radBurial"
        Me.radBurial.Size = New System.Drawing.Size(52, 17)
        Me.radBurial.TabIndex = 1
        Me.radBurial.TabStop = True
        Me.radBurial.Text = "Burial"
        Me.radBurial.UseVisualStyleBackColor = True
        '
        'radCremation
        '
        Me.radCremation.AutoSize = True
        Me.radCremation.Location = New System.Drawing.Point(90, 27)
        Me.radCremation.Name = "radCremation"
        Me.radCremation.Size = New System.Drawing.Size(72, 17)
        Me.radCremation.TabIndex = 2
        Me.radCremation.Text = "Cremation"
        Me.radCremation.UseVisualStyleBackColor = True
        '
        'conBurialDate
        '
        Me.conBurialDate.AllowEmptyDate = True
        Me.conBurialDate.Caption = "Burial Date:"
        Me.conBurialDate.DateText = ""
        Me.conBurialDate.Location = New System.Drawing.Point(300, 296)
        Me.conBurialDate.Margin = New System.Windows.Forms.Padding(4)
        Me.conBurialDate.Name = "conBurialDate"
        Me.conBurialDate.Size = New System.Drawing.Size(294, 53)
        Me.conBurialDate.TabIndex = 10
        '
        'conBurialPlace
        '
        Me.conBurialPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conBurialPlace.Caption = "Burial Place:"
        Me.conBurialPlace.Checked = True
        Me.conBurialPlace.CheckEnabled = True
        Me.conBurialPlace.Edited = False
        Me.conBurialPlace.Location = New System.Drawing.Point(3, 352)
        Me.conBurialPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.conBurialPlace.Name = "conBurialPlace"
        Me.conBurialPlace.Size = New System.Drawing.Size(294, 78)
        Me.conBurialPlace.TabIndex = 11
        '
        'conWillProbateDate
        '
        Me.conWillProbateDate.AllowEmptyDate1 = True
        Me.conWillProbateDate.AllowEmptyDate2 = True
        Me.conWillProbateDate.Date1Label = "Will Date:"
        Me.conWillProbateDate.Date1Text = ""
        Me.conWillProbateDate.Date2Label = "Probate Date:"
        Me.conWillProbateDate.Date2Text = ""
        Me.conWillProbateDate.Location = New System.Drawing.Point(300, 352)
        Me.conWillProbateDate.Margin = New System.Windows.Forms.Padding(4)
        Me.conWillProbateDate.Name = "conWillProbateDate"
        Me.conWillProbateDate.Size = New System.Drawing.Size(294, 53)
        Me.conWillProbateDate.TabIndex = 12
        '
        'conWillProbateRole
        '
        Me.conWillProbateRole.Location = New System.Drawing.Point(300, 408)
        Me.conWillProbateRole.Margin = New System.Windows.Forms.Padding(4)
        Me.conWillProbateRole.Name = "conWillProbateRole"
        Me.conWillProbateRole.Role1Label = "Will Role:"
        Me.conWillProbateRole.Role2Label = "Probate Role:"
        Me.conWillProbateRole.Size = New System.Drawing.Size(294, 53)
        Me.conWillProbateRole.TabIndex = 13
        '
        'conWillPlace
        '
        Me.conWillPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conWillPlace.Caption = "Will Place:"
        Me.conWillPlace.Checked = True
        Me.conWillPlace.CheckEnabled = True
        Me.conWillPlace.Edited = False
        Me.conWillPlace.Location = New System.Drawing.Point(3, 433)
        Me.conWillPlace.Margin = New System.Windows.Forms.Padding(4)
        Me.conWillPlace.Name = "conWillPlace"
        Me.conWillPlace.Size = New System.Drawing.Size(294, 78)
        Me.conWillPlace.TabIndex = 14
        '
        'conProbatePlace
        '
        Me.conProbatePlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conProbatePlace.Caption = "Probate Place:"
        Me.conProbatePlace.Checked = True
        Me.conProbatePlace.CheckEnabled = True
        Me.conProbatePlace.Edited = False
        Me.conProbatePlace.Location = New System.Drawing.Point(300, 464)
        Me.conProbatePlace.Margin = New System.Windows.Forms.Padding(4)
        Me.conProbatePlace.Name = "conProbatePlace"
        Me.conProbatePlace.Size = New System.Drawing.Size(294, 78)
        Me.conProbatePlace.TabIndex = 15
        '
        'conWillNote
        '
        Me.conWillNote.Label = "Will note"
        Me.conWillNote.Location = New System.Drawing.Point(3, 514)
        Me.conWillNote.Margin = New System.Windows.Forms.Padding(4)
        Me.conWillNote.Name = "conWillNote"
        Me.conWillNote.Size = New System.Drawing.Size(294, 53)
        Me.conWillNote.TabIndex = 16
        '
        'conProbateNote
        '
        Me.conProbateNote.Label = "Probate note"
        Me.conProbateNote.Location = New System.Drawing.Point(300, 545)
        Me.conProbateNote.Margin = New System.Windows.Forms.Padding(4)
        Me.conProbateNote.Name = "conProbateNote"
        Me.conProbateNote.Size = New System.Drawing.Size(294, 53)
        Me.conProbateNote.TabIndex = 17
        '
        'conPossessionNote
        '
        Me.conPossessionNote.Label = "Possessions/inventory"
        Me.conPossessionNote.Location = New System.Drawing.Point(3, 570)
        Me.conPossessionNote.Margin = New System.Windows.Forms.Padding(4)
        Me.conPossessionNote.Name = "conPossessionNote"
        Me.conPossessionNote.Size = New System.Drawing.Size(294, 53)
        Me.conPossessionNote.TabIndex = 18
        '
        'conValueNote
        '
        Me.conValueNote.Label = "Estate value"
        Me.conValueNote.Location = New System.Drawing.Point(300, 601)
        Me.conValueNote.Margin = New System.Windows.Forms.Padding(4)
        Me.conValueNote.Name = "conValueNote"
        Me.conValueNote.Size = New System.Drawing.Size(294, 53)
        Me.conValueNote.TabIndex = 19
        '
        'ASProbateMIIndividual
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.chkKeyPerson)
        Me.Controls.Add(Me.lnkRemove)
        Me.Controls.Add(Me.conIndividual)
        Me.Controls.Add(Me.conAgeBirthDay)
        Me.Controls.Add(Me.conOccupation)
        Me.Controls.Add(Me.conBirthPlace)
        Me.Controls.Add(Me.conResidence)
        Me.Controls.Add(Me.conDeathDateCause)
        Me.Controls.Add(Me.conDeathPlace)
        Me.Controls.Add(Me.PanBurialCremation)
        Me.Controls.Add(Me.conBurialDate)
        Me.Controls.Add(Me.conBurialPlace)
        Me.Controls.Add(Me.conWillProbateDate)
        Me.Controls.Add(Me.conWillProbateRole)
        Me.Controls.Add(Me.conWillPlace)
        Me.Controls.Add(Me.conProbatePlace)
        Me.Controls.Add(Me.conWillNote)
        Me.Controls.Add(Me.conProbateNote)
        Me.Controls.Add(Me.conPossessionNote)
        Me.Controls.Add(Me.conValueNote)
        Me.Margin = New System.Windows.Forms.Padding(3)
        Me.Name = "ASProbateMIIndividual"
        Me.Size = New System.Drawing.Size(600, 660)
        Me.PanBurialCremation.ResumeLayout(False)
        Me.PanBurialCremation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkKeyPerson As System.Windows.Forms.CheckBox
    Friend WithEvents lnkRemove As System.Windows.Forms.LinkLabel
    Friend WithEvents conIndividual As AncestralSources.ASIndividualNameID
    Friend WithEvents conAgeBirthDay As AncestralSources.ASAgeBirthDay
    Friend WithEvents conOccupation As AncestralSources.ASOccupationControl
    Friend WithEvents conBirthPlace As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents conResidence As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents conDeathDateCause As AncestralSources.ASDeathDateCause
    Friend WithEvents conDeathPlace As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents PanBurialCremation As System.Windows.Forms.Panel
    Friend WithEvents labBurialCremation As System.Windows.Forms.Label
    Friend WithEvents radBurial As System.Windows.Forms.RadioButton
    Friend WithEvents radCremation As System.Windows.Forms.RadioButton
    Friend WithEvents conBurialDate As AncestralSources.ASEventDate
    Friend WithEvents conBurialPlace As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents conWillProbateDate As AncestralSources.ASDateDouble
    Friend WithEvents conWillProbateRole As AncestralSources.ASComboDouble
    Friend WithEvents conWillPlace As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents conProbatePlace As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents conWillNote As AncestralSources.ASNote
    Friend WithEvents conProbateNote As AncestralSources.ASNote
    Friend WithEvents conPossessionNote As AncestralSources.ASNote
    Friend WithEvents conValueNote As AncestralSources.ASNote
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
