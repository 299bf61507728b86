''' <summary>
''' Editor for a short title template: the "ShortTitle" choice and, under it, the template itself
''' (an ASOptionTitleTemplate set to one of the Method1Short/Method2Short types).
''' </summary>
Public Class ASOptionShortTitleTemplate

    Public Property Type() As ASOptionTitleTemplate.EnumType
        Get
            Return conTemplate.Type
        End Get
        Set(ByVal value As ASOptionTitleTemplate.EnumType)
            conTemplate.Type = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return conTemplate.Value
        End Get
        Set(ByVal value As String)
            conTemplate.Value = value
        End Set
    End Property

    Public Property ValueShortTitle() As Boolean
        Get
            Return chkShortTitle.Checked
        End Get
        Set(ByVal value As Boolean)
            chkShortTitle.Checked = value
        End Set
    End Property

    Private Sub chkShortTitle_CheckedChanged(sender As Object, e As EventArgs) Handles chkShortTitle.CheckedChanged
        ' The template is kept while short titles are off, only greyed out.
        conTemplate.Enabled = chkShortTitle.Checked
    End Sub

    Private Sub ASOptionShortTitleTemplate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddDpiHandler(Me, "ASOptionShortTitleTemplate_Resize", "DpiChangedAfterParent", Me)
        If ColourSchemeCurrent IsNot Nothing Then Me.BackColor = ColourSchemeCurrent.ColourSubPanel
        chkShortTitle_CheckedChanged(Nothing, Nothing)
        ASOptionShortTitleTemplate_Resize(Nothing, Nothing)
    End Sub

    Private Sub ASOptionShortTitleTemplate_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        ' The template sits under the check box and takes the rest of the control.
        conTemplate.Left = 0
        conTemplate.Top = chkShortTitle.Bottom + 3
        conTemplate.Width = Me.Width
        conTemplate.Height = Me.Height - conTemplate.Top
    End Sub
End Class
