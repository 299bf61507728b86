' Provides a user control that pairs a place text box with an address combo box. On each
' qualifying key release the place typed so far is matched with GL.PlacesFindBestMatch, and the
' rest of the match is inserted as selected text. When the place box loses focus, a place that
' matches exactly fills the combo with that place's addresses, filtered to church addresses when
' the church button is visible and checked. Text that matches nothing is registered with
' GL.PlaceAddTemporary instead. The returnedplace field carries the last match from KeyUp to
' LostFocus, and ExternalDisplayAddressList, NeedToUpdateAddressList and the church toggle all
' rerun the LostFocus logic to rebuild the list. Every text change in either field tells frmMain
' to refresh the source title decision and the auto text.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml.Serialization

Public Class ASPlaceAddressControl
    Public Event ControlGotFocus(ByVal sender As Object)
    Public Event ControlLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Last place found by autocomplete; KeyUp resets it to Nothing before each new lookup, and
    ''' LostFocus uses it to decide between listing addresses and registering a temporary place.
    ''' </summary>
    Private returnedplace As clsGEDCOMTree.GEDCOMPlaces
    ''' <summary>
    ''' Set in KeyDown when a keystroke was already handled there (a typed character accepted into
    ''' the suggestion, or a navigation or delete key over a selection), so that KeyUp neither
    ''' searches again nor raises KeyPressed.
    ''' </summary>
    Private IgnoreKeyUpHandler As Boolean
    Private LastKeyDownPos As Integer = -2
    Private _IndentedFields As Boolean = False
    Public Event KeyPressed()
    ''' <summary>
    ''' Set by other code to ask for a deferred refresh; the next GotFocus of either field clears it
    ''' and reloads the address list.
    ''' </summary>
    Public NeedToUpdateAddressList As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard so a nested call to DisplayAddresseslst while one is running does nothing.
    ''' </summary>
    Private _InDisplayAddressList As Boolean = False
    Private _ChurchChecked As Boolean = True
    Private _Enabled As Boolean = True
    ''' <summary>
    ''' Does not disable the child controls itself; SetColours makes the place box read-only,
    ''' enables or disables the edit and picker buttons, and recolours the labels.
    ''' </summary>
    Public Property Enabled As Boolean
        Get
            Return _Enabled
        End Get
        Set(value As Boolean)
            _Enabled = value
            SetColours()
        End Set
    End Property
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Composited painting double-buffers the control and its children, which reduces
            ' flicker when the edit button is shown and hidden on mouse movement.
            cp.ExStyle = cp.ExStyle Or &H2000000
            ' WS_EX_COMPOSITED
            Return cp
        End Get
    End Property
    Public Property IndentedFields() As Boolean
        Get
            Return _IndentedFields
        End Get
        Set(ByVal Value As Boolean)
            _IndentedFields = Value
        End Set
    End Property
    Public Property ChurchOnlyButton() As Boolean
        Get
            Return cmdChurchFlatButton.Visible
        End Get
        Set(value As Boolean)
            ' Showing the button restores the stored church-only preference; hiding it forces the
            ' filter off so that DisplayAddresseslst lists every address.
            If value Then
                cmdChurchFlatButton.Visible = True
                ChurchChecked = Opt.GetBooleanValue("AddressControlChurchOnly", "00")
            Else
                cmdChurchFlatButton.Visible = False
                ChurchChecked = False
            End If
        End Set
    End Property
    Public Property ChurchChecked() As Boolean
        Get
            Return _ChurchChecked
        End Get
        Set(ByVal Value As Boolean)
            ' Only swaps the button image; saving the preference and reloading the list are done
            ' by chkChurch_CheckedChanged.
            _ChurchChecked = Value
            If _ChurchChecked Then
                cmdChurchFlatButton.BackgroundImage = My.Resources.ASResources.smallchurch32x32
            Else
                cmdChurchFlatButton.BackgroundImage = My.Resources.ASResources.smallchurch32x32Grey
            End If
        End Set
    End Property
    ''' <summary>
    ''' Default property taking parameters. Source-template fields get the raw combo text with its
    ''' line breaks; otherwise line breaks become commas, and the result is passed to
    ''' PlaceAddressTidy unless FULL is set.
    ''' </summary>
    Default Public ReadOnly Property AutoTextAddress(ByVal SourceTemplateField As Boolean, Optional ByVal FULL As Boolean = False) As String
        Get
            Dim returnstring As String
            returnstring = CombAddresses.Text
            If SourceTemplateField = False Then
                returnstring = returnstring.Replace(NewLineChar, ",")
                If FULL = False Then
                    Lanlevo_Sources_Functions.PlaceAddressTidy(returnstring)
                End If
            End If
            Return returnstring
        End Get
    End Property
    Public ReadOnly Property AutoTextPlace(ByVal SourceTemplateField As Boolean, Optional ByVal Full As Boolean = False) As String
        Get
            Dim returnstring As String
            returnstring = TxtPlace.Text
            ' Tidying also needs the AutoTextPlaceTidy option; template or FULL requests always
            ' get the raw text.
            If SourceTemplateField = False And Full = False Then
                If Opt.GetBooleanValue("AutoTextPlaceTidy", "00") Then
                    Lanlevo_Sources_Functions.PlaceAddressTidy(returnstring)
                End If
            End If
            Return returnstring
        End Get
    End Property
    Public ReadOnly Property ChurchOnlyChecked() As Boolean
        Get
            Return _ChurchChecked
        End Get
    End Property
    Public Function HasBeenEdited() As Boolean
        Try
            ' Whitespace-only text counts as not edited; any exception while reading the text also
            ' yields False.
            If TxtPlace.Text.Trim.Length > 0 Then
                Return True
            ElseIf CombAddresses.Text.Trim.Length > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Sub TxtPlaceHandler_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPlace.KeyDown
        ' Only character keys record the caret; Back, Shift, Tab, arrows, Delete and Ctrl/Alt
        ' chords are left out, matching the key filter in KeyUp.
        If e.KeyCode <> Keys.Back And e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.Tab And
            e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Delete _
            And e.Modifiers <> Keys.Control And e.Modifiers <> Keys.ControlKey And e.Modifiers <> Keys.Alt Then

            LastKeyDownPos = sender.selectionstart
        End If
        ' Cleared on every key down, so the flag only describes the current keystroke.
        IgnoreKeyUpHandler = False
        ' A selection here is normally the autocompleted tail inserted by KeyUp.
        If sender.SelectionLength >= 1 Then
            If e.KeyCode <> Keys.Back And e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.Tab And
                e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Delete _
                And e.Modifiers <> Keys.Control And e.Modifiers <> Keys.ControlKey And e.Modifiers <> Keys.Alt Then
                Dim keycharvalue As Char = Lanlevo_Sources_Functions.GetKeyCharFromKeyCode(e)
                ' If the typed character equals the first character of the suggestion, the key is
                ' swallowed and the selection shrinks by one, which accepts that character.
                ' Example: text "London" with "ndon" selected (length 4) and "n" typed gives
                ' SelectionStart = 6 - 4 + 1 = 3 and length 3, so "don" stays selected. This
                ' assumes the selection runs to the end of the text.
                If sender.SelectedText.ToString.Substring(0, 1) = keycharvalue Then
                    Dim saveselectionbeforeremove As Integer = sender.SelectionLength
                    e.SuppressKeyPress = True
                    sender.SelectionStart = Len(sender.Text) - saveselectionbeforeremove + 1
                    sender.SelectionLength = saveselectionbeforeremove - 1
                    IgnoreKeyUpHandler = True
                End If
            Else
                ' A navigation or delete key over a selection is left to the text box, and KeyUp
                ' is told to stay silent.
                IgnoreKeyUpHandler = True
            End If
        End If
    End Sub
    Public Sub TxtPlaceHandler_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPlace.KeyUp
        LastKeyDownPos = -2
        Dim placebefore As String
        Dim placecaretposition As Integer
        placebefore = sender.text
        placecaretposition = sender.selectionstart
        ' Non-character keys skip the lookup but still raise KeyPressed (the ElseIf branch) unless
        ' KeyDown marked the keystroke as handled.
        If IgnoreKeyUpHandler = False And e.KeyCode <> Keys.Back And e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.Tab And
                                                      e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Delete _
                                                      And e.Modifiers <> Keys.Control And e.Modifiers <> Keys.ControlKey _
                                                      And e.Modifiers <> Keys.Alt Then
            returnedplace = Nothing
            If placebefore <> "" Then
                ' An empty box is never searched, so returnedplace stays Nothing.
                returnedplace = GL.PlacesFindBestMatch(placebefore)
            End If
            If Not returnedplace Is Nothing Then
                ' Keeps what the user typed up to the caret and appends the rest of the match.
                ' Example: "lon" with the caret at 3 and match "London" gives "lon" + "don". The
                ' typed prefix keeps its case, and "don" (6 - 3 = 3 characters) is left selected
                ' so further typing replaces it.
                sender.Text = sender.text.ToString.Substring(0, sender.selectionstart) & returnedplace.place.Substring(sender.selectionstart)
                sender.SelectionStart = placecaretposition
                sender.SelectionLength = Len(returnedplace.place) - placecaretposition
            End If
            RaiseEvent KeyPressed()
        ElseIf IgnoreKeyUpHandler = False Then
            RaiseEvent KeyPressed()
        End If
    End Sub
    Public Sub TxtPlace_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlace.LostFocus
        ' Fixes the case only when the selected suggestion still runs to the end of the text and
        ' the text equals the match apart from case. Example: "london" with "don" selected becomes
        ' "London".
        If returnedplace IsNot Nothing And sender.Text.Trim <> "" _
            AndAlso (sender.SelectionLength > 0 _
            And sender.SelectionStart + sender.SelectionLength = sender.Text.Length) _
            AndAlso (returnedplace.place <> sender.Text.Trim _
            And returnedplace.place.ToLower = sender.Text.Trim.ToLower) Then
            sender.Text = returnedplace.place
        End If
        sender.Text = sender.Text.Trim
        ' With a match, addresses are listed only when the text now equals the matched place
        ' exactly; any other text clears the list.
        If returnedplace IsNot Nothing Then
            If sender Is TxtPlace Then
                If returnedplace.place = sender.Text Then
                    DisplayAddresseslst(returnedplace)
                Else
                    CombAddresses.Items.Clear()
                End If
            End If
        Else
            If sender.Text <> "" Then
                If sender Is TxtPlace Then
                    CombAddresses.Items.Clear()
                End If
                ' Text with no match is registered with GL.PlaceAddTemporary.
                GL.PlaceAddTemporary(sender.Text)
            End If
        End If
        RaiseEvent ControlLostFocus(Me, e)
    End Sub
    ''' <summary>
    ''' Matches the current text again and runs the lost-focus logic without a real focus change;
    ''' this also raises ControlLostFocus, with Nothing as its EventArgs.
    ''' </summary>
    Public Sub ExternalDisplayAddressList()
        If TxtPlace.Text <> "" Then
            returnedplace = GL.PlacesFindBestMatch(TxtPlace.Text)
        End If
        TxtPlace_LostFocus(TxtPlace, Nothing)
    End Sub
    Private Sub DisplayAddresseslst(ByVal chosenplace As clsGEDCOMTree.GEDCOMPlaces)
        ' SortedSet drops duplicate address strings and orders the list with the default string
        ' comparer before it is added to the combo.
        Dim addresslistcurrent As SortedSet(Of String)
        If _InDisplayAddressList = False Then
            _InDisplayAddressList = True
            CombAddresses.Items.Clear()
            addresslistcurrent = New SortedSet(Of String)
            If Not chosenplace Is Nothing Then
                For Each subindv As clsGEDCOMNode In chosenplace.addressnodes
                    Dim strAddress As String = GL.GetAddressAsText(subindv)
                    ' The church filter applies only when the button is visible and checked;
                    ' otherwise every address node of the place is listed.
                    If cmdChurchFlatButton.Visible = False Or _ChurchChecked = False Then
                        addresslistcurrent.Add(strAddress)
                    Else
                        If GL.IsChurchAddress(subindv) Then
                            addresslistcurrent.Add(strAddress)
                        End If
                    End If
                Next
                CombAddresses.Items.AddRange(addresslistcurrent.ToArray)
            End If
            _InDisplayAddressList = False
        End If
    End Sub
    ''' <summary>
    ''' Runs only when the place box has text. For each of frmMain's other place/address controls
    ''' that exists and is not this one, copies that control's address across when its place text is
    ''' the same.
    ''' </summary>
    Private Sub AddExtraTemporaryAddresses()
        If TxtPlace.Text <> "" Then
            If frmMain.ConPlaceAddress IsNot Nothing Then
                If Not Me Is frmMain.ConPlaceAddress Then
                    AddExtraTemporaryAddressFromControl(frmMain.ConPlaceAddress)
                End If
            End If
            If frmMain.ConIndividualResidence IsNot Nothing Then
                If Not Me Is frmMain.ConIndividualResidence.ConPlaceAddress Then
                    AddExtraTemporaryAddressFromControl(frmMain.ConIndividualResidence.ConPlaceAddress)
                End If
            End If
            If frmMain.ConIndividualBirthPlace IsNot Nothing Then
                If Not Me Is frmMain.ConIndividualBirthPlace.ConPlaceAddress Then
                    AddExtraTemporaryAddressFromControl(frmMain.ConIndividualBirthPlace.ConPlaceAddress)
                End If
            End If
            If frmMain.ConIndividualDeathPlace IsNot Nothing Then
                If Not Me Is frmMain.ConIndividualDeathPlace.ConPlaceAddress Then
                    AddExtraTemporaryAddressFromControl(frmMain.ConIndividualDeathPlace.ConPlaceAddress)
                End If
            End If
            If frmMain.ConFatherResidence IsNot Nothing Then
                If Not Me Is frmMain.ConFatherResidence.ConPlaceAddress Then
                    AddExtraTemporaryAddressFromControl(frmMain.ConFatherResidence.ConPlaceAddress)
                End If
            End If
            If frmMain.ConMotherResidence IsNot Nothing Then
                If Not Me Is frmMain.ConMotherResidence.ConPlaceAddress Then
                    AddExtraTemporaryAddressFromControl(frmMain.ConMotherResidence.ConPlaceAddress)
                End If
            End If
            If frmMain.ConSpouseResidence IsNot Nothing Then
                If Not Me Is frmMain.ConSpouseResidence.ConPlaceAddress Then
                    AddExtraTemporaryAddressFromControl(frmMain.ConSpouseResidence.ConPlaceAddress)
                End If
            End If
            If frmMain.ConSpouseBirthPlace IsNot Nothing Then
                If Not Me Is frmMain.ConSpouseBirthPlace.ConPlaceAddress Then
                    AddExtraTemporaryAddressFromControl(frmMain.ConSpouseBirthPlace.ConPlaceAddress)
                End If
            End If
            If Not frmMain.ConInformant Is Nothing Then
                If Not Me Is frmMain.ConInformant.conInformantPlace.ConPlaceAddress Then
                    AddExtraTemporaryAddressFromControl(frmMain.ConInformant.conInformantPlace.ConPlaceAddress)
                End If
            End If
        End If
    End Sub
    Private Sub AddExtraTemporaryAddressFromControl(ByVal OtherControl As ASPlaceAddressControl)
        ' Requires the place text to match exactly, including case; blank addresses and addresses
        ' already in the list are skipped.
        If TxtPlace.Text = OtherControl.TxtPlace.Text Then
            If OtherControl.CombAddresses.Text.Trim <> "" Then
                If Not CombAddresses.Items.Contains(OtherControl.CombAddresses.Text) Then
                    CombAddresses.Items.Add(OtherControl.CombAddresses.Text)
                End If
            End If
        End If
    End Sub
    Private Sub CombAddresses_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CombAddresses.GotFocus
        ' Combo autocomplete is turned off whenever the combo gains focus.
        CombAddresses.AutoCompleteMode = AutoCompleteMode.None
        DisplayCmdAddressEdit()
        If NeedToUpdateAddressList Then
            NeedToUpdateAddressList = False
            ExternalDisplayAddressList()
        End If
        RaiseEvent ControlGotFocus(Me)
    End Sub
    Private Sub CombAddresses_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CombAddresses.KeyUp
        RaiseEvent KeyPressed()
    End Sub
    Private Sub CombAddresses_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CombAddresses.MouseEnter
        DisplayCmdAddressEdit()
    End Sub
    Private Sub CombAddresses_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CombAddresses.MouseHover

    End Sub
    Private Sub CombAddresses_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CombAddresses.MouseLeave
        HideCmdAddressEdit()
    End Sub
    Private Sub CombAddresses_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CombAddresses.MouseMove
        DisplayCmdAddressEdit()
    End Sub
    Private Sub CombAddresses_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CombAddresses.SelectedIndexChanged
        ' Requires focus and a real selection, so changes made while the combo is not focused, or
        ' that leave nothing selected, do not raise KeyPressed.
        If CombAddresses.Focused And CombAddresses.SelectedIndex > -1 Then
            RaiseEvent KeyPressed()
        End If
        HideCmdAddressEdit()
    End Sub
    Private Sub CombAddresses_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CombAddresses.TextChanged
        ' Runs on every change, including text set in code by autocomplete, the picker or the
        ' address editor.
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
        HideCmdAddressEdit()
    End Sub
    Private Sub TxtPlace_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlace.TextChanged
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub
    Private Sub chkChurch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stores the preference only while the button is visible and the stored value differs,
        ' then reruns the lost-focus logic to rebuild the list under the new filter.
        If cmdChurchFlatButton.Visible AndAlso Opt.GetBooleanValue("AddressControlChurchOnly", "00") <> _ChurchChecked Then
            Opt.SetBooleanValue("AddressControlChurchOnly", _ChurchChecked, "00", True, True)
        End If
        TxtPlace_LostFocus(TxtPlace, Nothing)
    End Sub
    Private Sub ASPlaceAddressControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Skipped in the designer so that options are not read at design time.
        If Not DesignMode Then
            If Not Me.DesignMode Then
                If cmdChurchFlatButton.Visible Then
                    ChurchChecked = Opt.GetBooleanValue("AddressControlChurchOnly", "00")
                End If
                SetColours()
            End If
        End If
    End Sub
    Private Sub ASPlaceAddressControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' The edit button is invisible until needed and then receives no MouseEnter, so the
        ' control's own mouse movement checks, in screen coordinates, whether the cursor is over
        ' the button's area and shows it.
        If Me.RectangleToScreen(New Rectangle(cmdAddressEditFlatButton.Location, cmdAddressEditFlatButton.Size)).Contains(Control.MousePosition) Then
            DisplayCmdAddressEdit()
        End If
    End Sub
    Public Sub ASPlaceAddressControl_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize, MyBase.FontChanged
        ' Positions are set before sizes: each field is placed after its label, its right-hand
        ' buttons are anchored, and the field is then stretched to just before the nearest button.
        ' Font changes run the same layout.
        Lanlevo_Sources_Functions.SetControlLocationToRightOfOtherControl(TxtPlace, lblPlace, 3)
        Lanlevo_Sources_Functions.SetControlLocationRightAligned(cmdPlacePickerFlatButton, 2)
        Lanlevo_Sources_Functions.SetControlSizeToRightBeforeOtherControl(TxtPlace, cmdPlacePickerFlatButton, 2)
        Lanlevo_Sources_Functions.SetControlLocationToRightOfOtherControl(CombAddresses, lblAddress, 3)
        Lanlevo_Sources_Functions.SetControlLocationRightAligned(cmdChurchFlatButton, 5)
        Lanlevo_Sources_Functions.SetControlLocationToLeftOfOtherControl(cmdAddressEditFlatButton, cmdChurchFlatButton, 2)
        Lanlevo_Sources_Functions.SetControlSizeToRightBeforeOtherControl(CombAddresses, cmdAddressEditFlatButton, 2)
    End Sub
    Private Sub DisplayCmdAddressEdit()
        If Not cmdAddressEditFlatButton.Visible Then
            ' With the AddressMultiline option the button is offered always; otherwise only when
            ' the selected address contains a line break.
            If Opt.GetBooleanValue("AddressMultiline", "00") Then
                cmdAddressEditFlatButton.Visible = True
            Else
                If CombAddresses.Items.Count > 0 AndAlso CombAddresses.SelectedItem IsNot Nothing AndAlso CombAddresses.SelectedItem.ToString.Contains(NewLineChar) Then
                    cmdAddressEditFlatButton.Visible = True
                End If
            End If
        End If
    End Sub
    Private Sub HideCmdAddressEdit()
        ' Called when the mouse leaves the combo or the button, when the combo text changes, and
        ' when the selection changes.
        cmdAddressEditFlatButton.Visible = False
    End Sub
    Private Sub cmdAddressEdit_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddressEditFlatButton.MouseEnter
        DisplayCmdAddressEdit()
    End Sub
    Private Sub cmdAddressEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddressEditFlatButton.MouseLeave
        HideCmdAddressEdit()
    End Sub
    Private Sub cmdAddressEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddressEditFlatButton.Click
        ' The modal address editor is bracketed by the image-viewer checks. Its text is written
        ' back only on OK, and the form is disposed either way.
        Lanlevo_Sources_Functions.ImageViewerOnTopCheckBefore()
        Dim result As DialogResult = frmAddressEdit.ShowDialog(Me.ParentForm, CombAddresses.Text)
        Lanlevo_Sources_Functions.ImageViewerOnTopCheckAfter()
        If result = DialogResult.OK Then
            CombAddresses.Text = frmAddressEdit.ReturnString
        End If
        frmAddressEdit.Dispose()
    End Sub
    Private Sub TxtPlace_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlace.GotFocus
        If NeedToUpdateAddressList Then
            NeedToUpdateAddressList = False
            ExternalDisplayAddressList()
        End If
        RaiseEvent ControlGotFocus(Me)
    End Sub
    ''' <summary>
    ''' Detect keypress on TxtPlace        
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TxtPlace_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtPlace.KeyPress
        ' A typed character in the place box raises KeyPressed here and again in KeyUp unless
        ' KeyDown marked the keystroke as handled.
        RaiseEvent KeyPressed()
    End Sub
    Private Sub cmdAddressEditFlatButton_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddressEditFlatButton.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub
    Private Sub cmdPlacePicker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlacePickerFlatButton.Click
        Dim placepicker As New frmPlacePicker
        Lanlevo_Sources_Functions.ChangeStartUpPositionIfNecessary(placepicker, Me.ParentForm)
        placepicker.Owner = Me.ParentForm
        Lanlevo_Sources_Functions.ImageViewerOnTopCheckBefore()
        ' Passes the church filter as on only when the button is visible and checked. On OK both
        ' fields take the picker's values and KeyPressed is raised.
        Dim tw As DialogResult = placepicker.ShowDialog(TxtPlace.Text,
                     CombAddresses.Text, cmdChurchFlatButton.Visible And ChurchChecked)
        Lanlevo_Sources_Functions.ImageViewerOnTopCheckAfter()
        If tw = DialogResult.OK Then
            TxtPlace.Text = placepicker.Place
            CombAddresses.Text = placepicker.Address
            RaiseEvent KeyPressed()
        End If
        placepicker.Dispose()
    End Sub
    Private Sub cmdChurchFlatButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdChurchFlatButton.Click
        ' Toggles the state, then saves it and rebuilds the list through chkChurch_CheckedChanged.
        ChurchChecked = Not ChurchChecked
        chkChurch_CheckedChanged(sender, e)
    End Sub
    Public Sub SetColours()
        TxtPlace.ReadOnly = Not _Enabled
        cmdAddressEditFlatButton.Enabled = _Enabled
        cmdPlacePickerFlatButton.Enabled = _Enabled
        ' Without a current colour scheme the labels keep their colours, but the read-only and
        ' button states are still applied.
        If Not ColourSchemeCurrent Is Nothing Then
            If _Enabled Then
                lblPlace.ForeColor = ColourSchemeCurrent.ColourText
                lblAddress.ForeColor = ColourSchemeCurrent.ColourText
            Else
                lblPlace.ForeColor = ColourSchemeCurrent.ColourDisabled
                lblAddress.ForeColor = ColourSchemeCurrent.ColourDisabled
            End If
        End If
    End Sub

    Private Sub CombAddresses_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CombAddresses.KeyPress
        ' Lets listeners react to typing in the address combo as well as to key releases.
        RaiseEvent KeyPressed()
    End Sub
End Class
