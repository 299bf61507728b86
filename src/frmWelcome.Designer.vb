<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWelcome
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWelcome))
        Me.chkAlwaysShowTitleFont = New System.Windows.Forms.CheckBox()
        Me.LabVersionTitleFont = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblWelcomeTitleFont = New System.Windows.Forms.Label()
        Me.lblInfoTitleFont = New System.Windows.Forms.Label()
        Me.lnkCloseTitleFont = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lnkForumTitleFont = New System.Windows.Forms.LinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lnkWhatsNewTitleFont = New System.Windows.Forms.LinkLabel()
        Me.lnkGettingStartedTitleFont = New System.Windows.Forms.LinkLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkAlwaysShowTitleFont
        '
        Me.chkAlwaysShowTitleFont.AutoSize = True
        Me.chkAlwaysShowTitleFont.Checked = True
        Me.chkAlwaysShowTitleFont.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlwaysShowTitleFont.Location = New System.Drawing.Point(473, 399)
        Me.chkAlwaysShowTitleFont.Name = "chkAlwaysShowTitleFont"
        Me.chkAlwaysShowTitleFont.Size = New System.Drawing.Size(137, 17)
        Me.chkAlwaysShowTitleFont.TabIndex = 0
        Me.chkAlwaysShowTitleFont.Text = "Always show on startup"
        Me.chkAlwaysShowTitleFont.UseVisualStyleBackColor = True
        '
        'LabVersionTitleFont
        '
        Me.LabVersionTitleFont.AutoSize = True
        Me.LabVersionTitleFont.Location = New System.Drawing.Point(206, 178)
        Me.LabVersionTitleFont.Name = "LabVersionTitleFont"
        Me.LabVersionTitleFont.Size = New System.Drawing.Size(181, 18)
        Me.LabVersionTitleFont.TabIndex = 1
        Me.LabVersionTitleFont.Text = "By Jordan Reed ©  Version"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.ASResources.AS_Hi_Res_Main_Logo
        Me.PictureBox1.Location = New System.Drawing.Point(165, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(294, 145)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'lblWelcomeTitleFont
        '
        Me.lblWelcomeTitleFont.AutoSize = True
        Me.lblWelcomeTitleFont.Location = New System.Drawing.Point(274, 20)
        Me.lblWelcomeTitleFont.Name = "lblWelcomeTitleFont"
        Me.lblWelcomeTitleFont.Size = New System.Drawing.Size(86, 18)
        Me.lblWelcomeTitleFont.TabIndex = 4
        Me.lblWelcomeTitleFont.Text = "Welcome to"
        '
        'lblInfoTitleFont
        '
        Me.lblInfoTitleFont.Location = New System.Drawing.Point(17, 221)
        Me.lblInfoTitleFont.Name = "lblInfoTitleFont"
        Me.lblInfoTitleFont.Size = New System.Drawing.Size(619, 100)
        Me.lblInfoTitleFont.TabIndex = 5
        Me.lblInfoTitleFont.Text = resources.GetString("lblInfoTitleFont.Text")
        Me.lblInfoTitleFont.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnkCloseTitleFont
        '
        Me.lnkCloseTitleFont.AutoSize = True
        Me.lnkCloseTitleFont.Location = New System.Drawing.Point(265, 400)
        Me.lnkCloseTitleFont.Name = "lnkCloseTitleFont"
        Me.lnkCloseTitleFont.Size = New System.Drawing.Size(109, 16)
        Me.lnkCloseTitleFont.TabIndex = 6
        Me.lnkCloseTitleFont.TabStop = True
        Me.lnkCloseTitleFont.Text = "Close this screen"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lnkForumTitleFont)
        Me.Panel1.Controls.Add(Me.lnkCloseTitleFont)
        Me.Panel1.Controls.Add(Me.chkAlwaysShowTitleFont)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lnkWhatsNewTitleFont)
        Me.Panel1.Controls.Add(Me.lnkGettingStartedTitleFont)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.LabVersionTitleFont)
        Me.Panel1.Location = New System.Drawing.Point(13, 13)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(627, 427)
        Me.Panel1.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(43, 367)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = ">"
        '
        'lnkForumTitleFont
        '
        Me.lnkForumTitleFont.AutoSize = True
        Me.lnkForumTitleFont.Location = New System.Drawing.Point(58, 365)
        Me.lnkForumTitleFont.Name = "lnkForumTitleFont"
        Me.lnkForumTitleFont.Size = New System.Drawing.Size(157, 16)
        Me.lnkForumTitleFont.TabIndex = 11
        Me.lnkForumTitleFont.TabStop = True
        Me.lnkForumTitleFont.Text = "Ancestral Sources Forum"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(43, 337)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = ">"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 309)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = ">"
        '
        'lnkWhatsNewTitleFont
        '
        Me.lnkWhatsNewTitleFont.AutoSize = True
        Me.lnkWhatsNewTitleFont.Location = New System.Drawing.Point(58, 335)
        Me.lnkWhatsNewTitleFont.Name = "lnkWhatsNewTitleFont"
        Me.lnkWhatsNewTitleFont.Size = New System.Drawing.Size(165, 16)
        Me.lnkWhatsNewTitleFont.TabIndex = 8
        Me.lnkWhatsNewTitleFont.TabStop = True
        Me.lnkWhatsNewTitleFont.Text = "What's new in this version?"
        '
        'lnkGettingStartedTitleFont
        '
        Me.lnkGettingStartedTitleFont.AutoSize = True
        Me.lnkGettingStartedTitleFont.Location = New System.Drawing.Point(58, 307)
        Me.lnkGettingStartedTitleFont.Name = "lnkGettingStartedTitleFont"
        Me.lnkGettingStartedTitleFont.Size = New System.Drawing.Size(232, 16)
        Me.lnkGettingStartedTitleFont.TabIndex = 7
        Me.lnkGettingStartedTitleFont.TabStop = True
        Me.lnkGettingStartedTitleFont.Text = "Getting Started with Ancestral Sources"
        '
        'frmWelcome
        '
        Me.AcceptButton = Me.lnkCloseTitleFont
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.lnkCloseTitleFont
        Me.ClientSize = New System.Drawing.Size(653, 452)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblWelcomeTitleFont)
        Me.Controls.Add(Me.lblInfoTitleFont)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmWelcome"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Welcome to Ancestral Sources"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkAlwaysShowTitleFont As CheckBox
    Friend WithEvents LabVersionTitleFont As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblWelcomeTitleFont As Label
    Friend WithEvents lblInfoTitleFont As Label
    Friend WithEvents lnkCloseTitleFont As LinkLabel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lnkWhatsNewTitleFont As LinkLabel
    Friend WithEvents lnkGettingStartedTitleFont As LinkLabel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lnkForumTitleFont As LinkLabel
End Class
