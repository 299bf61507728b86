<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainChooseFamily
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
        PanControls = New Panel()
        cmdNo = New clsExtendedButton()
        cmdCancel = New clsExtendedButton()
        cmdOK = New clsExtendedButton()
        PanFamily = New Panel()
        LabFamilyTopCaption = New Label()
        lstFamilies = New ListBox()
        PanControls.SuspendLayout()
        PanFamily.SuspendLayout()
        SuspendLayout()
        ' 
        ' PanControls
        ' 
        PanControls.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        PanControls.Controls.Add(cmdNo)
        PanControls.Controls.Add(cmdCancel)
        PanControls.Controls.Add(cmdOK)
        PanControls.Location = New Point(3, 191)
        PanControls.Name = "PanControls"
        PanControls.Size = New Size(546, 32)
        PanControls.TabIndex = 1
        ' 
        ' cmdNo
        ' 
        cmdNo.Anchor = AnchorStyles.Bottom
        cmdNo.Enabled = False
        cmdNo.Location = New Point(236, 5)
        cmdNo.Name = "cmdNo"
        cmdNo.Size = New Size(75, 23)
        cmdNo.TabIndex = 4
        cmdNo.Text = "&No"
        cmdNo.UseVisualStyleBackColor = True
        cmdNo.Visible = False
        ' 
        ' cmdCancel
        ' 
        cmdCancel.Anchor = AnchorStyles.Bottom
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.Location = New Point(279, 5)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.Size = New Size(75, 23)
        cmdCancel.TabIndex = 3
        cmdCancel.Text = "&Cancel"
        cmdCancel.UseVisualStyleBackColor = True
        ' 
        ' cmdOK
        ' 
        cmdOK.Anchor = AnchorStyles.Bottom
        cmdOK.Enabled = False
        cmdOK.Location = New Point(198, 5)
        cmdOK.Name = "cmdOK"
        cmdOK.Size = New Size(75, 23)
        cmdOK.TabIndex = 2
        cmdOK.Text = "&OK"
        cmdOK.UseVisualStyleBackColor = True
        ' 
        ' PanFamily
        ' 
        PanFamily.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        PanFamily.Controls.Add(LabFamilyTopCaption)
        PanFamily.Controls.Add(lstFamilies)
        PanFamily.Location = New Point(3, 4)
        PanFamily.Name = "PanFamily"
        PanFamily.Size = New Size(546, 181)
        PanFamily.TabIndex = 0
        ' 
        ' LabFamilyTopCaption
        ' 
        LabFamilyTopCaption.Location = New Point(4, 10)
        LabFamilyTopCaption.Name = "LabFamilyTopCaption"
        LabFamilyTopCaption.Size = New Size(535, 30)
        LabFamilyTopCaption.TabIndex = 2
        LabFamilyTopCaption.Text = "LabFamilyTopCaption"
        ' 
        ' lstFamilies
        ' 
        lstFamilies.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lstFamilies.FormattingEnabled = True
        lstFamilies.Location = New Point(7, 43)
        lstFamilies.Name = "lstFamilies"
        lstFamilies.Size = New Size(532, 121)
        lstFamilies.TabIndex = 0
        ' 
        ' frmMainChooseFamily
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(554, 226)
        Controls.Add(PanFamily)
        Controls.Add(PanControls)
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmMainChooseFamily"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Ancestral Sources - Choose Family"
        PanControls.ResumeLayout(False)
        PanFamily.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
    Friend WithEvents PanControls As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents PanFamily As System.Windows.Forms.Panel
    Friend WithEvents LabFamilyTopCaption As System.Windows.Forms.Label
    Friend WithEvents lstFamilies As System.Windows.Forms.ListBox
    Friend WithEvents cmdNo As System.Windows.Forms.Button
End Class
