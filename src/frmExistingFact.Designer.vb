<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExistingFact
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
        Me.LabMessage = New System.Windows.Forms.Label()
        Me.PanButtons = New System.Windows.Forms.Panel()
        Me.cmdNo = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.lblWitnesses = New System.Windows.Forms.Label()
        Me.chkWitnesses = New System.Windows.Forms.CheckBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.chkNotes = New System.Windows.Forms.CheckBox()
        Me.lblImages = New System.Windows.Forms.Label()
        Me.chkImages = New System.Windows.Forms.CheckBox()
        Me.lblCitations = New System.Windows.Forms.Label()
        Me.chkCitations = New System.Windows.Forms.CheckBox()
        Me.PanButtons.SuspendLayout()
        Me.PanMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabMessage
        '
        Me.LabMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabMessage.Location = New System.Drawing.Point(9, 7)
        Me.LabMessage.Name = "LabMessage"
        Me.LabMessage.Size = New System.Drawing.Size(388, 159)
        Me.LabMessage.TabIndex = 0
        Me.LabMessage.Text = "Label1"
        '
        'PanButtons
        '
        Me.PanButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanButtons.Controls.Add(Me.cmdNo)
        Me.PanButtons.Controls.Add(Me.cmdCancel)
        Me.PanButtons.Controls.Add(Me.cmdOK)
        Me.PanButtons.Location = New System.Drawing.Point(12, 273)
        Me.PanButtons.Name = "PanButtons"
        Me.PanButtons.Size = New System.Drawing.Size(401, 41)
        Me.PanButtons.TabIndex = 2
        '
        'cmdNo
        '
        Me.cmdNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.cmdNo.Location = New System.Drawing.Point(165, 9)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(75, 23)
        Me.cmdNo.TabIndex = 2
        Me.cmdNo.Text = "&No"
        Me.cmdNo.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(246, 9)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(84, 9)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.lblWitnesses)
        Me.PanMain.Controls.Add(Me.chkWitnesses)
        Me.PanMain.Controls.Add(Me.lblNotes)
        Me.PanMain.Controls.Add(Me.chkNotes)
        Me.PanMain.Controls.Add(Me.lblImages)
        Me.PanMain.Controls.Add(Me.chkImages)
        Me.PanMain.Controls.Add(Me.lblCitations)
        Me.PanMain.Controls.Add(Me.chkCitations)
        Me.PanMain.Controls.Add(Me.LabMessage)
        Me.PanMain.Location = New System.Drawing.Point(12, 11)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(405, 256)
        Me.PanMain.TabIndex = 6
        '
        'lblWitnesses
        '
        Me.lblWitnesses.AutoSize = True
        Me.lblWitnesses.Location = New System.Drawing.Point(53, 232)
        Me.lblWitnesses.Name = "lblWitnesses"
        Me.lblWitnesses.Size = New System.Drawing.Size(222, 13)
        Me.lblWitnesses.TabIndex = 10
        Me.lblWitnesses.Text = "Retain existing witness roles linked to this fact"
        '
        'chkWitnesses
        '
        Me.chkWitnesses.AutoSize = True
        Me.chkWitnesses.Location = New System.Drawing.Point(32, 232)
        Me.chkWitnesses.Name = "chkWitnesses"
        Me.chkWitnesses.Size = New System.Drawing.Size(15, 14)
        Me.chkWitnesses.TabIndex = 6
        Me.chkWitnesses.UseVisualStyleBackColor = True
        '
        'lblNotes
        '
        Me.lblNotes.AutoSize = True
        Me.lblNotes.Location = New System.Drawing.Point(53, 211)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(188, 13)
        Me.lblNotes.TabIndex = 9
        Me.lblNotes.Text = "Retain existing notes linked to this fact"
        '
        'chkNotes
        '
        Me.chkNotes.AutoSize = True
        Me.chkNotes.Location = New System.Drawing.Point(32, 211)
        Me.chkNotes.Name = "chkNotes"
        Me.chkNotes.Size = New System.Drawing.Size(15, 14)
        Me.chkNotes.TabIndex = 5
        Me.chkNotes.UseVisualStyleBackColor = True
        '
        'lblImages
        '
        Me.lblImages.AutoSize = True
        Me.lblImages.Location = New System.Drawing.Point(53, 190)
        Me.lblImages.Name = "lblImages"
        Me.lblImages.Size = New System.Drawing.Size(307, 13)
        Me.lblImages.TabIndex = 8
        Me.lblImages.Text = "Retain existing images (or other media) linked directly to this fact"
        '
        'chkImages
        '
        Me.chkImages.AutoSize = True
        Me.chkImages.Location = New System.Drawing.Point(32, 190)
        Me.chkImages.Name = "chkImages"
        Me.chkImages.Size = New System.Drawing.Size(15, 14)
        Me.chkImages.TabIndex = 4
        Me.chkImages.UseVisualStyleBackColor = True
        '
        'lblCitations
        '
        Me.lblCitations.AutoSize = True
        Me.lblCitations.Location = New System.Drawing.Point(53, 169)
        Me.lblCitations.Name = "lblCitations"
        Me.lblCitations.Size = New System.Drawing.Size(236, 13)
        Me.lblCitations.TabIndex = 7
        Me.lblCitations.Text = "Retain existing source citations linked to this fact"
        '
        'chkCitations
        '
        Me.chkCitations.AutoSize = True
        Me.chkCitations.Location = New System.Drawing.Point(32, 169)
        Me.chkCitations.Name = "chkCitations"
        Me.chkCitations.Size = New System.Drawing.Size(15, 14)
        Me.chkCitations.TabIndex = 3
        Me.chkCitations.UseVisualStyleBackColor = True
        '
        'frmExistingFact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(425, 321)
        Me.Controls.Add(Me.PanButtons)
        Me.Controls.Add(Me.PanMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExistingFact"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Existing Fact"
        Me.PanButtons.ResumeLayout(False)
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabMessage As Label
    Friend WithEvents PanButtons As Panel
    Friend WithEvents PanMain As Panel
    Friend WithEvents chkNotes As CheckBox
    Friend WithEvents chkImages As CheckBox
    Friend WithEvents chkCitations As CheckBox
    Friend WithEvents chkWitnesses As CheckBox
    Friend WithEvents lblWitnesses As Label
    Friend WithEvents lblNotes As Label
    Friend WithEvents lblImages As Label
    Friend WithEvents lblCitations As Label
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdOK As clsExtendedButton
    Friend WithEvents cmdNo As clsExtendedButton
End Class
