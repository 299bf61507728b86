Public Class frmPlacePicker

    ''' <summary>
    ''' The place whose addresses are listed. It is Nothing whenever the place list is rebuilt, so
    ''' address filters then list only the &lt;No Address&gt; entry.
    ''' </summary>
    Private PrevPlace As clsGEDCOMTree.GEDCOMPlaces = Nothing

    'Address passed in by the caller, applied once the place list has been displayed in Load
    Private _InitialAddress As String = ""

    'PlacePicker 
    Public ReadOnly Property Place
        Get
            'Returns the first part OK in the second, No Address if address has not been selected,
            'otherwise the address selected
            If lstPlace.SelectedItem Is Nothing Then
                Return ""
            Else
                Return lstPlace.SelectedItem.ToString
            End If
        End Get
    End Property
    Public ReadOnly Property Address
        Get
            'Returns the first part OK in the second, No Address if address has not been selected,
            'otherwise the address selected
            If lstPlace.SelectedItem Is Nothing Then
                Return ""
            ElseIf lstAddress.SelectedItem Is Nothing Then
                Return ""
            ElseIf lstAddress.SelectedItem = "<No Address>" Then
                Return ""
            Else
                Return lstAddress.SelectedItem.ToString
            End If
        End Get
    End Property

    Private _ChurchChecked As Boolean = False
    Private Property ChurchChecked As Boolean
        Get
            Return _ChurchChecked
        End Get
        Set(value As Boolean)
            _ChurchChecked = value
            ' The image shows the filter state: coloured when on, grey when off.
            If _ChurchChecked Then
                cmdChurchFlatButton.BackgroundImage = My.Resources.ASResources.smallchurch32x32
            Else
                cmdChurchFlatButton.BackgroundImage = My.Resources.ASResources.smallchurch32x32Grey
            End If
        End Set
    End Property

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' KeyPreview is on, so F1 reaches here whichever control has focus.
            ShowHelp("310", HelpNavigator.Topic, True)
        End If
    End Sub

    Private Sub frmPlacePicker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddDpiHandler(Me, "frmPlacePicker_Resize", "DpiChangedAfterParent", PanButtons)
        'Set all the controls to be visible to force them into the Instantiated list
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        'Set the labels to blank and the conditional checkboxes to their default
        'state
        lblAddressCount.Text = ""
        lblPlaceCount.Text = ""
        ' Changing Checked here raises CheckedChanged, which rebuilds the place list.
        chkPlaceContains.Checked = Opt.GetBooleanValue("PlacePickerPlaceContains", "00")
        chkAddressContains.Checked = Opt.GetBooleanValue("PlacePickerAddressContains", "00")

        'Set the colours 
        SetColours()

        'Set the font
        SetFormFont(Me, ASFont, False)

        'Set the icon
        SetIcon(Me)


        'Display the place list
        DisplayPlaceList()

        'Apply the caller's starting address to the filter and selection, if a place was preselected
        If PrevPlace IsNot Nothing AndAlso Not String.IsNullOrEmpty(_InitialAddress) Then
            txtAddress.Text = _InitialAddress
            If lstAddress.Items.Contains(_InitialAddress) Then lstAddress.SelectedItem = _InitialAddress
        End If

        'and set appearance settings
        frmPlacePicker_Resize(Nothing, Nothing)

    End Sub

    Public Shadows Function ShowDialog(InitialPlace As String, InitialAddress As String, Church As Boolean) As DialogResult
        'Allows participating forms to put an initial value into the place 
        'textboxes - that from which they started.
        ChurchChecked = Church
        ' Fills the place filter before Load; DisplayPlaceList then preselects an exact match.
        txtPlace.Text = InitialPlace
        _InitialAddress = InitialAddress
        Return MyBase.ShowDialog
    End Function

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        panPlace.BackColor = ColourSchemeCurrent.ColourPanel
        panAddress.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub


    Private Sub DisplayPlaceList()
        Dim SelectedPlace As clsGEDCOMTree.GEDCOMPlaces = Nothing
        ' Both sides are lower-cased, so matching ignores case; empty text matches every place.
        Dim upperplace As String = txtPlace.Text.ToLower

        lstPlace.Items.Clear()
        Dim GP As clsGEDCOMTree.GEDCOMPlaces
        For Each GP In GL.places.Values
            If (chkPlaceContains.Checked AndAlso GP.place.ToLower.Contains(upperplace)) _
               OrElse (Not chkPlaceContains.Checked AndAlso GP.place.ToLower.StartsWith(upperplace)) _
                        Then
                lstPlace.Items.Add(GP)
            End If
            ' Blank text never preselects; a place whose name equals the typed text exactly is
            ' reselected after the rebuild.
            If txtPlace.Text.Trim <> "" AndAlso GP.place = txtPlace.Text Then SelectedPlace = GP
        Next

        lblPlaceCount.Text = lstPlace.Items.Count &
                    " place" &
                    If(lstPlace.Items.Count <> 1, "s", "")
        ' Right-aligns the count with the list, so a list at Left 81 and Width 484 with a 50-wide
        ' label gives Left 515.
        lblPlaceCount.Left = lstPlace.Left + (lstPlace.Width - lblPlaceCount.Width)

        'Reset the address information on change of place selection or contents
        lstAddress.Items.Clear()
        PrevPlace = Nothing
        txtAddress.Text = ""

        'Re-select the originally selected place, if it is still in the list
        If SelectedPlace IsNot Nothing Then
            ' Reselecting raises SelectedIndexChanged, which only loads the addresses because
            ' PrevPlace was cleared above; if it were still this place, the handler would exit and
            ' leave the address list empty.
            lstPlace.SelectedItem = SelectedPlace
        End If


    End Sub

    Private Sub txtPlace_TextChanged(sender As Object, e As EventArgs) Handles txtPlace.TextChanged
        DisplayPlaceList()
    End Sub

    Private Sub lstPlace_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPlace.SelectedIndexChanged
        If lstPlace.SelectedItem Is Nothing Then
            If lstAddress.Items.Count > 0 Then
                'Reset the address information on change of place selection or contents
                lstAddress.Items.Clear()
                PrevPlace = Nothing
                txtAddress.Text = ""
            End If
            ' OK needs a place; the address stays optional.
            cmdOK.Enabled = False
            Exit Sub
        End If
        'If it is selected then a search has been initiated 
        If lstPlace.SelectedItem Is PrevPlace Then Exit Sub


        ' This pass filters on the old address text; clearing that text next raises TextChanged if
        ' it was not empty and, with PrevPlace now set, rebuilds the list unfiltered.
        DisplayAddressList(lstPlace.SelectedItem)

        'Reset the address information on change of place selection or contents
        txtAddress.Text = ""
        cmdOK.Enabled = True



    End Sub

    Private Sub DisplayAddressList(SelectedPlace As clsGEDCOMTree.GEDCOMPlaces)

        'Display the list of addresses
        lstAddress.Items.Clear()
        ' Always the first entry, even with no place; Address maps it back to an empty string.
        lstAddress.Items.Add("<No Address>")

        If SelectedPlace IsNot Nothing Then

            Dim upperaddress As String = txtAddress.Text.ToLower
            Dim GN As clsGEDCOMNode
            Dim addresstext As String

            'First create a sorted duplicate removal list
            Dim SortedList As New SortedSet(Of String)

            ' The set drops addresses whose text repeats across nodes and keeps them sorted; the
            ' church filter runs before the text filter.
            For Each GN In SelectedPlace.addressnodes
                addresstext = GL.GetAddressAsText(GN)

                ' filters on church addresses only if the button is flat (checked)
                If Not ChurchChecked Or (ChurchChecked AndAlso GL.IsChurchAddress(GN)) Then
                    SortedList.Add(addresstext)
                End If

            Next
            For Each item As String In SortedList
                'Then filter ready for display
                If (chkAddressContains.Checked And item.ToLower.Contains(upperaddress)) _
               Or (Not chkAddressContains.Checked And item.ToLower.StartsWith(upperaddress)) _
                        Then
                    lstAddress.Items.Add(item)
                End If

            Next

            ' The count excludes the <No Address> entry, so 4 items show "3 addresses".
            lblAddressCount.Text = (lstAddress.Items.Count - 1).ToString &     'Remember the No address entry
                    " address" &
                    If(lstAddress.Items.Count - 1 <> 1, "es", "")

            lblAddressCount.Left = lstAddress.Left + (lstAddress.Width - lblAddressCount.Width)

            'Save the previous place so that the search is not inadvertently performed
            'twice in succession
            PrevPlace = SelectedPlace

        End If

    End Sub

    Private Sub txtAddress_TextChanged(sender As Object, e As EventArgs) Handles txtAddress.TextChanged
        DisplayAddressList(PrevPlace)
    End Sub

    Private Sub chkPlaceContains_CheckedChanged(sender As Object, e As EventArgs) Handles chkPlaceContains.CheckedChanged
        DisplayPlaceList()
    End Sub

    Private Sub chkAddressContains_CheckedChanged(sender As Object, e As EventArgs) Handles chkAddressContains.CheckedChanged
        DisplayAddressList(PrevPlace)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Filter choices are stored only on OK; Cancel leaves the saved values unchanged.
        Opt.SetBooleanValue("PlacePickerPlaceContains", chkPlaceContains.Checked, "00", True, True)
        Opt.SetBooleanValue("PlacePickerAddressContains", chkAddressContains.Checked, "00", True, True)
        DialogResult = DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdChurchFlatButton_Click(sender As Object, e As EventArgs) Handles cmdChurchFlatButton.Click
        ChurchChecked = Not ChurchChecked
        DisplayAddressList(PrevPlace)
    End Sub

    Private Sub frmPlacePicker_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseClick
        Exit Sub

    End Sub

    ''' <summary>
    ''' Also runs on a DPI change and from Load, to keep the buttons centred.
    ''' </summary>
    Private Sub frmPlacePicker_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        'This can be called as an event
        'Resize all components on the form as necessary
        'Lower half
        SetControlLocationCentreAlignedHorizontal(PanButtons)

    End Sub

    Private Sub frmPlacePicker_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MoveFormToCentre(Me, Owner)
    End Sub

End Class
