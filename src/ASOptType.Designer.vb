<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASOptType
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDefault = New AncestralSources.clsExtendedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkRetain = New System.Windows.Forms.CheckBox()
        Me.chkShowList = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDefault)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkRetain)
        Me.GroupBox1.Controls.Add(Me.chkShowList)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 102)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Subtype List"
        '
        'txtDefault
        '
        Me.txtDefault.Location = New System.Drawing.Point(22, 75)
        Me.txtDefault.Name = "txtDefault"
        Me.txtDefault.Size = New System.Drawing.Size(131, 20)
        Me.txtDefault.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtDefault, "The default value will be displayed for each" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "entry. This may be m" &
        "odified if the 'retain' option" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "above is selected. Leave this" &
        " entry empty if you" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "don't want a default.")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Default Value:"
        '
        'chkRetain
        '
        Me.chkRetain.AutoSize = True
        Me.chkRetain.Checked = True
        Me.chkRetain.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRetain.Location = New System.Drawing.Point(20, 38)
        Me.chkRetain.Name = "chkRetain"
        Me.chkRetain.Size = New System.Drawing.Size(135, 17)
        Me.chkRetain.TabIndex = 1
        Me.chkRetain.Text = "Retain previous choice"
        Me.ToolTip1.SetToolTip(Me.chkRetain, "If this option is ticked then the selected subtype will be" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "r" &
        "etained for the next entry.")
        Me.chkRetain.UseVisualStyleBackColor = True
        '
        'chkShowList
        '
        Me.chkShowList.AutoSize = True
        Me.chkShowList.Checked = True
        Me.chkShowList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowList.Location = New System.Drawing.Point(5, 17)
        Me.chkShowList.Name = "chkShowList"
        Me.chkShowList.Size = New System.Drawing.Size(108, 17)
        Me.chkShowList.TabIndex = 0
        Me.chkShowList.Text = "Show subtype list"
        Me.ToolTip1.SetToolTip(Me.chkShowList, "Show a list of subtypes. These can be referenced" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "using the {SOURCE" &
        "SUBTYPE} autotext keyword.")
        Me.chkShowList.UseVisualStyleBackColor = True
        '
        'ASOptType
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ASOptType"
        Me.Size = New System.Drawing.Size(173, 102)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkShowList As CheckBox
    Friend WithEvents chkRetain As CheckBox
    Friend WithEvents txtDefault As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ToolTip1 As ToolTip
End Class
