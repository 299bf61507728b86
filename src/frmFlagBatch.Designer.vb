<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlagBatch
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
        Me.lblWithFlag = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblWithoutFlag = New System.Windows.Forms.Label()
        Me.lblTotalIndividuals = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbFlag = New AncestralSources.clsExtendedComboBox()
        Me.cmdSave = New AncestralSources.clsExtendedButton()
        Me.cmdAddFlags = New AncestralSources.clsExtendedButton()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.PanSourcePicker = New AncestralSources.ASSourcePicker()
        Me.PanMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanMain.Controls.Add(Me.lblWithFlag)
        Me.PanMain.Controls.Add(Me.Label4)
        Me.PanMain.Controls.Add(Me.lblWithoutFlag)
        Me.PanMain.Controls.Add(Me.lblTotalIndividuals)
        Me.PanMain.Controls.Add(Me.label3)
        Me.PanMain.Controls.Add(Me.Label1)
        Me.PanMain.Controls.Add(Me.Label2)
        Me.PanMain.Controls.Add(Me.cmbFlag)
        Me.PanMain.Location = New System.Drawing.Point(8, 163)
        Me.PanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(621, 84)
        Me.PanMain.TabIndex = 1
        '
        'lblWithFlag
        '
        Me.lblWithFlag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWithFlag.AutoSize = True
        Me.lblWithFlag.Location = New System.Drawing.Point(537, 38)
        Me.lblWithFlag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWithFlag.Name = "lblWithFlag"
        Me.lblWithFlag.Size = New System.Drawing.Size(13, 13)
        Me.lblWithFlag.TabIndex = 12
        Me.lblWithFlag.Text = "0"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(338, 38)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Number with the selected Flag:"
        '
        'lblWithoutFlag
        '
        Me.lblWithoutFlag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWithoutFlag.AutoSize = True
        Me.lblWithoutFlag.Location = New System.Drawing.Point(537, 60)
        Me.lblWithoutFlag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWithoutFlag.Name = "lblWithoutFlag"
        Me.lblWithoutFlag.Size = New System.Drawing.Size(13, 13)
        Me.lblWithoutFlag.TabIndex = 10
        Me.lblWithoutFlag.Text = "0"
        '
        'lblTotalIndividuals
        '
        Me.lblTotalIndividuals.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalIndividuals.AutoSize = True
        Me.lblTotalIndividuals.Location = New System.Drawing.Point(537, 16)
        Me.lblTotalIndividuals.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTotalIndividuals.Name = "lblTotalIndividuals"
        Me.lblTotalIndividuals.Size = New System.Drawing.Size(13, 13)
        Me.lblTotalIndividuals.TabIndex = 9
        Me.lblTotalIndividuals.Text = "0"
        '
        'label3
        '
        Me.label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(338, 60)
        Me.label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(168, 13)
        Me.label3.TabIndex = 8
        Me.label3.Text = "Number without the selected Flag:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(338, 16)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Individuals linked to selected sources: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 16)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Select Flag To Apply:"
        '
        'cmbFlag
        '
        Me.cmbFlag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFlag.AutoComplete = False
        Me.cmbFlag.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFlag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFlag.FormattingEnabled = True
        Me.cmbFlag.Location = New System.Drawing.Point(133, 13)
        Me.cmbFlag.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFlag.Name = "cmbFlag"
        Me.cmbFlag.Size = New System.Drawing.Size(192, 21)
        Me.cmbFlag.Sorted = True
        Me.cmbFlag.TabIndex = 4
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(252, 253)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(76, 23)
        Me.cmdSave.TabIndex = 7
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdAddFlags
        '
        Me.cmdAddFlags.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAddFlags.Enabled = False
        Me.cmdAddFlags.Location = New System.Drawing.Point(170, 253)
        Me.cmdAddFlags.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAddFlags.Name = "cmdAddFlags"
        Me.cmdAddFlags.Size = New System.Drawing.Size(76, 23)
        Me.cmdAddFlags.TabIndex = 8
        Me.cmdAddFlags.Text = "Add Flags"
        Me.cmdAddFlags.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Location = New System.Drawing.Point(416, 253)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 9
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(334, 253)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'PanSourcePicker
        '
        Me.PanSourcePicker.AllowExpandContract = False
        Me.PanSourcePicker.AllowSourceTypeChange = True
        Me.PanSourcePicker.ExpandedView = True
        Me.PanSourcePicker.Location = New System.Drawing.Point(8, 8)
        Me.PanSourcePicker.Margin = New System.Windows.Forms.Padding(5)
        Me.PanSourcePicker.Name = "PanSourcePicker"
        Me.PanSourcePicker.SelectedRecordType = "00"
        Me.PanSourcePicker.ShowAllSourcesOption = True
        Me.PanSourcePicker.ShowGenericSourceOption = False
        Me.PanSourcePicker.ShowPlainTextOption = False
        Me.PanSourcePicker.Size = New System.Drawing.Size(621, 138)
        Me.PanSourcePicker.TabIndex = 0
        '
        'frmFlagBatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(641, 283)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdAddFlags)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.PanMain)
        Me.Controls.Add(Me.PanSourcePicker)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(655, 321)
        Me.Name = "frmFlagBatch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Flag Batch Add"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanSourcePicker As ASSourcePicker
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblWithoutFlag As System.Windows.Forms.Label
    Friend WithEvents lblTotalIndividuals As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblWithFlag As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbFlag As AncestralSources.clsExtendedComboBox
    Friend WithEvents cmdSave As clsExtendedButton
    Friend WithEvents cmdAddFlags As clsExtendedButton
    Friend WithEvents cmdHelp As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
End Class
