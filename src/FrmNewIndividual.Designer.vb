<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewIndividual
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
        Me.PanFamily = New System.Windows.Forms.Panel()
        Me.LabFamilyTopCaption = New System.Windows.Forms.Label()
        Me.lstFamilies = New System.Windows.Forms.ListBox()
        Me.PanNewIndividual = New System.Windows.Forms.Panel()
        Me.chkAddToEntry = New System.Windows.Forms.CheckBox()
        Me.TxtCustomID = New AncestralSources.clsExtendedTextBox()
        Me.LabCustomID = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabID = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComGender = New AncestralSources.clsExtendedComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtname = New AncestralSources.clsExtendedTextBox()
        Me.PanControls = New System.Windows.Forms.Panel()
        Me.cmdHelp = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.ErrGender = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanFamily.SuspendLayout()
        Me.PanNewIndividual.SuspendLayout()
        Me.PanControls.SuspendLayout()
        CType(Me.ErrGender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanFamily
        '
        Me.PanFamily.Controls.Add(Me.LabFamilyTopCaption)
        Me.PanFamily.Controls.Add(Me.lstFamilies)
        Me.PanFamily.Location = New System.Drawing.Point(7, 12)
        Me.PanFamily.Margin = New System.Windows.Forms.Padding(4)
        Me.PanFamily.Name = "PanFamily"
        Me.PanFamily.Size = New System.Drawing.Size(447, 131)
        Me.PanFamily.TabIndex = 2
        '
        'LabFamilyTopCaption
        '
        Me.LabFamilyTopCaption.AutoSize = True
        Me.LabFamilyTopCaption.Location = New System.Drawing.Point(4, 10)
        Me.LabFamilyTopCaption.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabFamilyTopCaption.Name = "LabFamilyTopCaption"
        Me.LabFamilyTopCaption.Size = New System.Drawing.Size(109, 13)
        Me.LabFamilyTopCaption.TabIndex = 2
        Me.LabFamilyTopCaption.Text = "LabFamilyTopCaption"
        '
        'lstFamilies
        '
        Me.lstFamilies.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFamilies.FormattingEnabled = True
        Me.lstFamilies.Location = New System.Drawing.Point(7, 30)
        Me.lstFamilies.Margin = New System.Windows.Forms.Padding(4)
        Me.lstFamilies.Name = "lstFamilies"
        Me.lstFamilies.Size = New System.Drawing.Size(423, 69)
        Me.lstFamilies.TabIndex = 6
        '
        'PanNewIndividual
        '
        Me.PanNewIndividual.Controls.Add(Me.chkAddToEntry)
        Me.PanNewIndividual.Controls.Add(Me.TxtCustomID)
        Me.PanNewIndividual.Controls.Add(Me.LabCustomID)
        Me.PanNewIndividual.Controls.Add(Me.Label4)
        Me.PanNewIndividual.Controls.Add(Me.LabID)
        Me.PanNewIndividual.Controls.Add(Me.Label3)
        Me.PanNewIndividual.Controls.Add(Me.Label2)
        Me.PanNewIndividual.Controls.Add(Me.ComGender)
        Me.PanNewIndividual.Controls.Add(Me.Label1)
        Me.PanNewIndividual.Controls.Add(Me.txtname)
        Me.PanNewIndividual.Location = New System.Drawing.Point(7, 149)
        Me.PanNewIndividual.Margin = New System.Windows.Forms.Padding(4)
        Me.PanNewIndividual.Name = "PanNewIndividual"
        Me.PanNewIndividual.Size = New System.Drawing.Size(447, 121)
        Me.PanNewIndividual.TabIndex = 1
        '
        'chkAddToEntry
        '
        Me.chkAddToEntry.AutoSize = True
        Me.chkAddToEntry.Checked = True
        Me.chkAddToEntry.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddToEntry.Location = New System.Drawing.Point(188, 91)
        Me.chkAddToEntry.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAddToEntry.Name = "chkAddToEntry"
        Me.chkAddToEntry.Size = New System.Drawing.Size(227, 17)
        Me.chkAddToEntry.TabIndex = 8
        Me.chkAddToEntry.Text = "Add to entry following creation of individual"
        Me.ToolTip1.SetToolTip(Me.chkAddToEntry, "If this option is ticked then after clicking the OK button, the new" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "individual will be crea" &
        "ted and also added to the census entry.")
        Me.chkAddToEntry.UseVisualStyleBackColor = True
        '
        'TxtCustomID
        '
        Me.TxtCustomID.AllowAccents = True
        Me.TxtCustomID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCustomID.Location = New System.Drawing.Point(282, 30)
        Me.TxtCustomID.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtCustomID.MaxLength = 200
        Me.TxtCustomID.Name = "TxtCustomID"
        Me.TxtCustomID.Size = New System.Drawing.Size(149, 20)
        Me.TxtCustomID.TabIndex = 1
        '
        'LabCustomID
        '
        Me.LabCustomID.AutoSize = True
        Me.LabCustomID.Location = New System.Drawing.Point(206, 33)
        Me.LabCustomID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabCustomID.Name = "LabCustomID"
        Me.LabCustomID.Size = New System.Drawing.Size(59, 13)
        Me.LabCustomID.TabIndex = 7
        Me.LabCustomID.Text = "Custom ID:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 9)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "New Individual:"
        '
        'LabID
        '
        Me.LabID.AutoSize = True
        Me.LabID.Location = New System.Drawing.Point(73, 33)
        Me.LabID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabID.Name = "LabID"
        Me.LabID.Size = New System.Drawing.Size(0, 13)
        Me.LabID.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 33)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "ID:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 90)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Gender:"
        '
        'ComGender
        '
        Me.ComGender.AutoComplete = False
        Me.ComGender.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComGender.FormattingEnabled = True
        Me.ComGender.Items.AddRange(New Object() {"Male", "Female"})
        Me.ComGender.Location = New System.Drawing.Point(76, 87)
        Me.ComGender.Margin = New System.Windows.Forms.Padding(4)
        Me.ComGender.Name = "ComGender"
        Me.ComGender.Size = New System.Drawing.Size(79, 21)
        Me.ComGender.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 61)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Name:"
        '
        'txtname
        '
        Me.txtname.AllowAccents = True
        Me.txtname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtname.Location = New System.Drawing.Point(76, 61)
        Me.txtname.Margin = New System.Windows.Forms.Padding(4)
        Me.txtname.MaxLength = 200
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(355, 20)
        Me.txtname.TabIndex = 0
        '
        'PanControls
        '
        Me.PanControls.Controls.Add(Me.cmdHelp)
        Me.PanControls.Controls.Add(Me.cmdCancel)
        Me.PanControls.Controls.Add(Me.cmdOK)
        Me.PanControls.Location = New System.Drawing.Point(7, 276)
        Me.PanControls.Margin = New System.Windows.Forms.Padding(4)
        Me.PanControls.Name = "PanControls"
        Me.PanControls.Size = New System.Drawing.Size(447, 32)
        Me.PanControls.TabIndex = 4
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdHelp.Location = New System.Drawing.Point(271, 5)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(76, 23)
        Me.cmdHelp.TabIndex = 5
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(189, 5)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOK.Location = New System.Drawing.Point(107, 5)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 23)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'ErrGender
        '
        Me.ErrGender.ContainerControl = Me
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'FrmNewIndividual
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(461, 317)
        Me.Controls.Add(Me.PanControls)
        Me.Controls.Add(Me.PanNewIndividual)
        Me.Controls.Add(Me.PanFamily)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "FrmNewIndividual"
        Me.ShowInTaskbar = False
        Me.Text = "FrmNewIndividual"
        Me.PanFamily.ResumeLayout(False)
        Me.PanFamily.PerformLayout()
        Me.PanNewIndividual.ResumeLayout(False)
        Me.PanNewIndividual.PerformLayout()
        Me.PanControls.ResumeLayout(False)
        CType(Me.ErrGender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanFamily As System.Windows.Forms.Panel
    Friend WithEvents PanNewIndividual As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtname As AncestralSources.clsExtendedTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComGender As AncestralSources.clsExtendedComboBox
    Friend WithEvents LabID As System.Windows.Forms.Label
    Friend WithEvents lstFamilies As System.Windows.Forms.ListBox
    Friend WithEvents PanControls As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabFamilyTopCaption As System.Windows.Forms.Label
    Friend WithEvents ErrGender As System.Windows.Forms.ErrorProvider
    Friend WithEvents TxtCustomID As AncestralSources.clsExtendedTextBox
    Friend WithEvents LabCustomID As System.Windows.Forms.Label
    Friend WithEvents chkAddToEntry As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdCancel As AncestralSources.clsExtendedButton
    Friend WithEvents cmdOK As AncestralSources.clsExtendedButton
    Friend WithEvents cmdHelp As AncestralSources.clsExtendedButton

End Class
