<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewIndividualsDelete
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
        Me.components = New System.ComponentModel.Container()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.lnkAdvanced = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LstIndividuals = New System.Windows.Forms.ListBox()
        Me.PanExtras = New System.Windows.Forms.Panel()
        Me.lnkSimple = New System.Windows.Forms.LinkLabel()
        Me.LabAdvancedCaption = New System.Windows.Forms.Label()
        Me.LstNewRecords = New System.Windows.Forms.ListBox()
        Me.PanButtons = New System.Windows.Forms.Panel()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdDelete = New AncestralSources.clsExtendedButton()
        Me.aToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanMain.SuspendLayout()
        Me.PanExtras.SuspendLayout()
        Me.PanButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.lnkAdvanced)
        Me.PanMain.Controls.Add(Me.Label1)
        Me.PanMain.Controls.Add(Me.LstIndividuals)
        Me.PanMain.Location = New System.Drawing.Point(13, 13)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(420, 197)
        Me.PanMain.TabIndex = 0
        '
        'lnkAdvanced
        '
        Me.lnkAdvanced.AutoSize = True
        Me.lnkAdvanced.Location = New System.Drawing.Point(328, 41)
        Me.lnkAdvanced.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkAdvanced.Name = "lnkAdvanced"
        Me.lnkAdvanced.Size = New System.Drawing.Size(88, 13)
        Me.lnkAdvanced.TabIndex = 3
        Me.lnkAdvanced.TabStop = True
        Me.lnkAdvanced.Text = "&Advanced View>"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(402, 35)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Choose the new individuals (or changes to individuals) to delete. Hold down Ctrl " & _
    "to select more than one."
        '
        'LstIndividuals
        '
        Me.LstIndividuals.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LstIndividuals.FormattingEnabled = True
        Me.LstIndividuals.Location = New System.Drawing.Point(12, 58)
        Me.LstIndividuals.Margin = New System.Windows.Forms.Padding(4)
        Me.LstIndividuals.Name = "LstIndividuals"
        Me.LstIndividuals.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LstIndividuals.Size = New System.Drawing.Size(399, 132)
        Me.LstIndividuals.TabIndex = 0
        '
        'PanExtras
        '
        Me.PanExtras.Controls.Add(Me.lnkSimple)
        Me.PanExtras.Controls.Add(Me.LabAdvancedCaption)
        Me.PanExtras.Controls.Add(Me.LstNewRecords)
        Me.PanExtras.Location = New System.Drawing.Point(456, 13)
        Me.PanExtras.Margin = New System.Windows.Forms.Padding(4)
        Me.PanExtras.Name = "PanExtras"
        Me.PanExtras.Size = New System.Drawing.Size(398, 242)
        Me.PanExtras.TabIndex = 1
        '
        'lnkSimple
        '
        Me.lnkSimple.AutoSize = True
        Me.lnkSimple.Location = New System.Drawing.Point(314, 41)
        Me.lnkSimple.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkSimple.Name = "lnkSimple"
        Me.lnkSimple.Size = New System.Drawing.Size(70, 13)
        Me.lnkSimple.TabIndex = 4
        Me.lnkSimple.TabStop = True
        Me.lnkSimple.Text = "<&Simple View"
        '
        'LabAdvancedCaption
        '
        Me.LabAdvancedCaption.Location = New System.Drawing.Point(12, 9)
        Me.LabAdvancedCaption.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabAdvancedCaption.Name = "LabAdvancedCaption"
        Me.LabAdvancedCaption.Size = New System.Drawing.Size(373, 33)
        Me.LabAdvancedCaption.TabIndex = 2
        Me.LabAdvancedCaption.Text = "Detailed list of changes made to individual and family records:"
        '
        'LstNewRecords
        '
        Me.LstNewRecords.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LstNewRecords.Location = New System.Drawing.Point(12, 58)
        Me.LstNewRecords.Margin = New System.Windows.Forms.Padding(4)
        Me.LstNewRecords.Name = "LstNewRecords"
        Me.LstNewRecords.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.LstNewRecords.Size = New System.Drawing.Size(372, 173)
        Me.LstNewRecords.TabIndex = 0
        '
        'PanButtons
        '
        Me.PanButtons.Controls.Add(Me.cmdHelp)
        Me.PanButtons.Controls.Add(Me.cmdCancel)
        Me.PanButtons.Controls.Add(Me.cmdDelete)
        Me.PanButtons.Location = New System.Drawing.Point(13, 216)
        Me.PanButtons.Margin = New System.Windows.Forms.Padding(4)
        Me.PanButtons.Name = "PanButtons"
        Me.PanButtons.Size = New System.Drawing.Size(420, 39)
        Me.PanButtons.TabIndex = 2
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(255, 8)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 2
        Me.cmdHelp.Text = "&Help"
        Me.aToolTip.SetToolTip(Me.cmdHelp, "View the help topic about this page")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(173, 8)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.aToolTip.SetToolTip(Me.cmdCancel, "Close the dialogue without making changes.")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(91, 8)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(76, 23)
        Me.cmdDelete.TabIndex = 0
        Me.cmdDelete.Text = "&Delete"
        Me.aToolTip.SetToolTip(Me.cmdDelete, "Remove the unsaved selected records above so that they no longer apply.")
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'aToolTip
        '
        Me.aToolTip.AutoPopDelay = 20000
        Me.aToolTip.InitialDelay = 500
        Me.aToolTip.ReshowDelay = 100
        '
        'FrmNewIndividualsDelete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(870, 263)
        Me.Controls.Add(Me.PanButtons)
        Me.Controls.Add(Me.PanExtras)
        Me.Controls.Add(Me.PanMain)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNewIndividualsDelete"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Review/Remove Individual Data Changes"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.PanExtras.ResumeLayout(False)
        Me.PanExtras.PerformLayout()
        Me.PanButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents PanExtras As System.Windows.Forms.Panel
    Friend WithEvents PanButtons As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LstIndividuals As System.Windows.Forms.ListBox
    Friend WithEvents LabAdvancedCaption As System.Windows.Forms.Label
    Friend WithEvents LstNewRecords As System.Windows.Forms.ListBox
    Friend WithEvents lnkAdvanced As System.Windows.Forms.LinkLabel
    Friend WithEvents aToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lnkSimple As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdCancel As AncestralSources.clsExtendedButton
    Friend WithEvents cmdDelete As AncestralSources.clsExtendedButton
    Friend WithEvents cmdHelp As AncestralSources.clsExtendedButton
End Class
