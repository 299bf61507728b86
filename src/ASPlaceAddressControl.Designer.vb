<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASPlaceAddressControl
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblPlace = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdChurchFlatButton = New AncestralSources.clsExtendedButton()
        Me.cmdPlacePickerFlatButton = New AncestralSources.clsExtendedButton()
        Me.cmdAddressEditFlatButton = New AncestralSources.clsExtendedButton()
        Me.CombAddresses = New AncestralSources.clsExtendedComboBox()
        Me.TxtPlace = New AncestralSources.clsExtendedTextBox()
        Me.SuspendLayout()
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(3, 32)
        Me.lblAddress.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(48, 13)
        Me.lblAddress.TabIndex = 5
        Me.lblAddress.Text = "Address:"
        '
        'lblPlace
        '
        Me.lblPlace.AutoSize = True
        Me.lblPlace.Location = New System.Drawing.Point(3, 7)
        Me.lblPlace.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPlace.Name = "lblPlace"
        Me.lblPlace.Size = New System.Drawing.Size(37, 13)
        Me.lblPlace.TabIndex = 4
        Me.lblPlace.Text = "Place:"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'cmdChurchFlatButton
        '
        Me.cmdChurchFlatButton.BackgroundImage = My.Resources.ASResources.smallchurch32x32
        Me.cmdChurchFlatButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdChurchFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdChurchFlatButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChurchFlatButton.Location = New System.Drawing.Point(356, 29)
        Me.cmdChurchFlatButton.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdChurchFlatButton.Name = "cmdChurchFlatButton"
        Me.cmdChurchFlatButton.Size = New System.Drawing.Size(20, 20)
        Me.cmdChurchFlatButton.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmdChurchFlatButton, "If selected, the drop-down list will only show addresses associated with this pla" &
        "ce that are" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "likely to be churches. These are addresses referred to in previous bap" &
        "tisms, marriages, burials, etc.")
        Me.cmdChurchFlatButton.UseVisualStyleBackColor = True
        '
        'cmdPlacePickerFlatButton
        '
        Me.cmdPlacePickerFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdPlacePickerFlatButton.Location = New System.Drawing.Point(352, 3)
        Me.cmdPlacePickerFlatButton.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdPlacePickerFlatButton.Name = "cmdPlacePickerFlatButton"
        Me.cmdPlacePickerFlatButton.Size = New System.Drawing.Size(26, 22)
        Me.cmdPlacePickerFlatButton.TabIndex = 3
        Me.cmdPlacePickerFlatButton.Text = "…"
        Me.ToolTip1.SetToolTip(Me.cmdPlacePickerFlatButton, "Display the address dialogue used to enter addresses" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "over multiple lines.")
        Me.cmdPlacePickerFlatButton.UseVisualStyleBackColor = True
        '
        'cmdAddressEditFlatButton
        '
        Me.cmdAddressEditFlatButton.FlatAppearance.BorderSize = 0
        Me.cmdAddressEditFlatButton.Location = New System.Drawing.Point(318, 29)
        Me.cmdAddressEditFlatButton.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdAddressEditFlatButton.Name = "cmdAddressEditFlatButton"
        Me.cmdAddressEditFlatButton.Size = New System.Drawing.Size(26, 22)
        Me.cmdAddressEditFlatButton.TabIndex = 2
        Me.cmdAddressEditFlatButton.Text = "…"
        Me.ToolTip1.SetToolTip(Me.cmdAddressEditFlatButton, "Display the address dialogue used to enter addresses" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "over multiple lines.")
        Me.cmdAddressEditFlatButton.UseVisualStyleBackColor = True
        Me.cmdAddressEditFlatButton.Visible = False
        '
        'CombAddresses
        '
        Me.CombAddresses.AutoComplete = True
        Me.CombAddresses.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CombAddresses.FormattingEnabled = True
        Me.CombAddresses.Location = New System.Drawing.Point(53, 29)
        Me.CombAddresses.Name = "CombAddresses"
        Me.CombAddresses.Size = New System.Drawing.Size(262, 21)
        Me.CombAddresses.Sorted = True
        Me.CombAddresses.TabIndex = 1
        '
        'TxtPlace
        '
        Me.TxtPlace.AllowAccents = True
        Me.TxtPlace.Location = New System.Drawing.Point(47, 5)
        Me.TxtPlace.Name = "TxtPlace"
        Me.TxtPlace.Size = New System.Drawing.Size(298, 20)
        Me.TxtPlace.TabIndex = 0
        '
        'ASPlaceAddressControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cmdChurchFlatButton)
        Me.Controls.Add(Me.cmdPlacePickerFlatButton)
        Me.Controls.Add(Me.cmdAddressEditFlatButton)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.lblPlace)
        Me.Controls.Add(Me.CombAddresses)
        Me.Controls.Add(Me.TxtPlace)
        Me.Name = "ASPlaceAddressControl"
        Me.Size = New System.Drawing.Size(380, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAddress As Label
    Friend WithEvents lblPlace As Label
    Friend WithEvents CombAddresses As clsExtendedComboBox
    Friend WithEvents TxtPlace As clsExtendedTextBox
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdAddressEditFlatButton As clsExtendedButton
    Friend WithEvents cmdPlacePickerFlatButton As clsExtendedButton
    Friend WithEvents cmdChurchFlatButton As clsExtendedButton
End Class
