Public Class ASRefIDOther
    Private _IndexVisible As Boolean = False, _TypeVisible As Boolean = False

    'keyboard event
    Event KeyPressed()

    'get and set the other data
    Public Property Other() As String
        Get
            Return TxtOtherInformation.Text
        End Get
        Set(value As String)
            TxtOtherInformation.Text = value
        End Set
    End Property

    'get and set the ref
    Public Property Reference() As String
        Get
            Return TxtReference.Text
        End Get
        Set(value As String)
            TxtReference.Text = value
        End Set
    End Property

    'get and set the index
    Public Property Index() As String
        Get
            Return txtIndex.Text
        End Get
        Set(value As String)
            txtIndex.Text = value
        End Set
    End Property

    'get and set the type
    Public Property Type() As String
        Get
            ' A hidden sub-type always reads as empty, whatever text the combo box still holds,
            ' and a visible one is returned trimmed.
            If _TypeVisible Then
                Type = cmbType.Text.Trim
            Else
                Type = ""
            End If
        End Get
        Set(value As String)
            cmbType.Text = value
        End Set
    End Property

    'get and set the index visibility
    Public Property IndexVisible() As Boolean
        Get
            Return _IndexVisible
        End Get
        Set(value As Boolean)
            _IndexVisible = value

            'change label and text box visibility state
            lblIndex.Visible = value : txtIndex.Visible = value

            'format the space
            ASRefIDOther_Resize(Nothing, Nothing)
        End Set
    End Property

    'get and set the type visibility
    Public Property TypeVisible() As Boolean
        Get
            Return _TypeVisible
        End Get
        Set(value As Boolean)
            _TypeVisible = value

            'change label and text box visibility state
            lblType.Visible = value : cmbType.Visible = value

            'format the space
            ASRefIDOther_Resize(Nothing, Nothing)
        End Set
    End Property

    'get and set the type read only value
    Public Property TypeReadOnly() As Boolean
        Get
            ' Read-only here means the list-only style, so only listed entries can be chosen.
            Return cmbType.DropDownStyle = ComboBoxStyle.DropDownList
        End Get
        Set(value As Boolean)
            If value Then
                cmbType.DropDownStyle = ComboBoxStyle.DropDownList
            Else
                cmbType.DropDownStyle = ComboBoxStyle.DropDown
            End If
        End Set
    End Property

    'fill the type list from the given list
    Public Sub FillTypeList(ByVal ListName As String)
        If Not ListName = "" Then
            ' Clearing the items can wipe the combo text, so the typed value is kept and restored
            ' after the refill; an empty list name leaves the list untouched.
            Dim TempText As String = cmbType.Text
            cmbType.Items.Clear()
            Opt.ASListAddToControl(ListName, cmbType, False)
            If TempText <> "" Then cmbType.Text = TempText
        End If
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Adds an extended window style on top of the base class's parameters instead of
            ' replacing them, so the styles the base class sets are kept.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    'form load
    Private Sub ASRefIDOther_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'set the colours
        LoadColours()

        'clear the text boxes
        Clear()

        'format the space
        ASRefIDOther_Resize(Nothing, Nothing)
    End Sub

    'set the colour
    Public Sub LoadColours()
        If Not ColourSchemeCurrent Is Nothing Then
            BackColor = ColourSchemeCurrent.ColourPanel
        End If
    End Sub

    'clear the text boxes
    Public Sub Clear()

        'clear the ref and other data text boxes
        Reference = "" : Other = "" : Index = ""
    End Sub

    'focus reference
    Public Sub FocusReference()
        TxtReference.Focus()
    End Sub

    'focus other info
    Public Sub FocusOther()
        TxtOtherInformation.Focus()
    End Sub

    'focus index
    Public Sub FocusIndex()
        ' Does nothing while the index is hidden, so focus is never sent to an invisible box.
        If IndexVisible Then txtIndex.Focus()
    End Sub

    'make sure it is the correct size before and after a change in font
    Public Sub ASRefIDOther_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize, MyBase.FontChanged

        'set the left edge of the labels
        lblReference.Left = 2 : lblOther.Left = 2

        'adjust all the left locations
        SetControlLocationToRightOfOtherControl(TxtOtherInformation, lblOther, 2)
        SetControlLocationToRightOfOtherControl(TxtReference, lblReference, 2)

        ' The left positions above must be set first because these widths subtract them. For
        ' example, a width of 383 gives 383 * 0.6 - 5 = 224.8, minus a left of 73, which is about
        ' 152 pixels once rounded, so the index box shares about the right 40%.
        If _IndexVisible Then
            TxtOtherInformation.Width = Me.Width * 0.6 - 5 - TxtOtherInformation.Left
            SetControlLocationToRightOfOtherControl(lblIndex, TxtOtherInformation, 2)
            SetControlLocationToRightOfOtherControl(txtIndex, lblIndex, 2)
            SetControlSizeToRight(txtIndex, 2)
        Else
            SetControlSizeToRight(TxtOtherInformation, 2)
        End If

        If _TypeVisible Then
            TxtReference.Width = Me.Width * 0.6 - 5 - TxtReference.Left
            SetControlLocationToRightOfOtherControl(lblType, TxtReference, 2)
            SetControlLocationToRightOfOtherControl(cmbType, lblType, 2)
            SetControlSizeToRight(cmbType, 2)
        Else
            SetControlSizeToRight(TxtReference, 2)
        End If
    End Sub

    Private Sub Txt_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtReference.KeyUp, TxtOtherInformation.KeyUp, txtIndex.KeyUp, cmbType.KeyUp
        'raise the key even so we can link business rules and change the listbox contents
        RaiseEvent KeyPressed()
    End Sub

    ''' <summary>
    ''' A list selection raises the event with no key pressed, and typing in the combo box can raise
    ''' it twice, once here and once on key up.
    ''' </summary>
    Private Sub cmbType_TextChanged(sender As Object, e As EventArgs) Handles cmbType.TextChanged
        'raise the key even so we can link business rules and change the listbox contents
        RaiseEvent KeyPressed()
    End Sub

    ''' <summary>
    ''' Mono's ComboBox raises no TextChanged when an item of the drop-down list is chosen, only
    ''' SelectedIndexChanged, so there the rules are run from here.
    ''' </summary>
    Private Sub cmbType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbType.SelectedIndexChanged
        If RunningOnMono Then RaiseEvent KeyPressed()
    End Sub
End Class
