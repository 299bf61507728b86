<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASProbateMI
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
        Me.FlwMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'FlwMain
        '
        Me.FlwMain.AutoScroll = True
        Me.FlwMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlwMain.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlwMain.Location = New System.Drawing.Point(0, 0)
        Me.FlwMain.Name = "FlwMain"
        Me.FlwMain.Size = New System.Drawing.Size(601, 177)
        Me.FlwMain.TabIndex = 0
        Me.FlwMain.WrapContents = False
        '
        'ASProbateMI
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.FlwMain)
        Me.Name = "ASProbateMI"
        Me.Size = New System.Drawing.Size(601, 177)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlwMain As System.Windows.Forms.FlowLayoutPanel

End Class
