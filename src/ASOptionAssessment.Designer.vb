<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASOptionAssessment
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
        Me.GrpAssessment = New System.Windows.Forms.GroupBox()
        Me.ddlAssessment = New AncestralSources.clsExtendedComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GrpAssessment.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpAssessment
        '
        Me.GrpAssessment.Controls.Add(Me.ddlAssessment)
        Me.GrpAssessment.Location = New System.Drawing.Point(0, 0)
        Me.GrpAssessment.Name = "GrpAssessment"
        Me.GrpAssessment.Size = New System.Drawing.Size(236, 50)
        Me.GrpAssessment.TabIndex = 0
        Me.GrpAssessment.TabStop = False
        Me.GrpAssessment.Text = "Citation Assessment"
        '
        'ddlAssessment
        '
        Me.ddlAssessment.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlAssessment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlAssessment.FormattingEnabled = True
        Me.ddlAssessment.Items.AddRange(New Object() {"(No assessment)", "Unreliable", "Questionable", "Secondary evidence", "Primary evidence"})
        Me.ddlAssessment.Location = New System.Drawing.Point(6, 19)
        Me.ddlAssessment.Name = "ddlAssessment"
        Me.ddlAssessment.Size = New System.Drawing.Size(223, 21)
        Me.ddlAssessment.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ddlAssessment, "The assessment given to every citation created for" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "this source type (the GEDCOM QUAY value).")
        '
        'ASOptionAssessment
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GrpAssessment)
        Me.Name = "ASOptionAssessment"
        Me.Size = New System.Drawing.Size(236, 50)
        Me.GrpAssessment.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpAssessment As GroupBox
    Friend WithEvents ddlAssessment As clsExtendedComboBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
