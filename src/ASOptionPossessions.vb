''' <summary>
''' Options panel for two sets of possession settings, "Key" and "Associated". Each set has an
''' on/off checkbox, a fact-usage dropdown, a fact-name text box and date checkboxes. The Value*
''' properties read and write these controls directly. Each set's CheckedChanged handler enables its
''' dependent controls, then calls that set's SelectedIndexChanged handler, which can override those
''' states. Load runs every handler once, so the Enabled states match the initial values before the
''' user changes anything.
''' </summary>
Public Class ASOptionPossessions

    Public Property ValuePossessionKey As Boolean
        Get
            Return chkPossessionKey.Checked
        End Get
        Set(value As Boolean)
            ' The guard means CheckedChanged fires only on a real change, and that handler
            ' re-applies the Enabled states of the dependent controls.
            If chkPossessionKey.Checked <> value Then chkPossessionKey.Checked = value
        End Set
    End Property

    Public Property ValueFactUsageKey As Integer
        Get
            Return ddlFactUsageKey.SelectedIndex
        End Get
        Set(value As Integer)
            ' Changing the index raises ddlFactUsageKey_SelectedIndexChanged, which re-enables or
            ' disables txtFactNameKey and chkBeforeDeathProbateKey.
            ddlFactUsageKey.SelectedIndex = value
        End Set
    End Property

    Public Property ValueFactNameKey As String
        Get
            Return txtFactNameKey.Text
        End Get
        Set(value As String)
            txtFactNameKey.Text = value
        End Set
    End Property

    Public Property ValueBeforeDeathProbateKey As Boolean
        Get
            Return chkBeforeDeathProbateKey.Checked
        End Get
        Set(value As Boolean)
            ' This sets only the checked state; whether the box can be edited is decided by the
            ' possession checkbox and the fact-usage index.
            chkBeforeDeathProbateKey.Checked = value
        End Set
    End Property

    Public Property ValuePossessionAssociated As Boolean
        Get
            Return chkPossessionAssociated.Checked
        End Get
        Set(value As Boolean)
            If chkPossessionAssociated.Checked <> value Then chkPossessionAssociated.Checked = value
        End Set
    End Property

    Public Property ValueFactUsageAssociated As Integer
        Get
            Return ddlFactUsageAssociated.SelectedIndex
        End Get
        Set(value As Integer)
            ddlFactUsageAssociated.SelectedIndex = value
        End Set
    End Property

    Public Property ValueFactNameAssociated As String
        Get
            Return txtFactNameAssociated.Text
        End Get
        Set(value As String)
            txtFactNameAssociated.Text = value
        End Set
    End Property

    Public Property ValueAfterWillAssociated As Boolean
        Get
            Return chkAfterWillAssociated.Checked
        End Get
        Set(value As Boolean)
            chkAfterWillAssociated.Checked = value
        End Set
    End Property

    Public Property ValueAfterProbateAssociated As Boolean
        Get
            Return chkAfterProbateAssociated.Checked
        End Get
        Set(value As Boolean)
            chkAfterProbateAssociated.Checked = value
        End Set
    End Property

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' WS_EX_COMPOSITED makes Windows paint this window and its children bottom-to-top with
            ' double buffering, which reduces flicker while child controls redraw.
            Const WS_EX_COMPOSITED As Integer = &H2000000
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or WS_EX_COMPOSITED
            Return cp
        End Get
    End Property

    Private Sub ASOptionPossessions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With no current colour scheme, the background keeps its designer colour.
        If ColourSchemeCurrent IsNot Nothing Then Me.BackColor = ColourSchemeCurrent.ColourSubPanel

        ' Change events do not fire for values that are already set at load time, so the handlers
        ' are called directly to bring the Enabled states in line with those values.
        chkPossessionKey_CheckedChanged(Nothing, Nothing)
        chkPossessionAssociated_CheckedChanged(Nothing, Nothing)

        ddlFactUsageKey_SelectedIndexChanged(Nothing, Nothing)
        ddlFactUsageAssociated_SelectedIndexChanged(Nothing, Nothing)

        ASOptionPossessions_Resize(Nothing, Nothing)
    End Sub

    Private Sub ASOptionPossessions_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub

    Private Sub ddlFactUsageKey_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlFactUsageKey.SelectedIndexChanged
        ' Only indices 1 and 2 enable the fact-name box; 0, 3 and -1 (no selection) disable it.
        If ddlFactUsageKey.SelectedIndex > 0 And ddlFactUsageKey.SelectedIndex < 3 Then
            txtFactNameKey.Enabled = True
        Else
            txtFactNameKey.Enabled = False
        End If
        ' If not using events/attributes for this fact then you cannot do ancestral dates
        If ddlFactUsageKey.SelectedIndex = 3 Then
            chkBeforeDeathProbateKey.Enabled = False
        Else
            ' Index 3 always disables the date checkbox; any other index lets it follow the
            ' possession checkbox, e.g. index 1 with the box unchecked stays disabled.
            chkBeforeDeathProbateKey.Enabled = chkPossessionKey.Checked
        End If
    End Sub

    Private Sub chkPossessionKey_CheckedChanged(sender As Object, e As EventArgs) Handles chkPossessionKey.CheckedChanged
        chkBeforeDeathProbateKey.Enabled = chkPossessionKey.Checked
        ddlFactUsageKey.Enabled = chkPossessionKey.Checked
        ' This call must come after the line that enables chkBeforeDeathProbateKey; otherwise
        ' ticking the possession box would re-enable that date checkbox even when index 3 is
        ' selected.
        ddlFactUsageKey_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub ddlFactUsageAssociated_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlFactUsageAssociated.SelectedIndexChanged
        ' Same rule as the Key dropdown: indices 1 and 2 enable txtFactNameAssociated.
        If ddlFactUsageAssociated.SelectedIndex > 0 And ddlFactUsageAssociated.SelectedIndex < 3 Then
            txtFactNameAssociated.Enabled = True
        Else
            txtFactNameAssociated.Enabled = False
        End If
        ' If not using events/attributes for this fact then you cannot do ancestral dates
        If ddlFactUsageAssociated.SelectedIndex = 3 Then
            ' Index 3 turns off both date checkboxes for the associated set, regardless of
            ' chkPossessionAssociated.
            chkAfterProbateAssociated.Enabled = False
            chkAfterWillAssociated.Enabled = False
        Else
            chkAfterProbateAssociated.Enabled = chkPossessionAssociated.Checked
            chkAfterWillAssociated.Enabled = chkPossessionAssociated.Checked
        End If
    End Sub

    Private Sub chkPossessionAssociated_CheckedChanged(sender As Object, e As EventArgs) Handles chkPossessionAssociated.CheckedChanged
        chkAfterProbateAssociated.Enabled = chkPossessionAssociated.Checked
        chkAfterWillAssociated.Enabled = chkPossessionAssociated.Checked
        ddlFactUsageAssociated.Enabled = chkPossessionAssociated.Checked
        ' This is called last so that index 3 overrides the Enabled values assigned just above.
        ddlFactUsageAssociated_SelectedIndexChanged(Nothing, Nothing)
    End Sub
End Class
