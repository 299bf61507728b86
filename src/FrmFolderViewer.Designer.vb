<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFolderViewer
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
        Me.LabDescription = New System.Windows.Forms.Label()
        Me.tvFolders = New System.Windows.Forms.TreeView()
        Me.PanControls = New System.Windows.Forms.Panel()
        Me.PanButtonCentre = New System.Windows.Forms.Panel()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.PanMain.SuspendLayout()
        Me.PanControls.SuspendLayout()
        Me.PanButtonCentre.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.LabDescription)
        Me.PanMain.Controls.Add(Me.tvFolders)
        Me.PanMain.Location = New System.Drawing.Point(3, 3)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(418, 352)
        Me.PanMain.TabIndex = 0
        '
        'LabDescription
        '
        Me.LabDescription.AutoEllipsis = True
        Me.LabDescription.Location = New System.Drawing.Point(7, 9)
        Me.LabDescription.Name = "LabDescription"
        Me.LabDescription.Size = New System.Drawing.Size(404, 13)
        Me.LabDescription.TabIndex = 1
        Me.LabDescription.Text = "Select a folder"
        '
        'tvFolders
        '
        Me.tvFolders.HideSelection = False
        Me.tvFolders.Location = New System.Drawing.Point(7, 29)
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.Size = New System.Drawing.Size(404, 316)
        Me.tvFolders.TabIndex = 0
        '
        'PanControls
        '
        Me.PanControls.Controls.Add(Me.PanButtonCentre)
        Me.PanControls.Location = New System.Drawing.Point(3, 361)
        Me.PanControls.Name = "PanControls"
        Me.PanControls.Size = New System.Drawing.Size(418, 32)
        Me.PanControls.TabIndex = 1
        '
        'PanButtonCentre
        '
        Me.PanButtonCentre.Controls.Add(Me.cmdOK)
        Me.PanButtonCentre.Controls.Add(Me.cmdCancel)
        Me.PanButtonCentre.Location = New System.Drawing.Point(128, 0)
        Me.PanButtonCentre.Name = "PanButtonCentre"
        Me.PanButtonCentre.Size = New System.Drawing.Size(162, 32)
        Me.PanButtonCentre.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(3, 5)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(84, 5)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'FrmFolderViewer
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(424, 396)
        Me.Controls.Add(Me.PanControls)
        Me.Controls.Add(Me.PanMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 250)
        Me.Name = "FrmFolderViewer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Select Folder"
        Me.PanMain.ResumeLayout(False)
        Me.PanControls.ResumeLayout(False)
        Me.PanButtonCentre.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents LabDescription As System.Windows.Forms.Label
    Friend WithEvents tvFolders As System.Windows.Forms.TreeView
    Friend WithEvents PanControls As System.Windows.Forms.Panel
    Friend WithEvents PanButtonCentre As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
