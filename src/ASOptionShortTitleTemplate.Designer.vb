<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ASOptionShortTitleTemplate
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.chkShortTitle = New System.Windows.Forms.CheckBox()
        Me.conTemplate = New AncestralSources.ASOptionTitleTemplate()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'chkShortTitle
        '
        Me.chkShortTitle.AutoSize = True
        Me.chkShortTitle.Location = New System.Drawing.Point(3, 3)
        Me.chkShortTitle.Name = "chkShortTitle"
        Me.chkShortTitle.Size = New System.Drawing.Size(179, 17)
        Me.chkShortTitle.TabIndex = 0
        Me.chkShortTitle.Text = "Give each new source a short title"
        Me.ToolTip1.SetToolTip(Me.chkShortTitle, "When ticked, each new source is also given a short title" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "built from the template below.")
        Me.chkShortTitle.UseVisualStyleBackColor = True
        '
        'conTemplate
        '
        Me.conTemplate.Location = New System.Drawing.Point(0, 23)
        Me.conTemplate.Margin = New System.Windows.Forms.Padding(4)
        Me.conTemplate.Name = "conTemplate"
        Me.conTemplate.Size = New System.Drawing.Size(530, 74)
        Me.conTemplate.TabIndex = 1
        '
        'ASOptionShortTitleTemplate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.conTemplate)
        Me.Controls.Add(Me.chkShortTitle)
        Me.Name = "ASOptionShortTitleTemplate"
        Me.Size = New System.Drawing.Size(530, 97)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkShortTitle As CheckBox
    Friend WithEvents conTemplate As ASOptionTitleTemplate
    Friend WithEvents ToolTip1 As ToolTip
End Class
