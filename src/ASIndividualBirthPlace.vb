Public Class ASIndividualBirthPlace
    Public Event ControlGotFocus(sender As Object)
    Public Event ControlLostFocus(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Set to True whenever the child place control reports a key press and reset only by Clear or
    ''' the Edited setter; HasBeenEdited asks the child control instead, so the two flags can
    ''' disagree.
    ''' </summary>
    Dim _Edited As Boolean = False
    Public Event KeyPressed(sender As Object, e As KeyPressEventArgs)
    ''' <summary>
    ''' Kept in its own field rather than read from the control's enabled state; only SetColours and
    ''' the checkbox handler push it onto the child controls.
    ''' </summary>
    Dim _Enabled As Boolean = True

    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(value As Boolean)
            ' Storing the value alone changes nothing on screen, so SetColours reapplies it to the
            ' link, checkbox, caption colour and place control straight away.
            _Enabled = value
            SetColours()
        End Set
    End Property
    Public Sub Clear()
        _Edited = False
        ' Checked is set before SetColours runs so that, when _Enabled is True, the place control
        ' ends up editable.
        Checked = True
        ConPlaceAddress.TxtPlace.Text = ""
        ConPlaceAddress.CombAddresses.Items.Clear()
        ConPlaceAddress.CombAddresses.Text = ""
        ' SetColours below sets the checkbox's enabled state from _Enabled, so on a disabled
        ' control the checkbox finishes disabled despite this line.
        CheckEnabled = True
        ConPlaceAddress.NeedToUpdateAddressList = False
        SetColours()
    End Sub
    ReadOnly Property HasBeenEdited() As Boolean
        Get
            'If any of the place fields have been edited by the user
            Return ConPlaceAddress.HasBeenEdited
        End Get
    End Property

    Public Property Edited() As Boolean
        Get
            Return _Edited
        End Get
        Set(ByVal value As Boolean)
            _Edited = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal value As String)
            lblCaption.Text = value
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return ChkIndividualBirthPlace.Checked
        End Get
        Set(ByVal value As Boolean)
            ChkIndividualBirthPlace.Checked = value
            ' Setting True also re-enables the checkbox, while setting False leaves its enabled
            ' state alone; a change of value raises CheckedChanged, which refreshes the place
            ' control's enabled state.
            If value = True Then
                ChkIndividualBirthPlace.Enabled = True
            End If
        End Set
    End Property

    Public Property CheckEnabled() As Boolean
        Get
            Return ChkIndividualBirthPlace.Enabled
        End Get
        Set(ByVal value As Boolean)
            ChkIndividualBirthPlace.Enabled = value
        End Set
    End Property

    Public Function AutoTextProcess(SubKey As String, SourceTemplateField As Boolean) As String
        Dim OutText As String = ""
        ' Returns an empty string when unchecked, disabled or given an unrecognised SubKey. For
        ' example, "PLACE.FULL" calls AutoTextPlace with True as its second argument, and the
        ' SHORT and MEDIUM keys pass the plain place or address text through the shared helpers.
        If Checked = True And Enabled = True Then
            If SubKey = "PLACE" Then
                OutText = ConPlaceAddress.AutoTextPlace(SourceTemplateField)
            ElseIf SubKey = "PLACE.FULL" Then
                OutText = ConPlaceAddress.AutoTextPlace(SourceTemplateField, True)
            ElseIf SubKey = "PLACE.SHORT" Then
                OutText = Lanlevo_Sources_Functions.GetShortPlaceAddress(ConPlaceAddress.AutoTextPlace(SourceTemplateField))
            ElseIf SubKey = "PLACE.MEDIUM" Then
                OutText = Lanlevo_Sources_Functions.GetMediumPlaceAddress(ConPlaceAddress.AutoTextPlace(SourceTemplateField))
            ElseIf SubKey = "ADDRESS" Then
                OutText = ConPlaceAddress.AutoTextAddress(SourceTemplateField)
            ElseIf SubKey = "ADDRESS.SHORT" Then
                OutText = Lanlevo_Sources_Functions.GetShortPlaceAddress(ConPlaceAddress.AutoTextAddress(SourceTemplateField))
            ElseIf SubKey = "ADDRESS.MEDIUM" Then
                OutText = Lanlevo_Sources_Functions.GetMediumPlaceAddress(ConPlaceAddress.AutoTextAddress(SourceTemplateField))
            End If
        End If
        Return OutText
    End Function

    Private Sub ChkIndividualBirthPlace_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkIndividualBirthPlace.CheckedChanged
        'Set enabled property to lock cursor in and to prevent address from changing
        If ChkIndividualBirthPlace.Checked = True And _Enabled Then
            ConPlaceAddress.Enabled = True
        Else
            ConPlaceAddress.Enabled = False
        End If
    End Sub

    Private Sub ConPlaceAddress_KeyPressed() Handles ConPlaceAddress.KeyPressed
        'Handle manually edited address
        _Edited = True
        ' Forwards the key press with this control as sender and no event arguments.
        RaiseEvent KeyPressed(Me, Nothing)
    End Sub

    Private Sub ConPlaceAddress_ControlLostFocus(sender As Object, e As EventArgs) Handles ConPlaceAddress.ControlLostFocus
        'Place control has lost focus
        RaiseEvent ControlLostFocus(Me, Nothing)
    End Sub

    Private Sub LnkClear_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkClear.LinkClicked
        'Clear the fields
        ConPlaceAddress.TxtPlace.Text = ""
        ConPlaceAddress.CombAddresses.Text = ""
        ' The resize call below recomputes the checkbox width from LnkClear.Left, so this 200 is
        ' always replaced.
        ChkIndividualBirthPlace.Width = 200
        ASIndividualBirthPlace_Resize(Nothing, Nothing)
    End Sub

    Private Sub ASIndividualBirthPlace_Load(sender As Object, e As EventArgs) Handles Me.Load
        ASIndividualBirthPlace_Resize(sender, e)
    End Sub
    ''' <summary>
    ''' Public and also run on font changes. It positions the caption with the helper, lays out the
    ''' child, then widths. For example, with Width 400, ConPlaceAddress.Left 10 and LnkClear.Width
    ''' 40, the child becomes 389 wide and the link moves to 359; a checkbox at Left 3 becomes 351
    ''' wide.
    ''' </summary>
    Public Sub ASIndividualBirthPlace_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        Lanlevo_Sources_Functions.SetControlLocationToRightOfOtherControl(lblCaption, ChkIndividualBirthPlace, 2)
        'Set the child location parameters
        ConPlaceAddress.ASPlaceAddressControl_Resize(ConPlaceAddress, Nothing)
        'Resize the size of the children
        If Me.Width - (ConPlaceAddress.Left + 1) > 0 Then
            'Check in case the display is currently being reset
            ConPlaceAddress.Width = Me.Width - (ConPlaceAddress.Left + 1)
        End If
        If Me.Width - (LnkClear.Width + 1) > 0 Then
            'Check in case the display is currently being reset
            LnkClear.Left = Me.Width - (LnkClear.Width + 1)
        End If
        ChkIndividualBirthPlace.Width = LnkClear.Left - ChkIndividualBirthPlace.Left - 5
    End Sub

    Public Function HasPlaceorAddress() As Boolean
        'Multiple parts to this condition, if either place has text then the function returns true
        If ConPlaceAddress.TxtPlace.Text.Trim <> "" Or ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
            Return True
            'There is text in at least one address part
        End If
        Return False
        'No text in any of the address parts
    End Function

    Private Sub ChkIndividualBirthPlace_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ChkIndividualBirthPlace.KeyPress
        ' Both keyboard and mouse use of the checkbox ask frmMain to rebuild auto text, which is
        ' built through AutoTextProcess and its Checked test.
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub ChkIndividualBirthPlace_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles ChkIndividualBirthPlace.MouseClick
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub Control_GotFocus(sender As Object, e As EventArgs) Handles LnkClear.GotFocus
        ' Focus on the link or inside the child is reported with this control as sender, so
        ' listeners see the composite control rather than its parts.
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Private Sub ChildControl_GotFocus(sender As Object) Handles ConPlaceAddress.ControlGotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Public Sub SetColours()
        'Set enabled property to prevent cursoe moving and to stop information being editable
        LnkClear.Enabled = _Enabled
        ChkIndividualBirthPlace.Enabled = _Enabled
        ' The caption colour is skipped when no colour scheme is loaded, but the enabled states
        ' are still applied.
        If ColourSchemeCurrent IsNot Nothing Then
            If _Enabled Then
                lblCaption.ForeColor = ColourSchemeCurrent.ColourText
            Else
                lblCaption.ForeColor = ColourSchemeCurrent.ColourDisabled
            End If
        End If
        If ChkIndividualBirthPlace.Checked = True And _Enabled Then
            ConPlaceAddress.Enabled = True
        Else
            ConPlaceAddress.Enabled = False
        End If
    End Sub
End Class
