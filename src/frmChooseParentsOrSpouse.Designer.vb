<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseParentsOrSpouse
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
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.LabTitle = New System.Windows.Forms.Label()
        Me.LabFather = New System.Windows.Forms.Label()
        Me.cmbFather = New AncestralSources.clsExtendedComboBox()
        Me.LabMother = New System.Windows.Forms.Label()
        Me.cmbMother = New AncestralSources.clsExtendedComboBox()
        Me.LabSpouse = New System.Windows.Forms.Label()
        Me.cmbSpouse = New AncestralSources.clsExtendedComboBox()
        Me.PanControls = New System.Windows.Forms.Panel()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.PanMain.SuspendLayout()
        Me.PanControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.LabTitle)
        Me.PanMain.Controls.Add(Me.LabFather)
        Me.PanMain.Controls.Add(Me.cmbFather)
        Me.PanMain.Controls.Add(Me.LabMother)
        Me.PanMain.Controls.Add(Me.cmbMother)
        Me.PanMain.Controls.Add(Me.LabSpouse)
        Me.PanMain.Controls.Add(Me.cmbSpouse)
        Me.PanMain.Location = New System.Drawing.Point(3, 4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(446, 134)
        Me.PanMain.TabIndex = 0
        '
        'LabTitle
        '
        Me.LabTitle.AutoEllipsis = True
        Me.LabTitle.Location = New System.Drawing.Point(8, 10)
        Me.LabTitle.Name = "LabTitle"
        Me.LabTitle.Size = New System.Drawing.Size(430, 13)
        Me.LabTitle.TabIndex = 6
        Me.LabTitle.Text = "Choose the parents and spouse of "
        '
        'LabFather
        '
        Me.LabFather.AutoSize = True
        Me.LabFather.Location = New System.Drawing.Point(8, 39)
        Me.LabFather.Name = "LabFather"
        Me.LabFather.Size = New System.Drawing.Size(40, 13)
        Me.LabFather.TabIndex = 3
        Me.LabFather.Text = "Father:"
        '
        'cmbFather
        '
        Me.cmbFather.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFather.FormattingEnabled = True
        Me.cmbFather.Location = New System.Drawing.Point(70, 36)
        Me.cmbFather.Name = "cmbFather"
        Me.cmbFather.Size = New System.Drawing.Size(368, 21)
        Me.cmbFather.TabIndex = 0
        '
        'LabMother
        '
        Me.LabMother.AutoSize = True
        Me.LabMother.Location = New System.Drawing.Point(8, 69)
        Me.LabMother.Name = "LabMother"
        Me.LabMother.Size = New System.Drawing.Size(43, 13)
        Me.LabMother.TabIndex = 4
        Me.LabMother.Text = "Mother:"
        '
        'cmbMother
        '
        Me.cmbMother.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMother.FormattingEnabled = True
        Me.cmbMother.Location = New System.Drawing.Point(70, 66)
        Me.cmbMother.Name = "cmbMother"
        Me.cmbMother.Size = New System.Drawing.Size(368, 21)
        Me.cmbMother.TabIndex = 1
        '
        'LabSpouse
        '
        Me.LabSpouse.AutoSize = True
        Me.LabSpouse.Location = New System.Drawing.Point(8, 99)
        Me.LabSpouse.Name = "LabSpouse"
        Me.LabSpouse.Size = New System.Drawing.Size(46, 13)
        Me.LabSpouse.TabIndex = 5
        Me.LabSpouse.Text = "Spouse:"
        '
        'cmbSpouse
        '
        Me.cmbSpouse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouse.FormattingEnabled = True
        Me.cmbSpouse.Location = New System.Drawing.Point(70, 96)
        Me.cmbSpouse.Name = "cmbSpouse"
        Me.cmbSpouse.Size = New System.Drawing.Size(368, 21)
        Me.cmbSpouse.TabIndex = 2
        '
        'PanControls
        '
        Me.PanControls.Controls.Add(Me.cmdCancel)
        Me.PanControls.Controls.Add(Me.cmdOK)
        Me.PanControls.Location = New System.Drawing.Point(3, 144)
        Me.PanControls.Name = "PanControls"
        Me.PanControls.Size = New System.Drawing.Size(446, 32)
        Me.PanControls.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(226, 5)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(145, 5)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'frmChooseParentsOrSpouse
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(452, 180)
        Me.Controls.Add(Me.PanControls)
        Me.Controls.Add(Me.PanMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChooseParentsOrSpouse"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Choose Parents or Spouse"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.PanControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents LabTitle As System.Windows.Forms.Label
    Friend WithEvents LabFather As System.Windows.Forms.Label
    Friend WithEvents cmbFather As clsExtendedComboBox
    Friend WithEvents LabMother As System.Windows.Forms.Label
    Friend WithEvents cmbMother As clsExtendedComboBox
    Friend WithEvents LabSpouse As System.Windows.Forms.Label
    Friend WithEvents cmbSpouse As clsExtendedComboBox
    Friend WithEvents PanControls As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
