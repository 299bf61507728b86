Public Class ASOptType
    Private _sourceType As String = ""
    Private _optionClass As clsOptions = Nothing

    Private Sub ASOptType_Load(sender As Object, e As EventArgs) Handles Me.Load
        AddDpiHandler(Me, "ASOptType_Resize", "DpiChangedAfterParent", Me)
        ' Set the background colour to the sub-panel colour of the current colour scheme
        If ColourSchemeCurrent IsNot Nothing Then
            Me.BackColor = ColourSchemeCurrent.ColourSubPanel
        End If
        ' Set control anchoring
        ASOptType_Resize(Nothing, Nothing)
    End Sub

    Public Property SourceType As String
        Get
            Return _sourceType
        End Get
        Set
            _sourceType = Value
        End Set
    End Property

    Public Property OptionClass As clsOptions
        Get
            Return _optionClass
        End Get
        Set
            _optionClass = Value
        End Set
    End Property

    Public Property ShowListEnabled As Boolean
        Get
            Return chkShowList.Enabled
        End Get
        Set
            chkShowList.Enabled = Value
        End Set
    End Property

    Public Sub Reset(ThisOptionClass As clsOptions, ThisSourceType As String)
        'Initialise the controls on this subpanel
        OptionClass = ThisOptionClass
        SourceType = ThisSourceType

        ' Get the values for each of the relevant controls (as retrieved from the options class handling their initial values).
        If _sourceType <> "" And _optionClass IsNot Nothing Then
            ' Loads only when both a source type and an options object are given; otherwise the
            ' controls keep their current values.
            chkShowList.Checked = _optionClass.GetBooleanValue("ShowTypeList", _sourceType)
            chkRetain.Checked = _optionClass.GetBooleanValue("TypeRetain", _sourceType)
            txtDefault.Text = _optionClass.GetStringValue("DefaultType", _sourceType)
        End If

        ' Set control anchoring
        ASOptType_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Reset must have supplied an options object first, because Save uses it without checking.
    ''' </summary>
    Public Sub Save()
        'Save the options controlled by this subpanel
        _optionClass.SetBooleanValue("ShowTypeList", chkShowList.Checked, _sourceType, True, True)
        ' While the list is hidden, the stored default and retain settings are kept as they were
        ' rather than overwritten.
        If chkShowList.Checked Then
            _optionClass.SetStringValue("DefaultType", txtDefault.Text, _sourceType, True, True)
            _optionClass.SetBooleanValue("TypeRetain", chkRetain.Checked, _sourceType, True, True)
        End If
    End Sub

    Private Sub chkShowList_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowList.CheckedChanged
        ' CheckedChanged fires only on a change, so this relies on the designer starting with
        ' every control checked and enabled.
        chkRetain.Enabled = chkShowList.Checked
        txtDefault.Enabled = chkShowList.Checked
    End Sub

    ''' <summary>
    ''' Load and Reset also call this directly with Nothing arguments, so sender and e must not be
    ''' used.
    ''' </summary>
    Private Sub ASOptType_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize, MyBase.FontChanged
        GroupBox1.Left = 0
        GroupBox1.Top = 0
        GroupBox1.Width = Me.Width
        GroupBox1.Height = Me.Height

        ' Resize controls
        Lanlevo_Sources_Functions.SetControlSizeToRight(txtDefault, 5)
    End Sub

End Class
