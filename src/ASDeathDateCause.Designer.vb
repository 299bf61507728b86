Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ASDeathDateCause
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <DebuggerNonUserCode()>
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
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LabEventDate = New System.Windows.Forms.Label()
        Me.txtEventDate = New clsExtendedTextBox()
        Me.ErrEntryDate = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.LabCause = New System.Windows.Forms.Label()
        Me.txtCause = New clsExtendedTextBox()
        CType(Me.ErrEntryDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabEventDate
        '
        Me.LabEventDate.AutoSize = True
        Me.LabEventDate.Location = New System.Drawing.Point(5, 6)
        Me.LabEventDate.Name = "LabEventDate"
        Me.LabEventDate.Size = New System.Drawing.Size(65, 13)
        Me.LabEventDate.TabIndex = 1
        Me.LabEventDate.Text = "Death Date:"
        '
        'txtEventDate
        '
        Me.txtEventDate.AllowAccents = False
        Me.txtEventDate.Location = New System.Drawing.Point(75, 5)
        Me.txtEventDate.Name = "txtEventDate"
        Me.txtEventDate.Size = New System.Drawing.Size(145, 20)
        Me.txtEventDate.TabIndex = 2
        '
        'ErrEntryDate
        '
        Me.ErrEntryDate.ContainerControl = Me
        '
        'LabCause
        '
        Me.LabCause.AutoSize = True
        Me.LabCause.Location = New System.Drawing.Point(5, 30)
        Me.LabCause.Name = "LabCause"
        Me.LabCause.Size = New System.Drawing.Size(40, 13)
        Me.LabCause.TabIndex = 3
        Me.LabCause.Text = "Cause:"
        '
        'txtCause
        '
        Me.txtCause.AllowAccents = True
        Me.txtCause.Location = New System.Drawing.Point(50, 27)
        Me.txtCause.Name = "txtCause"
        Me.txtCause.Size = New System.Drawing.Size(195, 20)
        Me.txtCause.TabIndex = 9
        '
        'ASDeathDateCause
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.txtCause)
        Me.Controls.Add(Me.LabCause)
        Me.Controls.Add(Me.txtEventDate)
        Me.Controls.Add(Me.LabEventDate)
        Me.Name = "ASDeathDateCause"
        Me.Size = New System.Drawing.Size(248, 53)
        CType(Me.ErrEntryDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabEventDate As Label
    Friend WithEvents txtEventDate As clsExtendedTextBox
    Friend WithEvents ErrEntryDate As ErrorProvider
    Friend WithEvents LabCause As Label
    Friend WithEvents txtCause As clsExtendedTextBox
End Class
