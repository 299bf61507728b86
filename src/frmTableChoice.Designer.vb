<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableChoice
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
        Me.PanButtons = New System.Windows.Forms.Panel()
        Me.cmdCancel = New AncestralSources.clsExtendedButton()
        Me.cmdOK = New AncestralSources.clsExtendedButton()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.numrows = New System.Windows.Forms.NumericUpDown()
        Me.Labrows = New System.Windows.Forms.Label()
        Me.numcols = New System.Windows.Forms.NumericUpDown()
        Me.Labcols = New System.Windows.Forms.Label()
        Me.PanButtons.SuspendLayout()
        Me.PanMain.SuspendLayout()
        CType(Me.numrows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numcols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanButtons
        '
        Me.PanButtons.Controls.Add(Me.cmdCancel)
        Me.PanButtons.Controls.Add(Me.cmdOK)
        Me.PanButtons.Location = New System.Drawing.Point(12, 82)
        Me.PanButtons.Name = "PanButtons"
        Me.PanButtons.Size = New System.Drawing.Size(202, 41)
        Me.PanButtons.TabIndex = 2
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(104, 9)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(23, 9)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'PanMain
        '
        Me.PanMain.Controls.Add(Me.numrows)
        Me.PanMain.Controls.Add(Me.Labrows)
        Me.PanMain.Controls.Add(Me.numcols)
        Me.PanMain.Controls.Add(Me.Labcols)
        Me.PanMain.Location = New System.Drawing.Point(12, 10)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(201, 66)
        Me.PanMain.TabIndex = 5
        '
        'numrows
        '
        Me.numrows.Location = New System.Drawing.Point(126, 36)
        Me.numrows.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numrows.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numrows.Name = "numrows"
        Me.numrows.Size = New System.Drawing.Size(53, 20)
        Me.numrows.TabIndex = 1
        Me.numrows.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Labrows
        '
        Me.Labrows.AutoSize = True
        Me.Labrows.Location = New System.Drawing.Point(20, 38)
        Me.Labrows.Name = "Labrows"
        Me.Labrows.Size = New System.Drawing.Size(84, 13)
        Me.Labrows.TabIndex = 2
        Me.Labrows.Text = "Number of rows:"
        '
        'numcols
        '
        Me.numcols.Location = New System.Drawing.Point(127, 10)
        Me.numcols.Maximum = New Decimal(New Integer() {63, 0, 0, 0})
        Me.numcols.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numcols.Name = "numcols"
        Me.numcols.Size = New System.Drawing.Size(53, 20)
        Me.numcols.TabIndex = 0
        Me.numcols.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Labcols
        '
        Me.Labcols.AutoSize = True
        Me.Labcols.Location = New System.Drawing.Point(20, 12)
        Me.Labcols.Name = "Labcols"
        Me.Labcols.Size = New System.Drawing.Size(101, 13)
        Me.Labcols.TabIndex = 0
        Me.Labcols.Text = "Number of columns:"
        '
        'frmTableChoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(225, 132)
        Me.Controls.Add(Me.PanMain)
        Me.Controls.Add(Me.PanButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTableChoice"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.Text = "Table Size"
        Me.PanButtons.ResumeLayout(False)
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        CType(Me.numrows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numcols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanButtons As Panel
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents PanMain As Panel
    Friend WithEvents numrows As NumericUpDown
    Friend WithEvents Labrows As Label
    Friend WithEvents numcols As NumericUpDown
    Friend WithEvents Labcols As Label
End Class
