<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCensusPicker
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
        cmdCancel = New clsExtendedButton()
        cmdOK = New clsExtendedButton()
        PanMain = New Panel()
        ddlCensus = New clsExtendedComboBox()
        Label1 = New Label()
        PanMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' cmdCancel
        ' 
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.Location = New Point(184, 90)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.Size = New Size(75, 23)
        cmdCancel.TabIndex = 6
        cmdCancel.Text = "&Cancel"
        cmdCancel.UseVisualStyleBackColor = True
        ' 
        ' cmdOK
        ' 
        cmdOK.Enabled = False
        cmdOK.Location = New Point(103, 90)
        cmdOK.Name = "cmdOK"
        cmdOK.Size = New Size(75, 23)
        cmdOK.TabIndex = 5
        cmdOK.Text = "&OK"
        cmdOK.UseVisualStyleBackColor = True
        ' 
        ' PanMain
        ' 
        PanMain.Controls.Add(ddlCensus)
        PanMain.Controls.Add(Label1)
        PanMain.Location = New Point(9, 12)
        PanMain.Name = "PanMain"
        PanMain.Size = New Size(341, 72)
        PanMain.TabIndex = 4
        ' 
        ' ddlCensus
        ' 
        ddlCensus.DropDownStyle = ComboBoxStyle.DropDownList
        ddlCensus.FormattingEnabled = True
        ddlCensus.Location = New Point(21, 36)
        ddlCensus.Name = "ddlCensus"
        ddlCensus.Size = New Size(295, 21)
        ddlCensus.Sorted = True
        ddlCensus.TabIndex = 1
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(9, 9)
        Label1.Name = "Label1"
        Label1.Size = New Size(289, 13)
        Label1.TabIndex = 0
        Label1.Text = "Choose the census country and year of this entry:"
        ' 
        ' frmCensusPicker
        ' 
        AcceptButton = cmdOK
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = cmdCancel
        ClientSize = New Size(359, 123)
        Controls.Add(cmdCancel)
        Controls.Add(cmdOK)
        Controls.Add(PanMain)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmCensusPicker"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Ancestral Sources - Select Census"
        PanMain.ResumeLayout(False)
        PanMain.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlCensus As clsExtendedComboBox
End Class
