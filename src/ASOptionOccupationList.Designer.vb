<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASOptionOccupationList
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
        components = New ComponentModel.Container()
        chkOccuption = New CheckBox()
        cmbOccupation = New clsExtendedComboBox()
        ToolTip1 = New ToolTip(components)
        SuspendLayout()
        ' 
        ' chkOccuption
        ' 
        chkOccuption.AutoSize = True
        chkOccuption.Location = New Point(3, 3)
        chkOccuption.Name = "chkOccuption"
        chkOccuption.TabIndex = 0
        chkOccuption.Text = "Include occupations from list:"
        ToolTip1.SetToolTip(chkOccuption, "Occupation drop-down lists will be populated with" & vbCrLf & "standard occupations included in the specified list")
        chkOccuption.UseVisualStyleBackColor = True
        ' 
        ' cmbOccupation
        ' 
        cmbOccupation.DrawMode = DrawMode.OwnerDrawFixed
        cmbOccupation.DropDownStyle = ComboBoxStyle.DropDownList
        cmbOccupation.DropDownWidth = 160
        cmbOccupation.FormattingEnabled = True
        cmbOccupation.Location = New Point(19, 23)
        cmbOccupation.Name = "cmbOccupation"
        cmbOccupation.Size = New Size(157, 21)
        cmbOccupation.Sorted = True
        cmbOccupation.TabIndex = 1
        ToolTip1.SetToolTip(cmbOccupation, "A list of standard occupations. The contents of the standard" & vbCrLf & """Occupation"" list can be modified or a custom list created for" & vbCrLf & "this" &
                " source type on the Tools->List Editor screen.")
        ' 
        ' ASOptionOccupationList
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(cmbOccupation)
        Controls.Add(chkOccuption)
        Name = "ASOptionOccupationList"
        Size = New Size(190, 49)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents chkOccuption As CheckBox
    Friend WithEvents cmbOccupation As clsExtendedComboBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
