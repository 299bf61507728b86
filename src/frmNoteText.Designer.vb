<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNoteText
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
        Me.txtText = New AncestralSources.clsExtendedTextBox()
        Me.CmdOK = New AncestralSources.clsExtendedButton()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.asRTF = New AncestralSources.ASRichText()
        Me.lnkDebugMessage = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'txtText
        '
        Me.txtText.AcceptsReturn = True
        Me.txtText.AcceptsTab = True
        Me.txtText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtText.Location = New System.Drawing.Point(0, 0)
        Me.txtText.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(592, 187)
        Me.txtText.TabIndex = 0
        '
        'CmdOK
        '
        Me.CmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.CmdOK.Location = New System.Drawing.Point(210, 192)
        Me.CmdOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(76, 23)
        Me.CmdOK.TabIndex = 1
        Me.CmdOK.Text = "&OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(292, 192)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'asRTF
        '
        Me.asRTF.BackColor = System.Drawing.Color.White
        Me.asRTF.FontRTF = New System.Drawing.Font("Tahoma", 10.0!)
        Me.asRTF.Location = New System.Drawing.Point(0, 0)
        Me.asRTF.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.asRTF.Name = "asRTF"
        Me.asRTF.ReadOnlyText = False
        Me.asRTF.ShowToolbar = True
        Me.asRTF.Size = New System.Drawing.Size(592, 186)
        Me.asRTF.TabIndex = 3
        Me.asRTF.TextPlain = vbCrLf
        Me.asRTF.TextRTF = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang2057{\fonttbl{\f0\fnil Tahoma;}}" & vbCrLf & "{\*\generator Riched20 10.0.22621}\viewkind4\uc1 " & vbCrLf & "\pard\f0\fs20\par" & vbCrLf & "}" & vbCrLf
        '
        'lnkDebugMessage
        '
        Me.lnkDebugMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkDebugMessage.AutoSize = True
        Me.lnkDebugMessage.Location = New System.Drawing.Point(504, 197)
        Me.lnkDebugMessage.Name = "lnkDebugMessage"
        Me.lnkDebugMessage.Size = New System.Drawing.Size(79, 13)
        Me.lnkDebugMessage.TabIndex = 4
        Me.lnkDebugMessage.TabStop = True
        Me.lnkDebugMessage.Text = "Get Debug Data"
        Me.lnkDebugMessage.Visible = False
        '
        'FrmNoteText
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(592, 221)
        Me.Controls.Add(Me.lnkDebugMessage)
        Me.Controls.Add(Me.asRTF)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.txtText)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(603, 251)
        Me.Name = "FrmNoteText"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ancestral Sources - Text entry"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtText As AncestralSources.clsExtendedTextBox
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents asRTF As ASRichText
    Friend WithEvents lnkDebugMessage As System.Windows.Forms.LinkLabel
End Class
