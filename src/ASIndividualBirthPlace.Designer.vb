<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ASIndividualBirthPlace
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
        Me.ChkIndividualBirthPlace = New System.Windows.Forms.CheckBox()
        Me.LnkClear = New System.Windows.Forms.LinkLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.ConPlaceAddress = New AncestralSources.ASPlaceAddressControl()
        Me.SuspendLayout()
        '
        'ChkIndividualBirthPlace
        '
        Me.ChkIndividualBirthPlace.AutoSize = True
        Me.ChkIndividualBirthPlace.Checked = True
        Me.ChkIndividualBirthPlace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkIndividualBirthPlace.Location = New System.Drawing.Point(6, 6)
        Me.ChkIndividualBirthPlace.Name = "ChkIndividualBirthPlace"
        Me.ChkIndividualBirthPlace.Size = New System.Drawing.Size(15, 14)
        Me.ChkIndividualBirthPlace.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ChkIndividualBirthPlace, "Tick if this place is referred to in the entry. Untick if the place is not referr" & "ed to. An unticked entry will not appear in auto-text.")
        Me.ChkIndividualBirthPlace.UseVisualStyleBackColor = True
        '
        'LnkClear
        '
        Me.LnkClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LnkClear.AutoSize = True
        Me.LnkClear.Location = New System.Drawing.Point(372, 7)
        Me.LnkClear.Name = "LnkClear"
        Me.LnkClear.Size = New System.Drawing.Size(31, 13)
        Me.LnkClear.TabIndex = 1
        Me.LnkClear.TabStop = True
        Me.LnkClear.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.LnkClear, "Clear the place and address fields for this location")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'lblCaption
        '
        Me.lblCaption.AutoSize = True
        Me.lblCaption.Location = New System.Drawing.Point(27, 5)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(109, 13)
        Me.lblCaption.TabIndex = 3
        Me.lblCaption.Text = "Individual Residence:"
        '
        'ConPlaceAddress
        '
        Me.ConPlaceAddress.ChurchChecked = False
        Me.ConPlaceAddress.ChurchOnlyButton = False
        Me.ConPlaceAddress.IndentedFields = False
        Me.ConPlaceAddress.Location = New System.Drawing.Point(23, 22)
        Me.ConPlaceAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.ConPlaceAddress.Name = "ConPlaceAddress"
        Me.ConPlaceAddress.Size = New System.Drawing.Size(380, 53)
        Me.ConPlaceAddress.TabIndex = 2
        '
        'ASIndividualBirthPlace
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.LnkClear)
        Me.Controls.Add(Me.ChkIndividualBirthPlace)
        Me.Controls.Add(Me.ConPlaceAddress)
        Me.Name = "ASIndividualBirthPlace"
        Me.Size = New System.Drawing.Size(406, 78)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ConPlaceAddress As ASPlaceAddressControl
    Friend WithEvents ChkIndividualBirthPlace As System.Windows.Forms.CheckBox
    Friend WithEvents LnkClear As LinkLabel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lblCaption As Label
End Class
