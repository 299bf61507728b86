<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCensusCreatorImportExport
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
        components = New System.ComponentModel.Container()
        PanMain = New Panel()
        chkFactReset = New CheckBox()
        Label1 = New Label()
        LinkLabel1 = New LinkLabel()
        LnkAll = New LinkLabel()
        LabDescription = New Label()
        lstCensus = New CheckedListBox()
        cmdOK = New clsExtendedButton()
        cmdCancel = New clsExtendedButton()
        DlgOpen = New OpenFileDialog()
        cmdHelp = New clsExtendedButton()
        ToolTip1 = New ToolTip(components)
        PanMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' PanMain
        ' 
        PanMain.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) _
            Or AnchorStyles.Left) _
            Or AnchorStyles.Right), AnchorStyles)
        PanMain.Controls.Add(chkFactReset)
        PanMain.Controls.Add(Label1)
        PanMain.Controls.Add(LinkLabel1)
        PanMain.Controls.Add(LnkAll)
        PanMain.Controls.Add(LabDescription)
        PanMain.Controls.Add(lstCensus)
        PanMain.Location = New Point(13, 13)
        PanMain.Margin = New Padding(4)
        PanMain.Name = "PanMain"
        PanMain.Size = New Size(323, 325)
        PanMain.TabIndex = 0
        ' 
        ' chkFactReset
        ' 
        chkFactReset.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), AnchorStyles)
        chkFactReset.AutoSize = True
        chkFactReset.Location = New Point(15, 283)
        chkFactReset.Margin = New Padding(4)
        chkFactReset.Name = "chkFactReset"
        chkFactReset.Size = New Size(207, 17)
        chkFactReset.TabIndex = 6
        chkFactReset.Text = "Reset fact recording method to default"
        chkFactReset.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        Label1.AutoSize = True
        Label1.Location = New Point(200, 30)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(40, 13)
        Label1.TabIndex = 4
        Label1.Text = "Select:"
        ' 
        ' LinkLabel1
        ' 
        LinkLabel1.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        LinkLabel1.AutoSize = True
        LinkLabel1.Location = New Point(265, 30)
        LinkLabel1.Margin = New Padding(4, 0, 4, 0)
        LinkLabel1.Name = "LinkLabel1"
        LinkLabel1.Size = New Size(33, 13)
        LinkLabel1.TabIndex = 5
        LinkLabel1.TabStop = True
        LinkLabel1.Text = "None"
        ' 
        ' LnkAll
        ' 
        LnkAll.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        LnkAll.AutoSize = True
        LnkAll.Location = New Point(241, 30)
        LnkAll.Margin = New Padding(4, 0, 4, 0)
        LnkAll.Name = "LnkAll"
        LnkAll.Size = New Size(18, 13)
        LnkAll.TabIndex = 4
        LnkAll.TabStop = True
        LnkAll.Text = "All"
        ' 
        ' LabDescription
        ' 
        LabDescription.AutoSize = True
        LabDescription.Location = New Point(12, 11)
        LabDescription.Margin = New Padding(4, 0, 4, 0)
        LabDescription.Name = "LabDescription"
        LabDescription.Size = New Size(39, 13)
        LabDescription.TabIndex = 1
        LabDescription.Text = "Label1"
        ' 
        ' lstCensus
        ' 
        lstCensus.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) _
            Or AnchorStyles.Left) _
            Or AnchorStyles.Right), AnchorStyles)
        lstCensus.CheckOnClick = True
        lstCensus.FormattingEnabled = True
        lstCensus.Location = New Point(15, 46)
        lstCensus.Margin = New Padding(4)
        lstCensus.Name = "lstCensus"
        lstCensus.Size = New Size(287, 229)
        lstCensus.Sorted = True
        lstCensus.TabIndex = 0
        ' 
        ' cmdOK
        ' 
        cmdOK.Anchor = AnchorStyles.Bottom
        cmdOK.Location = New Point(49, 344)
        cmdOK.Margin = New Padding(4)
        cmdOK.Name = "cmdOK"
        cmdOK.Size = New Size(76, 23)
        cmdOK.TabIndex = 1
        cmdOK.Text = "&OK"
        cmdOK.UseVisualStyleBackColor = True
        ' 
        ' cmdCancel
        ' 
        cmdCancel.Anchor = AnchorStyles.Bottom
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.Location = New Point(134, 344)
        cmdCancel.Margin = New Padding(4)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.Size = New Size(76, 23)
        cmdCancel.TabIndex = 2
        cmdCancel.Text = "&Cancel"
        cmdCancel.UseVisualStyleBackColor = True
        ' 
        ' cmdHelp
        ' 
        cmdHelp.Anchor = AnchorStyles.Bottom
        cmdHelp.Location = New Point(216, 344)
        cmdHelp.Margin = New Padding(4)
        cmdHelp.Name = "cmdHelp"
        cmdHelp.Size = New Size(76, 23)
        cmdHelp.TabIndex = 3
        cmdHelp.Text = "&Help"
        cmdHelp.UseVisualStyleBackColor = True
        ' 
        ' ToolTip1
        ' 
        ToolTip1.AutoPopDelay = 20000
        ToolTip1.InitialDelay = 500
        ToolTip1.ReshowDelay = 100
        ' 
        ' frmCensusCreatorImportExport
        ' 
        AcceptButton = cmdOK
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = cmdCancel
        ClientSize = New Size(344, 375)
        Controls.Add(cmdHelp)
        Controls.Add(cmdCancel)
        Controls.Add(cmdOK)
        Controls.Add(PanMain)
        KeyPreview = True
        Margin = New Padding(4)
        MaximizeBox = False
        MinimizeBox = False
        MinimumSize = New Size(350, 380)
        Name = "frmCensusCreatorImportExport"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Ancestral Sources - Census Template Import/Export"
        PanMain.ResumeLayout(False)
        PanMain.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PanMain As Panel
    Friend WithEvents lstCensus As CheckedListBox
    Friend WithEvents LabDescription As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents LnkAll As LinkLabel
    Friend WithEvents DlgOpen As OpenFileDialog
    Friend WithEvents chkFactReset As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdOK As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdHelp As clsExtendedButton
End Class
