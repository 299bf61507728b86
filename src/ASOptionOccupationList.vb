''' <summary>
''' A settings panel where the user switches the occupation-list option on or off for one source
''' type and picks which list to use. Reset stores the options object and source type, reads the
''' saved flag and list name, and fills the combo box. Save writes the choices back to the same
''' object, so Reset must run first.
''' </summary>
Public Class ASOptionOccupationList
    Private _sourceType As String = ""
    Private _optionClass As clsOptions = Nothing

    Public Property SourceType() As String
        Get
            Return _sourceType
        End Get
        Set(s As String)
            _sourceType = s
        End Set
    End Property

    Public Property OptionClass() As clsOptions
        Get
            Return _optionClass
        End Get
        Set(o As clsOptions)
            _optionClass = o
        End Set
    End Property

    Private Sub chkOccuption_CheckedChanged(sender As Object, e As EventArgs) Handles chkOccuption.CheckedChanged
        ' The list picker is editable only while the option is switched on.
        cmbOccupation.Enabled = chkOccuption.Checked
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' &H2000000 is the WS_EX_COMPOSITED extended style, which paints the panel and its
            ' children together to cut flicker.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    Private Sub ASOptionOccupationList_Load(sender As Object, e As EventArgs) Handles Me.Load
        AddDpiHandler(Me, "ASOptType_Resize", "DpiChangedAfterParent", Me)
        If ColourSchemeCurrent IsNot Nothing Then Me.BackColor = ColourSchemeCurrent.ColourSubPanel
        ' Runs the sizing once at load so the combo box is laid out before any resize event.
        ASOptType_Resize(Nothing, Nothing)
    End Sub

    Public Sub Reset(ThisOptionClass As clsOptions, ThisSourceType As String)
        OptionClass = ThisOptionClass
        SourceType = ThisSourceType
        ' With an empty source type or no options object, the controls keep whatever they held
        ' before.
        If _sourceType <> "" And _optionClass IsNot Nothing Then
            chkOccuption.Checked = _optionClass.GetBooleanValue("OccupationList", _sourceType)
            cmbOccupation.Items.Clear()
            Dim DefaultFound As Boolean = False
            For Each o As clsOptions.ASListRecord In _optionClass.ASList
                ' And binds tighter than Or, so this keeps the system record titled "Occupation"
                ' and every non-system record.
                If (o.System And o.Title = "Occupation" Or Not o.System) Then
                    If Not DefaultFound AndAlso o.Title = _optionClass.GetStringValue("OccupationListName", _sourceType) Then DefaultFound = True
                    cmbOccupation.Items.Add(o.Title)
                End If
            Next
            ' A saved name that is no longer listed falls back to "Occupation". If that is also
            ' missing, nothing is selected.
            If DefaultFound Then
                cmbOccupation.SelectedItem = _optionClass.GetStringValue("OccupationListName", _sourceType)
            ElseIf cmbOccupation.Items.Contains("Occupation") Then
                cmbOccupation.SelectedItem = "Occupation"
            End If
        End If
    End Sub

    Public Sub Save()
        _optionClass.SetBooleanValue("OccupationList", chkOccuption.Checked, _sourceType, True, True)
        ' While the option is off, the stored list name is left untouched.
        If chkOccuption.Checked And cmbOccupation.SelectedItem IsNot Nothing Then
            _optionClass.SetStringValue("OccupationListName", cmbOccupation.SelectedItem.ToString(), _sourceType, True, True)
        End If
    End Sub

    Private Sub ASOptType_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        SetControlSizeToRight(cmbOccupation, 5)
    End Sub
End Class
