<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRetainData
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
    Me.Label2 = New System.Windows.Forms.Label
    Me.PanMain = New System.Windows.Forms.Panel
    Me.lvwRetain = New System.Windows.Forms.ListView
    Me.colData = New System.Windows.Forms.ColumnHeader
    Me.Label4 = New System.Windows.Forms.Label
    Me.lnkNone = New System.Windows.Forms.LinkLabel
    Me.lnkAll = New System.Windows.Forms.LinkLabel
    Me.PanButtons = New System.Windows.Forms.Panel
    Me.cmdHelp = New clsExtendedButton
    Me.chkAlwaysShow = New System.Windows.Forms.CheckBox
    Me.cmdCancel = New clsExtendedButton
    Me.cmdOK = New clsExtendedButton
    Me.PanMain.SuspendLayout()
    Me.PanButtons.SuspendLayout()
    Me.SuspendLayout()
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(5, 9)
    Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(200, 13)
    Me.Label2.TabIndex = 1
    Me.Label2.Text = "Select values  to retain for the next entry:"
    '
    'PanMain
    '
    Me.PanMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PanMain.Controls.Add(Me.lvwRetain)
    Me.PanMain.Controls.Add(Me.Label4)
    Me.PanMain.Controls.Add(Me.lnkNone)
    Me.PanMain.Controls.Add(Me.lnkAll)
    Me.PanMain.Controls.Add(Me.Label2)
    Me.PanMain.Location = New System.Drawing.Point(6, 7)
    Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
    Me.PanMain.Name = "PanMain"
    Me.PanMain.Size = New System.Drawing.Size(400, 206)
    Me.PanMain.TabIndex = 2
    '
    'lvwRetain
    '
    Me.lvwRetain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lvwRetain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lvwRetain.CheckBoxes = True
    Me.lvwRetain.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colData})
    Me.lvwRetain.HideSelection = False
    Me.lvwRetain.Location = New System.Drawing.Point(7, 31)
    Me.lvwRetain.Margin = New System.Windows.Forms.Padding(4)
    Me.lvwRetain.Name = "lvwRetain"
    Me.lvwRetain.Size = New System.Drawing.Size(386, 166)
    Me.lvwRetain.TabIndex = 9
    Me.lvwRetain.UseCompatibleStateImageBehavior = False
    Me.lvwRetain.View = System.Windows.Forms.View.List
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(483, 9)
    Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(40, 13)
    Me.Label4.TabIndex = 7
    Me.Label4.Text = "Select:"
    '
    'lnkNone
    '
    Me.lnkNone.AutoSize = True
    Me.lnkNone.Location = New System.Drawing.Point(360, 9)
    Me.lnkNone.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lnkNone.Name = "lnkNone"
    Me.lnkNone.Size = New System.Drawing.Size(33, 13)
    Me.lnkNone.TabIndex = 8
    Me.lnkNone.TabStop = True
    Me.lnkNone.Text = "None"
    '
    'lnkAll
    '
    Me.lnkAll.AutoSize = True
    Me.lnkAll.Location = New System.Drawing.Point(335, 9)
    Me.lnkAll.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lnkAll.Name = "lnkAll"
    Me.lnkAll.Size = New System.Drawing.Size(18, 13)
    Me.lnkAll.TabIndex = 6
    Me.lnkAll.TabStop = True
    Me.lnkAll.Text = "All"
    '
    'PanButtons
    '
    Me.PanButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PanButtons.Controls.Add(Me.cmdHelp)
    Me.PanButtons.Controls.Add(Me.chkAlwaysShow)
    Me.PanButtons.Controls.Add(Me.cmdCancel)
    Me.PanButtons.Controls.Add(Me.cmdOK)
    Me.PanButtons.Location = New System.Drawing.Point(6, 219)
    Me.PanButtons.Margin = New System.Windows.Forms.Padding(4)
    Me.PanButtons.Name = "PanButtons"
    Me.PanButtons.Size = New System.Drawing.Size(400, 60)
    Me.PanButtons.TabIndex = 3
    '
    'cmdHelp
    '
    Me.cmdHelp.Location = New System.Drawing.Point(234, 27)
    Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
    Me.cmdHelp.Name = "cmdHelp"
    Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
    Me.cmdHelp.TabIndex = 3
    Me.cmdHelp.Text = "&Help"
    Me.cmdHelp.UseVisualStyleBackColor = True
    '
    'chkAlwaysShow
    '
    Me.chkAlwaysShow.AutoSize = True
    Me.chkAlwaysShow.Location = New System.Drawing.Point(22, 3)
    Me.chkAlwaysShow.Margin = New System.Windows.Forms.Padding(4)
    Me.chkAlwaysShow.Name = "chkAlwaysShow"
    Me.chkAlwaysShow.Size = New System.Drawing.Size(330, 17)
    Me.chkAlwaysShow.TabIndex = 2
    Me.chkAlwaysShow.Text = "Always show the Retain Data screen after saving a census entry"
    Me.chkAlwaysShow.UseVisualStyleBackColor = True
    '
    'cmdCancel
    '
    Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdCancel.Location = New System.Drawing.Point(152, 27)
    Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
    Me.cmdCancel.TabIndex = 1
    Me.cmdCancel.Text = "&Cancel"
    Me.cmdCancel.UseVisualStyleBackColor = True
    '
    'cmdOK
    '
    Me.cmdOK.Location = New System.Drawing.Point(70, 26)
    Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.Size = New System.Drawing.Size(76, 23)
    Me.cmdOK.TabIndex = 0
    Me.cmdOK.Text = "&OK"
    Me.cmdOK.UseVisualStyleBackColor = True
    '
    'frmRetainData
    '
    Me.AcceptButton = Me.cmdOK
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.cmdCancel
    Me.ClientSize = New System.Drawing.Size(412, 284)
    Me.Controls.Add(Me.PanButtons)
    Me.Controls.Add(Me.PanMain)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.KeyPreview = True
    Me.Margin = New System.Windows.Forms.Padding(4)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmRetainData"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Ancestral Sources - Retain Data"
    Me.PanMain.ResumeLayout(False)
    Me.PanMain.PerformLayout()
    Me.PanButtons.ResumeLayout(False)
    Me.PanButtons.PerformLayout()
    Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents PanButtons As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lnkNone As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkAll As System.Windows.Forms.LinkLabel
    Friend WithEvents chkAlwaysShow As System.Windows.Forms.CheckBox
    Friend WithEvents lvwRetain As System.Windows.Forms.ListView
    Friend WithEvents colData As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdOK As clsExtendedButton
    Friend WithEvents cmdHelp As clsExtendedButton
End Class
