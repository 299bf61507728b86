' Lets the user pick a place that has address nodes, gather several of its address texts into a
' merge list, and rename every matching address node to one target text. DisplayPlaceList fills
' lstPlace from GL.places. Selecting a place runs DisplayAddressList, which filters that place's
' distinct addresses by search text, match mode and the church toggle, and leaves out entries
' already in lstMerge. cmdMerge_Click changes node values in memory and records each old value in
' UndoList. OK writes the file through SaveData, and FormClosing restores the recorded values if
' the user leaves without saving.
Option Explicit On

Public Class frmAddressMerge

    ''' <summary>
    ''' Place whose addresses lstAddress currently shows; the filter handlers pass it back to
    ''' DisplayAddressList, and it is reset to Nothing whenever the place list is rebuilt.
    ''' </summary>
    Private PrevPlace As clsGEDCOMTree.GEDCOMPlaces = Nothing
    ''' <summary>
    ''' Set only after a successful write in cmdOK_Click, so that FormClosing skips the undo prompt.
    ''' </summary>
    Private Saved As Boolean = False

    ''' <summary>
    ''' Holds one entry per node changed by a merge, paired with its value before that change; a
    ''' non-empty list means there are unsaved in-memory changes.
    ''' </summary>
    Private UndoList As New List(Of (GEDCOMNode As clsGEDCOMNode, Value As String))

    Private _ChurchChecked As Boolean = False

    ''' <summary>
    ''' Besides storing the flag, the setter swaps the button image so the toggle state is visible;
    ''' DisplayAddressList reads the flag to keep only addresses that GL.IsChurchAddress accepts.
    ''' </summary>
    Private Property ChurchChecked() As Boolean
        Get
            Return _ChurchChecked
        End Get
        Set(ByVal value As Boolean)
            _ChurchChecked = value
            If _ChurchChecked Then
                cmdChurchFlatButton.BackgroundImage = My.Resources.ASResources.smallchurch32x32
            Else
                cmdChurchFlatButton.BackgroundImage = My.Resources.ASResources.smallchurch32x32Grey
            End If
        End Set
    End Property

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Trap F1 key
        If e.KeyCode = Keys.F1 Then
            ' Show Help
            ShowHelp("320", HelpNavigator.Topic, True)
        End If
    End Sub

    ''' <summary>
    ''' Gives the selected place's text, or an empty string when nothing is selected.
    ''' </summary>
    Public ReadOnly Property Place As Object
        Get
            If lstPlace.SelectedItem Is Nothing Then Return ""
            Return lstPlace.SelectedItem.ToString
        End Get
    End Property

    ''' <summary>
    ''' Empty when either list has no selection or the "&lt;No Address&gt;" entry is selected;
    ''' otherwise the selected address text.
    ''' </summary>
    Public ReadOnly Property Address As Object
        Get
            If lstPlace.SelectedItem Is Nothing Then Return ""
            If lstAddress.SelectedItem Is Nothing Then Return ""
            If lstAddress.SelectedItem = "<No Address>" Then Return ""
            Return lstAddress.SelectedItem.ToString
        End Get
    End Property

    Private Sub frmAddressMerge_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call SetAllControlsVisibleAndRecord(Me)
        Call SetAllControlsInvisibleAgain(Me)
        lblAddressCount.Text = ""
        lblPlaceCount.Text = ""
        ChurchChecked = False
        ' The address filter starts in contains mode.
        chkAddressContains.Checked = True
        Call SetColours()
        Call SetFormFont(Me, ASFont, False)
        Call SetIcon(Me)
        Call DisplayPlaceList()
        Call frmAddressMerge_Resize(Nothing, Nothing)
        ' Nothing can be added or merged until an address is chosen, so every merge button starts
        ' disabled.
        DisableMergeButtons()
    End Sub

    Private Sub DisableMergeButtons()
        cmdAdd.Enabled = False
        cmdRemove.Enabled = False
        cmdSet.Enabled = False
        cmdMerge.Enabled = False
        cmdClear.Enabled = False
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        panPlace.BackColor = ColourSchemeCurrent.ColourPanel
        panAddress.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub DisplayPlaceList()
        Dim SearchText As String = txtPlace.Text.ToLower
        lstPlace.Items.Clear()
        For Each Place As clsGEDCOMTree.GEDCOMPlaces In GL.places.Values
            ' Only places with at least one address node are listed, and matching ignores case. An
            ' empty search matches everything, because Contains and StartsWith both succeed on "".
            ' Example: "ham" matches "Birmingham" in contains mode but not in starts-with mode.
            If Place.addressnodes.Count > 0 And ((chkPlaceContains.Checked AndAlso Place.place.ToLower.Contains(SearchText)) _
               OrElse (Not chkPlaceContains.Checked AndAlso Place.place.ToLower.StartsWith(SearchText))) Then
                lstPlace.Items.Add(Place)
            End If
        Next

        ' Gives "1 place with address" or "3 places with address"; the next line right-aligns the
        ' label with the list.
        lblPlaceCount.Text = lstPlace.Items.Count & " place" & If(lstPlace.Items.Count <> 1, "s", "") & " with address"
        lblPlaceCount.Left = lstPlace.Left + (lstPlace.Width - lblPlaceCount.Width)

        lstAddress.Items.Clear()
        ' The rebuilt list has no place selected, so the merge list of the old place goes too.
        Call ClearMerge()
        PrevPlace = Nothing
        txtAddress.Text = ""

    End Sub

    Private Sub txtPlace_TextChanged(sender As Object, e As EventArgs) Handles txtPlace.TextChanged
        DisplayPlaceList()
    End Sub

    Private Sub lstPlace_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPlace.SelectedIndexChanged
        ' With no place selected, the address list is emptied and OK is disabled.
        If lstPlace.SelectedItem Is Nothing Then
            If lstAddress.Items.Count > 0 Then
                lstAddress.Items.Clear()
                PrevPlace = Nothing
                txtAddress.Text = ""
            End If
            cmdOK.Enabled = False
        Else
            ' Reselecting the same place keeps the merge list; a different place clears it,
            ' because merge entries are matched against the selected place's nodes.
            If lstPlace.SelectedItem IsNot PrevPlace Then
                Call ClearMerge()
                Call DisplayAddressList(CType(lstPlace.SelectedItem, clsGEDCOMTree.GEDCOMPlaces))
                ' DisplayAddressList has just set PrevPlace, so if the old search text was
                ' non-empty, clearing it fires TextChanged and rebuilds the list unfiltered.
                txtAddress.Text = ""
                cmdOK.Enabled = True
            End If
        End If
    End Sub

    Private Sub ClearMerge()
        txtMergeAddress.Text = ""
        lstMerge.Items.Clear()
        DisableMergeButtons()
    End Sub

    Private Sub DisplayAddressList(SelectedPlace As clsGEDCOMTree.GEDCOMPlaces)
        lstAddress.Items.Clear()

        If SelectedPlace IsNot Nothing Then

            Dim SearchText As String = txtAddress.Text.ToLower
            ' A SortedSet collapses identical texts from several nodes, so each distinct address
            ' appears once, in sorted order.
            Dim AddressList As New SortedSet(Of String)
            Dim AddressText As String
            For Each AddressNode As clsGEDCOMNode In SelectedPlace.addressnodes
                AddressText = GL.GetAddressAsText(AddressNode)
                If Not ChurchChecked Or (ChurchChecked AndAlso GL.IsChurchAddress(AddressNode)) Then
                    AddressList.Add(AddressText)
                End If
            Next
            For Each Address As String In AddressList
                If (chkAddressContains.Checked And Address.ToLower.Contains(SearchText)) Or (Not chkAddressContains.Checked And Address.ToLower.StartsWith(SearchText)) Then
                    ' Addresses already in the merge list stay hidden, so they cannot be added
                    ' twice.
                    If Not lstMerge.Items.Contains(Address) Then
                        lstAddress.Items.Add(Address)
                    End If
                End If
            Next
            lblAddressCount.Text = lstAddress.Items.Count & " address" & If(lstAddress.Items.Count <> 1, "es", "")
            lblAddressCount.Left = lstAddress.Left + (lstAddress.Width - lblAddressCount.Width)

            ' Only updated for a real place; a Nothing argument leaves the list empty and
            ' PrevPlace unchanged.
            PrevPlace = SelectedPlace

        End If


    End Sub

    Private Sub txtAddress_TextChanged(sender As Object, e As EventArgs) Handles txtAddress.TextChanged
        DisplayAddressList(PrevPlace)
    End Sub

    Private Sub chkPlaceContains_CheckedChanged(sender As Object, e As EventArgs) Handles chkPlaceContains.CheckedChanged
        Call DisplayPlaceList()
    End Sub

    Private Sub chkAddressContains_CheckedChanged(sender As Object, e As EventArgs) Handles chkAddressContains.CheckedChanged
        DisplayAddressList(PrevPlace)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' AndAlso skips SaveData when no merge has been made, so OK then does nothing and the
        ' dialog stays open.
        If UndoList.Count > 0 AndAlso SaveData() Then
            ' Saved must be set before DialogResult and Close (Mono starts closing when
            ' DialogResult is set) so that FormClosing does not offer to undo changes that were
            ' just written.
            Saved = True
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Backs up the file, then writes the whole tree. Returns False if the backup or the write
    ''' fails while the file still exists, so the dialog stays open. If the write fails and the file
    ''' no longer exists, the application ends.
    ''' </summary>
    Private Function SaveData() As Boolean

        ' Backup the original GEDCOM file if we haven't done so already
        If BackupFile(CurrentGEDCOMFilePath) Then
            ' Write out the GEDCOM file immediately
            If Not GL.WriteFile(CurrentGEDCOMFilePath, Me) Then
                If FileIO.FileSystem.FileExists(CurrentGEDCOMFilePath) Then
                    'If GEDCOM file didn't write, stay on screen
                    Return False
                Else
                    ' Serious problem - no file!
                    ASMessageBox("The file could not be created and the original file no longer exists. This is a serious error. This address changes will be lost.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, Nothing)
                    End
                End If
            Else
                ' File written successfully
                ASLog.SetMainLogInfo("19", CurrentGEDCOMFilePath)
                ' The log is persisted only after a successful write, then cleared so its entries
                ' are not saved again.
                ASLog.SaveToXML()
                ASLog.Clear()
            End If
        Else
            ' BackupFile has shown why. Nothing was written, so the dialog stays open.
            Return False
        End If

        Return True

    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult closes the modal dialog, so FormClosing still runs and may offer to
        ' undo unsaved merges.
        Me.DialogResult = DialogResult.Cancel

    End Sub


    Private Sub cmdChurchFlatButton_Click(sender As Object, e As EventArgs) Handles cmdChurchFlatButton.Click
        ChurchChecked = Not ChurchChecked
        DisplayAddressList(PrevPlace)

    End Sub

    Private Sub frmAddressMerge_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseClick
    End Sub

    Private Sub frmAddressMerge_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        SetControlLocationCentreAlignedHorizontal(PanButtons)
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        If lstAddress.SelectedItem IsNot Nothing Then
            ' Moves the selected address from the address list to the merge list; the first
            ' address added becomes the default target.
            Dim SelectedAddress As String = CType(lstAddress.SelectedItem, String)
            lstMerge.Items.Add(SelectedAddress)
            lstAddress.Items.Remove(lstAddress.SelectedItem)
            If txtMergeAddress.Text = "" Then
                txtMergeAddress.Text = SelectedAddress
            End If
            cmdClear.Enabled = True

            EnableDisableMergeButton()
        End If
    End Sub

    Private Sub lstAddress_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAddress.SelectedIndexChanged
        If lstAddress.SelectedItem Is Nothing Then
            cmdAdd.Enabled = False
        Else
            cmdAdd.Enabled = True
        End If
    End Sub

    Private Sub lstAddress_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstAddress.MouseDoubleClick
        ' Only a double-click on an actual item adds it; clicking the empty area below the items
        ' is ignored.
        If lstAddress.IndexFromPoint(e.Location) <> ListBox.NoMatches Then
            cmdAdd_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub cmdSet_Click(sender As Object, e As EventArgs) Handles cmdSet.Click
        If lstMerge.SelectedItem IsNot Nothing Then
            txtMergeAddress.Text = CType(lstMerge.SelectedItem, String)
            EnableDisableMergeButton()
        End If
    End Sub

    Private Sub lstMerge_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMerge.SelectedIndexChanged
        If lstMerge.SelectedItem Is Nothing Then
            cmdRemove.Enabled = False
        Else
            cmdRemove.Enabled = True
        End If
        ' Set and Remove both need a selected merge entry.
        cmdSet.Enabled = cmdRemove.Enabled

    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        If lstMerge.SelectedItem IsNot Nothing Then
            ' Removing the current target clears it. The redisplay below returns the removed
            ' address to the address list if it passes the filters, and the first remaining entry
            ' becomes the new target.
            If txtMergeAddress.Text = lstMerge.SelectedItem Then
                txtMergeAddress.Text = ""
            End If
            lstMerge.Items.Remove(lstMerge.SelectedItem)
            DisplayAddressList(CType(lstPlace.SelectedItem, clsGEDCOMTree.GEDCOMPlaces))
            If txtMergeAddress.Text = "" And lstMerge.Items.Count > 0 Then
                txtMergeAddress.Text = CType(lstMerge.Items(0), String)
            End If

            If lstMerge.Items.Count > 0 Then
                cmdClear.Enabled = True
            Else
                cmdClear.Enabled = False
            End If

            EnableDisableMergeButton()
        End If
    End Sub

    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        ClearMerge()
        DisplayAddressList(CType(lstPlace.SelectedItem, clsGEDCOMTree.GEDCOMPlaces))
        Call DisableMergeButtons()
    End Sub

    ''' <summary>
    ''' Enables Merge only if the target is non-blank and the merge would change something.
    ''' Examples: list {"High St"} with target "High St" stays disabled; target "High Street"
    ''' enables it; list {"A","B"} with target "A" enables it.
    ''' </summary>
    Private Sub EnableDisableMergeButton()
        Dim TextBoxFilled As Boolean = False
        If txtMergeAddress.Text.Trim <> "" Then
            If lstMerge.Items.Count = 1 AndAlso lstMerge.Items(0) <> txtMergeAddress.Text.Trim Then
                TextBoxFilled = True
            ElseIf lstMerge.Items.Count > 1 Then
                TextBoxFilled = True
            End If
        End If
        cmdMerge.Enabled = TextBoxFilled

    End Sub

    Private Sub cmdMerge_Click(sender As Object, e As EventArgs) Handles cmdMerge.Click
        Dim SelectedMergeAddress As String
        Dim MessageText As String
        Dim Changes As Integer
        If lstMerge.Items.Count > 0 Then
            SelectedMergeAddress = txtMergeAddress.Text.Trim
            MessageText = "Are you sure you want to rename "
            If lstMerge.Items.Count = 1 Then
                MessageText &= "the address '" & lstMerge.Items(0) & "' to '" & SelectedMergeAddress & "'?"
            Else
                MessageText &= "these " & lstMerge.Items.Count & " addresses to '" & SelectedMergeAddress & "'?"
            End If
            If ASMessageBox(MessageText, "A.S. - Confirm Address Merge", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing) = DialogResult.OK Then
                ' Do the merge
                Changes = 0
                ' Each address node of the place whose non-empty value equals a merge entry gets
                ' its old value pushed to UndoList and then takes the target. Changes counts
                ' nodes, not distinct texts: three "High St" nodes plus one "High Street" node,
                ' with both texts in the list, give 4.
                For Each GEDCOMNode As clsGEDCOMNode In CType(lstPlace.SelectedItem, clsGEDCOMTree.GEDCOMPlaces).addressnodes
                    If GEDCOMNode.value <> "" AndAlso lstMerge.Items.Contains(GEDCOMNode.value) Then
                        UndoList.Add((GEDCOMNode, GEDCOMNode.value))
                        GEDCOMNode.value = SelectedMergeAddress
                        Changes += 1
                    End If
                Next
                ' Add log entry
                MessageText = "Modified " & Changes & " address" & If(Changes <> 1, "es", "") & " for facts with place '" & CType(lstPlace.SelectedItem, clsGEDCOMTree.GEDCOMPlaces).place & "' to '" & SelectedMergeAddress & "'"
                ' This log entry reaches the XML only if the changes are saved; the undo path in
                ' FormClosing clears it.
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asAddressEdit, "", clsLog.EntryTypesEnum.asAddressEdit, MessageText)

                ' Clears the merge list and rebuilds the address list, which now shows the renamed
                ' addresses under the target text.
                cmdClear_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub frmAddressMerge_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing with merges that have not been saved asks first. Yes restores every recorded
        ' value, newest first so a node merged twice gets its original value back, and clears the
        ' log. No keeps the dialog open.
        If Not Saved AndAlso UndoList.Count > 0 Then
            If ASMessageBox("There are unsaved changes. Are you sure you want to leave this screen without saving them?", "A.S. - Confirm cancellation", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Yes Then
                For Each UndoItem In Enumerable.Reverse(UndoList)
                    UndoItem.GEDCOMNode.value = UndoItem.Value
                Next
                ASLog.Clear()
            Else
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp("320", HelpNavigator.Topic, True)
    End Sub

    ''' <summary>
    ''' Editing the target text re-evaluates whether Merge is possible.
    ''' </summary>
    Private Sub txtMergeAddress_TextChanged(sender As Object, e As EventArgs) Handles txtMergeAddress.TextChanged
        EnableDisableMergeButton()
    End Sub

    Private Sub frmAddressMerge_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Centred on the main form once shown, after layout and font changes have sized it.
        MoveFormToCentre(Me, frmMain)
    End Sub
End Class
