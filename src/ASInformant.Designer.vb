<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASInformant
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
        Me.PanMode = New System.Windows.Forms.Panel()
        Me.LabInformantTitleFont = New System.Windows.Forms.Label()
        Me.radJustName = New System.Windows.Forms.RadioButton()
        Me.RadInFile = New System.Windows.Forms.RadioButton()
        Me.PanDescription = New System.Windows.Forms.Panel()
        Me.labInformantDescription = New System.Windows.Forms.Label()
        Me.PanInformantName = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtInformantName = New AncestralSources.clsExtendedTextBox()
        Me.conInformantPlace = New AncestralSources.ASIndividualBirthPlace()
        Me.conInformantName = New AncestralSources.ASIndividualNameID()
        Me.cmbDescription = New AncestralSources.clsExtendedComboBox()
        Me.panInformation = New System.Windows.Forms.Panel()
        Me.labInformation = New System.Windows.Forms.Label()
        Me.cmbInformation = New AncestralSources.clsExtendedComboBox()
        Me.PanMode.SuspendLayout()
        Me.PanDescription.SuspendLayout()
        Me.PanInformantName.SuspendLayout()
        Me.panInformation.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMode
        '
        Me.PanMode.Controls.Add(Me.LabInformantTitleFont)
        Me.PanMode.Controls.Add(Me.radJustName)
        Me.PanMode.Controls.Add(Me.RadInFile)
        Me.PanMode.Location = New System.Drawing.Point(7, 3)
        Me.PanMode.Name = "PanMode"
        Me.PanMode.Size = New System.Drawing.Size(162, 77)
        Me.PanMode.TabIndex = 0
        '
        'LabInformantTitleFont
        '
        Me.LabInformantTitleFont.AutoSize = True
        Me.LabInformantTitleFont.Location = New System.Drawing.Point(0, 3)
        Me.LabInformantTitleFont.Name = "LabInformantTitleFont"
        Me.LabInformantTitleFont.Size = New System.Drawing.Size(51, 13)
        Me.LabInformantTitleFont.TabIndex = 2
        Me.LabInformantTitleFont.Text = "Informant"
        '
        'radJustName
        '
        Me.radJustName.Location = New System.Drawing.Point(10, 47)
        Me.radJustName.Name = "radJustName"
        Me.radJustName.Size = New System.Drawing.Size(149, 17)
        Me.radJustName.TabIndex = 1
        Me.radJustName.Text = "Just a name - not in file"
        Me.radJustName.UseVisualStyleBackColor = True
        '
        'RadInFile
        '
        Me.RadInFile.Checked = True
        Me.RadInFile.Location = New System.Drawing.Point(10, 24)
        Me.RadInFile.Name = "RadInFile"
        Me.RadInFile.Size = New System.Drawing.Size(133, 17)
        Me.RadInFile.TabIndex = 0
        Me.RadInFile.TabStop = True
        Me.RadInFile.Text = "Individual in file"
        Me.RadInFile.UseVisualStyleBackColor = True
        '
        'PanDescription
        '
        Me.PanDescription.Controls.Add(Me.labInformantDescription)
        Me.PanDescription.Controls.Add(Me.cmbDescription)
        Me.PanDescription.Location = New System.Drawing.Point(7, 87)
        Me.PanDescription.Name = "PanDescription"
        Me.PanDescription.Size = New System.Drawing.Size(210, 48)
        Me.PanDescription.TabIndex = 2
        '
        'labInformantDescription
        '
        Me.labInformantDescription.Location = New System.Drawing.Point(7, 5)
        Me.labInformantDescription.Name = "labInformantDescription"
        Me.labInformantDescription.Size = New System.Drawing.Size(110, 13)
        Me.labInformantDescription.TabIndex = 1
        Me.labInformantDescription.Text = "Informant Description:"
        '
        'PanInformantName
        '
        Me.PanInformantName.Controls.Add(Me.txtInformantName)
        Me.PanInformantName.Controls.Add(Me.Label2)
        Me.PanInformantName.Location = New System.Drawing.Point(175, 6)
        Me.PanInformantName.Name = "PanInformantName"
        Me.PanInformantName.Size = New System.Drawing.Size(356, 48)
        Me.PanInformantName.TabIndex = 5
        Me.PanInformantName.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Informant Name:"
        '
        'txtInformantName
        '
        Me.txtInformantName.AllowAccents = True
        Me.txtInformantName.Location = New System.Drawing.Point(94, 13)
        Me.txtInformantName.Name = "txtInformantName"
        Me.txtInformantName.Size = New System.Drawing.Size(248, 20)
        Me.txtInformantName.TabIndex = 3
        '
        'conInformantPlace
        '
        Me.conInformantPlace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.conInformantPlace.Caption = "Informant Residence:"
        Me.conInformantPlace.Checked = True
        Me.conInformantPlace.CheckEnabled = True
        Me.conInformantPlace.Edited = False
        Me.conInformantPlace.Location = New System.Drawing.Point(224, 87)
        Me.conInformantPlace.Name = "conInformantPlace"
        Me.conInformantPlace.Size = New System.Drawing.Size(307, 78)
        Me.conInformantPlace.TabIndex = 4
        '
        'conInformantName
        '
        Me.conInformantName.AllowEdit = False
        Me.conInformantName.AllowReset = True
        Me.conInformantName.Checked = True
        Me.conInformantName.CheckEnabled = False
        Me.conInformantName.CustomID = True
        Me.conInformantName.Deceased = False
        Me.conInformantName.DefaultGender = AncestralSources.ASIndividualNameID.EnumDefaultGender.NotSpecified
        Me.conInformantName.IndividualCaption = "Informant:"
        Me.conInformantName.IndividualGender = ""
        Me.conInformantName.IndividualType = AncestralSources.AncestralSourcesGlobals.EnumIndividualType.IndInformant
        Me.conInformantName.Location = New System.Drawing.Point(175, 27)
        Me.conInformantName.Name = "conInformantName"
        Me.conInformantName.OriginalValue = ""
        Me.conInformantName.ReplaceEntry = False
        Me.conInformantName.Size = New System.Drawing.Size(356, 53)
        Me.conInformantName.TabIndex = 3
        '
        'cmbDescription
        '
        Me.cmbDescription.AutoComplete = False
        Me.cmbDescription.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbDescription.FormattingEnabled = True
        Me.cmbDescription.Items.AddRange(New Object() {"Husband", "Wife", "Father", "Mother", "Son", "Daughter", "Aunt", "Uncle", "Nephew", "Niece"})
        Me.cmbDescription.Location = New System.Drawing.Point(7, 21)
        Me.cmbDescription.Name = "cmbDescription"
        Me.cmbDescription.Size = New System.Drawing.Size(200, 21)
        Me.cmbDescription.TabIndex = 0
        '
        'panInformation
        '
        Me.panInformation.Controls.Add(Me.labInformation)
        Me.panInformation.Controls.Add(Me.cmbInformation)
        Me.panInformation.Location = New System.Drawing.Point(7, 135)
        Me.panInformation.Name = "panInformation"
        Me.panInformation.Size = New System.Drawing.Size(210, 48)
        Me.panInformation.TabIndex = 6
        '
        'labInformation
        '
        Me.labInformation.Location = New System.Drawing.Point(7, 5)
        Me.labInformation.Name = "labInformation"
        Me.labInformation.Size = New System.Drawing.Size(200, 13)
        Me.labInformation.TabIndex = 1
        Me.labInformation.Text = "Informant Information:"
        '
        'cmbInformation
        '
        Me.cmbInformation.AutoComplete = False
        Me.cmbInformation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbInformation.FormattingEnabled = True
        Me.cmbInformation.Items.AddRange(New Object() {"Husband", "Wife", "Father", "Mother", "Son", "Daughter", "Aunt", "Uncle", "Nephew", "Niece"})
        Me.cmbInformation.Location = New System.Drawing.Point(7, 21)
        Me.cmbInformation.Name = "cmbInformation"
        Me.cmbInformation.Size = New System.Drawing.Size(200, 21)
        Me.cmbInformation.TabIndex = 0
        '
        'ASInformant
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.Controls.Add(Me.panInformation)
        Me.Controls.Add(Me.PanInformantName)
        Me.Controls.Add(Me.conInformantPlace)
        Me.Controls.Add(Me.conInformantName)
        Me.Controls.Add(Me.PanDescription)
        Me.Controls.Add(Me.PanMode)
        Me.Name = "ASInformant"
        Me.Size = New System.Drawing.Size(535, 186)
        Me.PanMode.ResumeLayout(False)
        Me.PanMode.PerformLayout()
        Me.PanDescription.ResumeLayout(False)
        Me.PanInformantName.ResumeLayout(False)
        Me.PanInformantName.PerformLayout()
        Me.panInformation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanMode As System.Windows.Forms.Panel
    Friend WithEvents RadInFile As System.Windows.Forms.RadioButton
    Friend WithEvents radJustName As System.Windows.Forms.RadioButton
    Friend WithEvents PanDescription As System.Windows.Forms.Panel
    Friend WithEvents labInformantDescription As System.Windows.Forms.Label
    Friend WithEvents cmbDescription As AncestralSources.clsExtendedComboBox
    Friend WithEvents conInformantName As ASIndividualNameID
    Friend WithEvents LabInformantTitleFont As System.Windows.Forms.Label
    Friend WithEvents conInformantPlace As ASIndividualBirthPlace
    Friend WithEvents PanInformantName As System.Windows.Forms.Panel
    Friend WithEvents txtInformantName As AncestralSources.clsExtendedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents panInformation As System.Windows.Forms.Panel
    Friend WithEvents labInformation As System.Windows.Forms.Label
    Friend WithEvents cmbInformation As AncestralSources.clsExtendedComboBox

End Class
