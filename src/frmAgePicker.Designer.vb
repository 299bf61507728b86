<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgePicker
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
		'Add any initialization after the InitializeComponent() call
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.RadOlder = New System.Windows.Forms.RadioButton()
        Me.RadYounger = New System.Windows.Forms.RadioButton()
        Me.RadExact = New System.Windows.Forms.RadioButton()
        Me.txtyears = New AncestralSources.clsExtendedTextBox()
        Me.txtmonths = New AncestralSources.clsExtendedTextBox()
        Me.txtdays = New AncestralSources.clsExtendedTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabTopAge = New System.Windows.Forms.Label()
        Me.PanButtons = New System.Windows.Forms.Panel()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.PanMain.SuspendLayout()
        Me.PanButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanMain.Controls.Add(Me.RadOlder)
        Me.PanMain.Controls.Add(Me.RadYounger)
        Me.PanMain.Controls.Add(Me.RadExact)
        Me.PanMain.Controls.Add(Me.txtyears)
        Me.PanMain.Controls.Add(Me.txtmonths)
        Me.PanMain.Controls.Add(Me.txtdays)
        Me.PanMain.Controls.Add(Me.Label4)
        Me.PanMain.Controls.Add(Me.Label3)
        Me.PanMain.Controls.Add(Me.Label2)
        Me.PanMain.Controls.Add(Me.LabTopAge)
        Me.PanMain.Location = New System.Drawing.Point(7, 10)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(202, 190)
        Me.PanMain.TabIndex = 0
        '
        'RadOlder
        '
        Me.RadOlder.AutoSize = True
        Me.RadOlder.Location = New System.Drawing.Point(36, 167)
        Me.RadOlder.Name = "RadOlder"
        Me.RadOlder.Size = New System.Drawing.Size(128, 17)
        Me.RadOlder.TabIndex = 6
        Me.RadOlder.Text = "Older than age above"
        Me.RadOlder.UseVisualStyleBackColor = True
        '
        'RadYounger
        '
        Me.RadYounger.AutoSize = True
        Me.RadYounger.Location = New System.Drawing.Point(36, 145)
        Me.RadYounger.Name = "RadYounger"
        Me.RadYounger.Size = New System.Drawing.Size(143, 17)
        Me.RadYounger.TabIndex = 5
        Me.RadYounger.Text = "Younger than age above"
        Me.RadYounger.UseVisualStyleBackColor = True
        '
        'RadExact
        '
        Me.RadExact.AutoSize = True
        Me.RadExact.Checked = True
        Me.RadExact.Location = New System.Drawing.Point(36, 122)
        Me.RadExact.Name = "RadExact"
        Me.RadExact.Size = New System.Drawing.Size(106, 17)
        Me.RadExact.TabIndex = 4
        Me.RadExact.TabStop = True
        Me.RadExact.Text = "Age given above"
        Me.RadExact.UseVisualStyleBackColor = True
        '
        'txtyears
        '
        Me.txtyears.AllowAccents = False
        Me.txtyears.Location = New System.Drawing.Point(90, 31)
        Me.txtyears.MaxLength = 3
        Me.txtyears.Name = "txtyears"
        Me.txtyears.Size = New System.Drawing.Size(36, 20)
        Me.txtyears.TabIndex = 0
        '
        'txtmonths
        '
        Me.txtmonths.AllowAccents = False
        Me.txtmonths.Location = New System.Drawing.Point(90, 64)
        Me.txtmonths.MaxLength = 3
        Me.txtmonths.Name = "txtmonths"
        Me.txtmonths.Size = New System.Drawing.Size(36, 20)
        Me.txtmonths.TabIndex = 1
        '
        'txtdays
        '
        Me.txtdays.AllowAccents = False
        Me.txtdays.Location = New System.Drawing.Point(90, 96)
        Me.txtdays.MaxLength = 3
        Me.txtdays.Name = "txtdays"
        Me.txtdays.Size = New System.Drawing.Size(36, 20)
        Me.txtdays.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(33, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Months:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(33, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Years:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(33, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Days:"
        '
        'LabTopAge
        '
        Me.LabTopAge.AutoSize = True
        Me.LabTopAge.Location = New System.Drawing.Point(6, 8)
        Me.LabTopAge.Name = "LabTopAge"
        Me.LabTopAge.Size = New System.Drawing.Size(87, 13)
        Me.LabTopAge.TabIndex = 0
        Me.LabTopAge.Text = "Enter age below:"
        '
        'PanButtons
        '
        Me.PanButtons.Controls.Add(Me.cmdCancel)
        Me.PanButtons.Controls.Add(Me.cmdOK)
        Me.PanButtons.Location = New System.Drawing.Point(7, 206)
        Me.PanButtons.Name = "PanButtons"
        Me.PanButtons.Size = New System.Drawing.Size(202, 41)
        Me.PanButtons.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(104, 9)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(23, 9)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'frmAgePicker
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(213, 257)
        Me.Controls.Add(Me.PanButtons)
        Me.Controls.Add(Me.PanMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAgePicker"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "A.S. - Age entry"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.PanButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents LabTopAge As System.Windows.Forms.Label
	Friend WithEvents txtyears As clsExtendedTextBox
    Friend WithEvents txtmonths As clsExtendedTextBox
    Friend WithEvents txtdays As clsExtendedTextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents PanButtons As System.Windows.Forms.Panel
	Friend WithEvents RadOlder As System.Windows.Forms.RadioButton
	Friend WithEvents RadYounger As System.Windows.Forms.RadioButton
	Friend WithEvents RadExact As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdOK As clsExtendedButton
#End Region 
End Class
