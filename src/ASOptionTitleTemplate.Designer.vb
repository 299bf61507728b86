<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ASOptionTitleTemplate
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
        Me.txtTemplate = New AncestralSources.clsExtendedTextBox()
        Me.LabExample = New System.Windows.Forms.Label()
        Me.cmdKeyFlatButtonWord = New AncestralSources.clsExtendedButton()
        Me.GrpTitle = New System.Windows.Forms.GroupBox()
        Me.MnuKeywords = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GrpTitle.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTemplate
        '
        Me.txtTemplate.AllowAccents = True
        Me.txtTemplate.Location = New System.Drawing.Point(6, 21)
        Me.txtTemplate.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTemplate.Name = "txtTemplate"
        Me.txtTemplate.Size = New System.Drawing.Size(471, 20)
        Me.txtTemplate.TabIndex = 0
        '
        'LabExample
        '
        Me.LabExample.Location = New System.Drawing.Point(6, 44)
        Me.LabExample.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabExample.Name = "LabExample"
        Me.LabExample.Size = New System.Drawing.Size(515, 30)
        Me.LabExample.TabIndex = 2
        Me.LabExample.Text = " "
        '
        'cmdKeyFlatButtonWord
        '
        Me.cmdKeyFlatButtonWord.Location = New System.Drawing.Point(484, 19)
        Me.cmdKeyFlatButtonWord.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdKeyFlatButtonWord.Name = "cmdKeyFlatButtonWord"
        Me.cmdKeyFlatButtonWord.Size = New System.Drawing.Size(36, 23)
        Me.cmdKeyFlatButtonWord.TabIndex = 3
        Me.cmdKeyFlatButtonWord.Text = "<<"
        Me.cmdKeyFlatButtonWord.UseVisualStyleBackColor = True
        '
        'GrpTitle
        '
        Me.GrpTitle.Controls.Add(Me.LabExample)
        Me.GrpTitle.Controls.Add(Me.txtTemplate)
        Me.GrpTitle.Controls.Add(Me.cmdKeyFlatButtonWord)
        Me.GrpTitle.Location = New System.Drawing.Point(0, 0)
        Me.GrpTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.GrpTitle.Name = "GrpTitle"
        Me.GrpTitle.Padding = New System.Windows.Forms.Padding(4)
        Me.GrpTitle.Size = New System.Drawing.Size(530, 74)
        Me.GrpTitle.TabIndex = 5
        Me.GrpTitle.TabStop = False
        Me.GrpTitle.Text = "GroupBox1"
        '
        'MnuKeywords
        '
        Me.MnuKeywords.ImageScalingSize = New System.Drawing.Size(15, 16)
        Me.MnuKeywords.Name = "MnuKeywords"
        Me.MnuKeywords.ShowImageMargin = False
        Me.MnuKeywords.Size = New System.Drawing.Size(36, 4)
        '
        'ASOptionTitleTemplate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GrpTitle)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ASOptionTitleTemplate"
        Me.Size = New System.Drawing.Size(530, 74)
        Me.GrpTitle.ResumeLayout(False)
        Me.GrpTitle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtTemplate As clsExtendedTextBox
    Friend WithEvents LabExample As Label
    Friend WithEvents GrpTitle As GroupBox
    Friend WithEvents MnuKeywords As ContextMenuStrip
    Friend WithEvents cmdKeyFlatButtonWord As clsExtendedButton
End Class
