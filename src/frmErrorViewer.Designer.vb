Imports AncestralSources
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmErrorViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.lblTopMessage = New System.Windows.Forms.Label()
        Me.txtErrorText = New AncestralSources.clsExtendedTextBox()
        Me.LabFile = New System.Windows.Forms.Label()
        Me.LabEntryType = New System.Windows.Forms.Label()
        Me.LabEntryTime = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdExitAS = New AncestralSources.clsExtendedButton()
        Me.cmdCopy = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.PanMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanMain.Controls.Add(Me.lblTopMessage)
        Me.PanMain.Controls.Add(Me.txtErrorText)
        Me.PanMain.Controls.Add(Me.LabFile)
        Me.PanMain.Controls.Add(Me.LabEntryType)
        Me.PanMain.Controls.Add(Me.LabEntryTime)
        Me.PanMain.Location = New System.Drawing.Point(12, 12)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(648, 342)
        Me.PanMain.TabIndex = 1
        '
        'lblTopMessage
        '
        Me.lblTopMessage.AutoSize = True
        Me.lblTopMessage.Location = New System.Drawing.Point(15, 8)
        Me.lblTopMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTopMessage.Name = "lblTopMessage"
        Me.lblTopMessage.Size = New System.Drawing.Size(455, 13)
        Me.lblTopMessage.TabIndex = 6
        Me.lblTopMessage.Text = "An error occurred. Please copy the error details below and send to support@helpdes" &
            "k.example"
        '
        'txtErrorText
        '
        Me.txtErrorText.AllowAccents = True
        Me.txtErrorText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtErrorText.Location = New System.Drawing.Point(15, 33)
        Me.txtErrorText.Margin = New System.Windows.Forms.Padding(4)
        Me.txtErrorText.Multiline = True
        Me.txtErrorText.Name = "txtErrorText"
        Me.txtErrorText.ReadOnly = True
        Me.txtErrorText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtErrorText.Size = New System.Drawing.Size(616, 295)
        Me.txtErrorText.TabIndex = 0
        '
        'LabFile
        '
        Me.LabFile.AutoSize = True
        Me.LabFile.Location = New System.Drawing.Point(45, 33)
        Me.LabFile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabFile.Name = "LabFile"
        Me.LabFile.Size = New System.Drawing.Size(0, 13)
        Me.LabFile.TabIndex = 5
        '
        'LabEntryType
        '
        Me.LabEntryType.AutoSize = True
        Me.LabEntryType.Location = New System.Drawing.Point(350, 9)
        Me.LabEntryType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabEntryType.Name = "LabEntryType"
        Me.LabEntryType.Size = New System.Drawing.Size(0, 13)
        Me.LabEntryType.TabIndex = 4
        '
        'LabEntryTime
        '
        Me.LabEntryTime.AutoSize = True
        Me.LabEntryTime.Location = New System.Drawing.Point(82, 9)
        Me.LabEntryTime.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabEntryTime.Name = "LabEntryTime"
        Me.LabEntryTime.Size = New System.Drawing.Size(0, 13)
        Me.LabEntryTime.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.cmdExitAS)
        Me.Panel1.Controls.Add(Me.cmdCopy)
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Location = New System.Drawing.Point(13, 360)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(647, 40)
        Me.Panel1.TabIndex = 3
        '
        'cmdExitAS
        '
        Me.cmdExitAS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdExitAS.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExitAS.Location = New System.Drawing.Point(556, 6)
        Me.cmdExitAS.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdExitAS.Name = "cmdExitAS"
        Me.cmdExitAS.Size = New System.Drawing.Size(76, 23)
        Me.cmdExitAS.TabIndex = 2
        Me.cmdExitAS.Text = "Exit AS"
        Me.cmdExitAS.UseVisualStyleBackColor = True
        '
        'cmdCopy
        '
        Me.cmdCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdCopy.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCopy.Location = New System.Drawing.Point(246, 6)
        Me.cmdCopy.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(76, 23)
        Me.cmdCopy.TabIndex = 1
        Me.cmdCopy.Text = "Copy"
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Location = New System.Drawing.Point(328, 6)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&Close"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'frmErrorViewer
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(672, 401)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanMain)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(673, 418)
        Me.Name = "frmErrorViewer"
        Me.ShowInTaskbar = False
        Me.Text = "ZallaLia - Error Viewer"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanMain As Panel
    Friend WithEvents LabFile As Label
    Friend WithEvents LabEntryType As Label
    Friend WithEvents LabEntryTime As Label
    Friend WithEvents txtErrorText As clsExtendedTextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblTopMessage As Label
    Friend WithEvents cmdOK As clsExtendedButton
    Friend WithEvents cmdCopy As clsExtendedButton
    Friend WithEvents cmdExitAS As clsExtendedButton
End Class
