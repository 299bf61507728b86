''' <summary>
''' The will/probate estate value options: whether the estate value is shown, how it is recorded
''' (index 0 on the probate fact, 1 a custom attribute, 2 a custom event) and the custom fact name.
''' </summary>
Public Class ASOptionEstateValue

    Public Property ValueEstateValue() As Boolean
        Get
            Return chkEstateValue.Checked
        End Get
        Set(ByVal value As Boolean)
            chkEstateValue.Checked = value
        End Set
    End Property

    Public Property ValueFactUsage() As Integer
        Get
            Return ddlFactUsage.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ' Valid values are -1 to 2 in the order of the designer items.
            ddlFactUsage.SelectedIndex = value
        End Set
    End Property

    Public Property ValueFactName() As String
        Get
            Return txtFactName.Text
        End Get
        Set(ByVal value As String)
            txtFactName.Text = value
        End Set
    End Property

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim Params As CreateParams = MyBase.CreateParams
            ' Adds WS_EX_COMPOSITED so the panel and its child controls paint double-buffered,
            ' which reduces flicker.
            Params.ExStyle = Params.ExStyle Or &H2000000
            Return Params
        End Get
    End Property

    Private Sub ASOptionEstateValue_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ColourSchemeCurrent IsNot Nothing Then Me.BackColor = ColourSchemeCurrent.ColourSubPanel
        ' Values may be set before Load, so the enabled states are brought into line here.
        chkEstateValue_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub chkEstateValue_CheckedChanged(sender As Object, e As EventArgs) Handles chkEstateValue.CheckedChanged
        ddlFactUsage.Enabled = chkEstateValue.Checked
        ddlFactUsage_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub ddlFactUsage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlFactUsage.SelectedIndexChanged
        ' Only the custom attribute and custom event (indexes 1 and 2) need a name.
        txtFactName.Enabled = chkEstateValue.Checked And ddlFactUsage.SelectedIndex > 0
    End Sub

End Class
