' A user control that exposes a check box, a drop-down and a text box as properties. Ticking or
' clearing the check box raises ValueAdmonChanged. Choosing any drop-down entry after the first
' enables the name box.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Public Class ASOptionAdmon

    Public Event ValueAdmonChanged()

    Public Property ValueAdmon() As Boolean
        Get
            ValueAdmon = chkAdmon.Checked
        End Get
        Set(ByVal value As Boolean)
            If Not chkAdmon.Checked = value Then
                chkAdmon.Checked = value
            End If

        End Set

    End Property

    Public Property ValueFactUsage() As Integer
        Get
            ValueFactUsage = ddlFactUsage.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ' The index must be -1 or a valid item position. Changing it runs the
            ' SelectedIndexChanged handler, which updates whether the name box is enabled.
            ddlFactUsage.SelectedIndex = value
        End Set
    End Property

    Public Property ValueFactName() As String
        Get
            ValueFactName = txtFactName.Text
        End Get
        Set(ByVal value As String)
            txtFactName.Text = value
        End Set
    End Property

    Private Sub chkAdmon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdmon.CheckedChanged
        RaiseEvent ValueAdmonChanged()
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim Params As CreateParams
            Params = MyBase.CreateParams
            ' Or-ing in WS_EX_COMPOSITED keeps the base styles and has Windows paint this control
            ' and its children double-buffered.
            Params.ExStyle = Params.ExStyle Or &H2000000
            Return Params
        End Get
    End Property

    Private Sub ASOptionAdmon_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not AncestralSourcesGlobals.ColourSchemeCurrent Is Nothing Then
            Me.BackColor = AncestralSourcesGlobals.ColourSchemeCurrent.ColourSubPanel
        End If

        ' Starting on the first entry leaves the name box disabled; this expects the list to have
        ' at least one item.
        ddlFactUsage.SelectedIndex = 0

        ASOptionAdmon_Resize(Nothing, Nothing)

    End Sub

    Private Sub ASOptionAdmon_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub

    Private Sub ddlFactUsage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlFactUsage.SelectedIndexChanged
        ' For example, index 1 enables the name box, while 0 or -1 (no selection) disables it.
        If ddlFactUsage.SelectedIndex > 0 Then
            txtFactName.Enabled = True
        Else
            txtFactName.Enabled = False
        End If
    End Sub

End Class
