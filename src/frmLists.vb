' Lets the user browse, create, edit, duplicate and delete the option lists held in Opt.ASList,
' one list at a time. Picking a record in cmbList copies its title, description, sort flag and
' items into the editing controls. Item edits are written into lstListItems as the user types, and
' nothing reaches the record until cmdSave copies the controls back, or adds a new record to both
' Opt.ASList and the combo. CurrentItemIndex, CurrentListIndex and ListEdited are shared by nearly
' every handler. IgnoreSelect and IgnoreChange are raised around code-driven selection and text
' changes so the event handlers do not treat them as user actions.
#Region " OptionsLists "

Option Explicit On

Imports System.ComponentModel
Imports AncestralSources.Lanlevo_Sources_Functions

Public Class frmLists

    ''' <summary>
    ''' Set around code-driven selection changes in lstListItems and cmbList so their
    ''' SelectedIndexChanged handlers return without validating or reloading anything.
    ''' </summary>
    Private IgnoreSelect As Boolean = False
    ''' <summary>
    ''' Set only while ClearMain blanks the title and description, so clearing them does not mark
    ''' the list as edited.
    ''' </summary>
    Private IgnoreChange As Boolean = False
    ''' <summary>
    ''' Index in lstListItems of the item being edited, or -1 for none. SaveChange validates this
    ''' item, and the up/down handlers move it.
    ''' </summary>
    Private CurrentItemIndex As Integer = -1
    Private OriginalValue As String = ""
    ''' <summary>
    ''' Combo index of the list loaded in the editor, or -1 for a new unsaved list. It restores the
    ''' combo when the user refuses to discard changes, and it tells the title/description handlers
    ''' what to compare against.
    ''' </summary>
    Private CurrentListIndex As Integer = -1
    ''' <summary>
    ''' True once items, title or description change after a load or save. It triggers the "lose
    ''' changes" prompts in New, list switching and closing.
    ''' </summary>
    Private ListEdited As Boolean
    Private Images As New ImageList

#Region " Form "

    Private Sub frmLists_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Passes handler names and controls to AddDpiHandler for the DpiChangedAfterParent event,
        ' covering the panel centring and the four flat-button images.
        AddDpiHandler(Me, "PanBottom_Resize", "DpiChangedAfterParent", PanBottom)
        AddDpiHandler(Me, "Button_ScaleImage", "DpiChangedAfterParent", cmdUpFlatButton, cmdDownFlatButton, cmdAddFlatButton, cmdRemoveFlatButton)

        ' ***Form Control***
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        ' ******

        SetColours()
        SetFormFont(Me, ASFont, False)

        SetIcon(Me)

        ' Starts with the editor hidden and Save/Cancel/Delete disabled until a list is picked or
        ' New is clicked.
        ClearMain(False)
        DisplayLists()

        ' Called directly to centre the button panel for the starting size; later size changes
        ' arrive through the Handles clause.
        PanBottom_Resize(Nothing, Nothing)

        ' scale the buttons images for the current DPI, only happens once.
        Button_ScaleImage(cmdDownFlatButton, Nothing)
        Button_ScaleImage(cmdAddFlatButton, Nothing)
        Button_ScaleImage(cmdRemoveFlatButton, Nothing)
        Button_ScaleImage(cmdUpFlatButton, Nothing)

    End Sub

    Private Sub Frm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.F1) Then
            ShowHelp("300", HelpNavigator.Topic, True)
        End If
    End Sub

    Private Sub SetColours()
        BackColor = ColourSchemeCurrent.ColourForm
        panTop.BackColor = ColourSchemeCurrent.ColourPanel
        panMain.BackColor = ColourSchemeCurrent.ColourPanel
        PanBottom.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

#End Region ' Form

#Region " Display "

    ''' <summary>
    ''' Adds the record objects themselves, not their titles. Later code casts SelectedItem straight
    ''' back to clsOptions.ASListRecord and compares by reference, and in-place edits to a record
    ''' are also edits to the same object in Opt.ASList.
    ''' </summary>
    Private Sub DisplayLists()

        ' Enter records in combo box
        For Each Item As clsOptions.ASListRecord In Opt.ASList
            cmbList.Items.Add(Item)
        Next

    End Sub

    ''' <summary>
    ''' Resets the editor to an empty state. Enable decides whether the panel and the
    ''' Save/Cancel/Delete buttons are usable. It also clears ListEdited, so callers must ask about
    ''' unsaved changes before calling it. Duplicate is always disabled here and re-enabled only
    ''' when a stored list is loaded or saved.
    ''' </summary>
    Private Sub ClearMain(ByVal Enable As Boolean)

        CurrentItemIndex = -1

        IgnoreChange = True
        txtListTitle.Text = ""
        txtListDescription.Text = ""
        IgnoreChange = False

        lstListItems.Items.Clear()
        txtItem.Text = ""

        panMain.Visible = Enable
        cmdSave.Enabled = Enable
        cmdCancel.Enabled = Enable
        cmdDelete.Enabled = Enable

        cmdRemoveFlatButton.Visible = False

        ListEdited = False
        OriginalValue = ""

        cmdDuplicate.Enabled = False

    End Sub

#End Region ' Display

#Region " Edit "

    ''' <summary>
    ''' Validates any item being edited, confirms discarding unsaved edits, then prepares an empty
    ''' new list. If the user cancels, the previous combo selection is restored under IgnoreSelect
    ''' so the list is not reloaded.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNew.Click

        ' Proceeds when no item is being edited, or when the edited item passes SaveChange.
        ' AndAlso ensures SaveChange runs only when CurrentItemIndex is above -1. The same guard
        ' starts Add and Save.
        If ((CurrentItemIndex > -1 AndAlso SaveChange()) Or (CurrentItemIndex = -1)) Then

            If (ListEdited) Then
                Dim mb As DialogResult = ASMessageBox("Are you sure you want to lose changes made to this list?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing)
                If (mb = Windows.Forms.DialogResult.Cancel) Then
                    IgnoreSelect = True
                    cmbList.SelectedIndex = CurrentListIndex
                    IgnoreSelect = False
                    Exit Sub
                End If
            End If

            ' Unlocks the title and description, which a previously loaded system list may have
            ' left read-only.
            txtListTitle.Enabled = True
            txtListDescription.Enabled = True
            txtListTitle.ReadOnly = False
            txtListDescription.ReadOnly = False

            ' -1 marks the editor as holding a new list. Clearing the combo selection below also
            ' gives cmbList.SelectedIndex = -1, which is how cmdSave decides to create a record.
            CurrentListIndex = -1
            ListEdited = False

            chkSorted.Checked = True

            ' The combo handler ignores a Nothing selection, so this does not reload anything.
            cmbList.SelectedItem = Nothing

            ClearMain(True)

            txtListTitle.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Inserts a "&lt;New Item&gt;" placeholder and starts editing it. With sorting off and an item
    ''' selected, it goes just after that item; otherwise it is appended. Example: unsorted, 5
    ''' items, index 2 selected gives InsertAt 3; sorted gives InsertAt 5. SaveChange rejects the
    ''' placeholder text, so the user must rename it before moving on.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddFlatButton.Click

        If ((CurrentItemIndex > -1 AndAlso SaveChange()) Or (CurrentItemIndex = -1)) Then

            Dim InsertAt As Integer = lstListItems.Items.Count
            If Not chkSorted.Checked And lstListItems.SelectedIndex >= 0 Then
                InsertAt = lstListItems.SelectedIndex + 1
            End If

            ' Sorting is switched off so the placeholder lands at InsertAt. When sorting is
            ' checked, SortItems moves the item into order as its text is typed.
            lstListItems.Sorted = False
            lstListItems.Items.Insert(InsertAt, "<New Item>")
            CurrentItemIndex = InsertAt
            OriginalValue = ""
            ' Selected under IgnoreSelect so the selection handler does not run SaveChange.
            ' DisplayItemToEdit loads the item here instead.
            IgnoreSelect = True
            lstListItems.SelectedIndex = InsertAt
            IgnoreSelect = False

            DisplayItemToEdit()

            cmdSave.Enabled = True
            cmdDelete.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Copies the selected item into txtItem and selects all its text so typing replaces it. The
    ''' TextChanged this raises does nothing because the text matches the list item.
    ''' </summary>
    Private Sub DisplayItemToEdit()

        txtItem.Enabled = True
        txtItem.Text = lstListItems.SelectedItem.ToString
        txtItem.Focus()
        txtItem.SelectionStart = 0
        txtItem.SelectionLength = txtItem.Text.Length

        cmdRemoveFlatButton.Visible = True

        EnableDisableUpDown()

    End Sub

    ''' <summary>
    ''' Up is shown only when the item is not first, and Down only when it is not last. Example: 3
    ''' items with index 2 selected shows Up and hides Down. Both stay hidden while sorted, because
    ''' the sort decides the order.
    ''' </summary>
    Private Sub EnableDisableUpDown()

        If Not chkSorted.Checked Then
            cmdUpFlatButton.Visible = lstListItems.SelectedIndex > 0
            cmdDownFlatButton.Visible = lstListItems.SelectedIndex >= 0 AndAlso lstListItems.SelectedIndex < lstListItems.Items.Count - 1
        Else
            cmdUpFlatButton.Visible = False
            cmdDownFlatButton.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Before switching to the clicked item, the previously edited item is validated. If that
    ''' fails, SaveChange has already reselected the old item, so the editor stays on it.
    ''' </summary>
    Private Sub lstListItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstListItems.SelectedIndexChanged

        If Not IgnoreSelect Then

            If (lstListItems.SelectedItem IsNot Nothing) Then
                If ((CurrentItemIndex > -1 AndAlso SaveChange()) Or (CurrentItemIndex = -1)) Then
                    DisplayItemToEdit()
                    CurrentItemIndex = lstListItems.SelectedIndex
                    OriginalValue = CStr(lstListItems.SelectedItem)

                End If
                cmdSave.Enabled = True

            Else
                txtItem.Text = ""
                txtItem.Enabled = False
                cmdRemoveFlatButton.Visible = False
                CurrentItemIndex = -1
                EnableDisableUpDown()
                OriginalValue = ""
            End If

        End If
    End Sub

    ''' <summary>
    ''' When sorting is turned on, the list box reorders itself. CurrentItemIndex is then re-read so
    ''' it still points at the selected item. When it is turned off, the current order becomes the
    ''' starting point for manual moves.
    ''' </summary>
    Private Sub chkSorted_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSorted.CheckedChanged

        cmdUpFlatButton.Visible = Not chkSorted.Checked
        cmdDownFlatButton.Visible = Not chkSorted.Checked

        If chkSorted.Checked Then
            IgnoreSelect = True
            lstListItems.Sorted = True
            CurrentItemIndex = lstListItems.SelectedIndex
            IgnoreSelect = False
        Else
            lstListItems.Sorted = False
        End If

        EnableDisableUpDown()
    End Sub

    ''' <summary>
    ''' CurrentItemIndex is reset before the removal so any selection change it raises does not try
    ''' to validate the removed item.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRemoveFlatButton.Click

        If lstListItems.SelectedItem IsNot Nothing Then
            CurrentItemIndex = -1
            OriginalValue = ""
            lstListItems.Items.RemoveAt(lstListItems.SelectedIndex)
            ListEdited = True
            cmdDuplicate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Moves the current item up one place by removing it and reinserting it. It needs
    ''' CurrentItemIndex &gt; 0, which the button's visibility and SortItems both ensure. Example:
    ''' index 3 is removed, reinserted at 2 and selected at 2. IgnoreSelect keeps the selection
    ''' handler from validating during the move.
    ''' </summary>
    Private Sub cmdUpFlatButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUpFlatButton.Click
        IgnoreSelect = True

        Dim Temp As String = CStr(lstListItems.Items(CurrentItemIndex))
        lstListItems.Items.RemoveAt(CurrentItemIndex)
        CurrentItemIndex -= 1
        lstListItems.Items.Insert(CurrentItemIndex, Temp)

        lstListItems.SelectedIndex = CurrentItemIndex

        IgnoreSelect = False

        EnableDisableUpDown()
    End Sub

    ''' <summary>
    ''' Mirror of the up move. It needs CurrentItemIndex below Items.Count - 1. Example: index 1 of
    ''' 4 moves to 2.
    ''' </summary>
    Private Sub cmdDownFlatButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDownFlatButton.Click
        IgnoreSelect = True

        Dim Temp As String = CStr(lstListItems.Items(CurrentItemIndex))
        lstListItems.Items.RemoveAt(CurrentItemIndex)
        CurrentItemIndex += 1
        lstListItems.Items.Insert(CurrentItemIndex, Temp)

        lstListItems.SelectedIndex = CurrentItemIndex

        IgnoreSelect = False

        EnableDisableUpDown()
    End Sub

    ''' <summary>
    ''' Writes each edit, trimmed, back into the selected list item, so the list always shows the
    ''' text being typed.
    ''' </summary>
    Private Sub txtItem_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtItem.TextChanged
        If (lstListItems.SelectedItem IsNot Nothing AndAlso _
            lstListItems.SelectedItem.ToString <> txtItem.Text) Then

            ' update the select item to display the contents of the textbox (part of editing).
            IgnoreSelect = True
            lstListItems.Items(lstListItems.SelectedIndex) = txtItem.Text.Trim
            IgnoreSelect = False

            ' call the sort function if the list needs to be sorted.
            If (chkSorted.Checked) Then
                SortItems()
            End If

            ListEdited = True
            cmdDuplicate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Repositions the edited item, assuming the rest of the list is already in order. It bubbles
    ''' the item up while it is less than its predecessor, otherwise down while it is greater than
    ''' its successor. Each up/down call updates CurrentItemIndex, which moves the loop along.
    ''' Example: "Apple","Zed","Date" with index 1 edited: not less than "Apple", greater than
    ''' "Date", so it moves to index 2.
    ''' </summary>
    Private Sub SortItems()

        ' With nothing selected, switching Sorted on then off sorts the whole list once and leaves
        ' manual insertion possible.
        If (lstListItems.SelectedItem Is Nothing) Then ' unselect everything only then sort.
            lstListItems.Sorted = True
            lstListItems.Sorted = False
            Exit Sub
        End If

        ' locate where the item should go, use current location as a startup for the search.
        Dim Sorted As Boolean = False

        While (CurrentItemIndex > 0 AndAlso lstListItems.Items(CurrentItemIndex) < lstListItems.Items(CurrentItemIndex - 1))
            cmdUpFlatButton_Click(Nothing, Nothing)
            Sorted = True
        End While
        If (Not Sorted) Then
            While (CurrentItemIndex < lstListItems.Items.Count - 1 AndAlso lstListItems.Items(CurrentItemIndex) > lstListItems.Items(CurrentItemIndex + 1))
                cmdDownFlatButton_Click(Nothing, Nothing)
                Sorted = True
            End While
        End If

    End Sub

    ''' <summary>
    ''' Only validates the item at CurrentItemIndex; its text has already been written by
    ''' txtItem_TextChanged. On failure it reselects that item under IgnoreSelect and returns False,
    ''' so the caller stays on it.
    ''' </summary>
    Private Function SaveChange() As Boolean
        ' Can return false in 2 instances:
        '  (1) The value is empty.
        '  (2) The value is already in the list.

        SaveChange = True

        ' is the value empty?
        If (txtItem.Text.Trim.Length = 0 Or txtItem.Text = "<New Item>") Then

            IgnoreSelect = True
            lstListItems.SelectedIndex = CurrentItemIndex
            IgnoreSelect = False
            ASMessageBox("You must enter an item name.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
            SaveChange = False

        Else ' is the value already in the list?

            ' Compares every other entry for exact equality with the edited entry, skipping the
            ' entry itself.
            For i As Integer = 0 To lstListItems.Items.Count - 1
                If (Not (i = CurrentItemIndex) And lstListItems.Items(i) = lstListItems.Items(CurrentItemIndex)) Then
                    IgnoreSelect = True
                    lstListItems.SelectedIndex = CurrentItemIndex
                    IgnoreSelect = False
                    ASMessageBox("You can't have two identical items in the list.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
                    SaveChange = False
                End If
            Next

        End If

    End Function

    ''' <summary>
    ''' Example: PanBottom 501 wide and panButton 300 gives 100.5, which CInt rounds to even, giving
    ''' Left = 100.
    ''' </summary>
    Private Sub PanBottom_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles PanBottom.Resize
        ' Best because anchored doesn't centre
        panButton.Left = CInt((PanBottom.Width - panButton.Width) / 2)
    End Sub

    ''' <summary>
    ''' After validating the edited item and the title, the list is written into a record. A title
    ''' clash is tested case-insensitively against every other combo record. The selected record is
    ''' skipped by reference, so an existing list can keep its own name. Unique becomes True when a
    ''' clash is found, and that blocks the save.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        ' Save the changes made in the list and add it to Opt.ASList

        If ((CurrentItemIndex > -1 AndAlso SaveChange()) Or (CurrentItemIndex = -1)) Then

            ' check for no title entered by user
            If (txtListTitle.Text.Length = 0) Then
                ASMessageBox("You must enter a name for this list.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
                txtListTitle.Focus()
                Exit Sub
            End If

            ' check for no unique list title
            Dim Unique As Boolean = False
            For Each TempList As clsOptions.ASListRecord In cmbList.Items
                If (TempList.Title.ToLower = txtListTitle.Text.Trim.ToLower AndAlso cmbList.SelectedItem IsNot TempList) Then
                    Unique = True
                    ASMessageBox("The list name specified is not unique and therefore needs to be changed.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
                    txtListTitle.Focus()
                End If
            Next

            ' save the data
            If Not Unique Then

                ' get or add the list record (in the combobox) and its data
                ListEdited = False

                Dim CurrentList As clsOptions.ASListRecord
                If (cmbList.SelectedIndex = -1) Then
                    CurrentList = New clsOptions.ASListRecord
                Else
                    ' An existing record is edited in place, and its items are rebuilt from the
                    ' list box in displayed order.
                    CurrentList = CType(cmbList.SelectedItem, clsOptions.ASListRecord)
                    CurrentList.Item.Clear()
                    cmdDuplicate.Enabled = True
                End If

                CurrentList.Title = txtListTitle.Text()
                CurrentList.Description = txtListDescription.Text()
                CurrentList.Sort = chkSorted.Checked
                CurrentList.Save = True ' Always save the lists

                ' enter list data
                For Each Item As String In lstListItems.Items
                    CurrentList.Item.Add(Item)
                Next

                ' A new record joins both Opt.ASList and the combo. It is selected under
                ' IgnoreSelect so the editor is not reloaded, and CurrentListIndex then points at
                ' it.
                If (cmbList.SelectedItem Is Nothing) Then
                    Opt.ASList.Add(CurrentList)
                    cmbList.Items.Add(CurrentList)
                    IgnoreSelect = True
                    cmbList.SelectedItem = CurrentList
                    IgnoreSelect = False
                    CurrentListIndex = cmbList.SelectedIndex
                End If

            End If

        End If

    End Sub

#End Region ' Edit

#Region " Action "

    ''' <summary>
    ''' Loads the chosen record into the editor, unless the change is code-driven or the selection
    ''' was cleared. Unsaved edits are confirmed first, and Cancel restores the previous index.
    ''' </summary>
    Private Sub cmbList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbList.SelectedIndexChanged

        If Not IgnoreSelect AndAlso cmbList.SelectedItem IsNot Nothing Then

            If ListEdited Then
                Dim mb As DialogResult = ASMessageBox("Are you sure you want to lose changes made to this list?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing)
                If (mb = Windows.Forms.DialogResult.Cancel) Then
                    IgnoreSelect = True
                    cmbList.SelectedIndex = CurrentListIndex
                    IgnoreSelect = False
                    Exit Sub
                Else
                    ListEdited = False
                End If
            End If

            ClearMain(True)

            Dim CurrentList As clsOptions.ASListRecord = CType(cmbList.SelectedItem, clsOptions.ASListRecord)

            ' Set before the title and description are filled in, so their TextChanged handlers
            ' compare against this record, find no difference and leave ListEdited False.
            CurrentListIndex = cmbList.SelectedIndex

            lstListItems.Items.Clear()
            CurrentItemIndex = -1

            txtListTitle.Text = CurrentList.Title
            txtListDescription.Text = CurrentList.Description
            ' Applied before items are added, so a sorted list box orders them as they arrive.
            chkSorted.Checked = CurrentList.Sort

            For Each Item As String In CurrentList.Item
                lstListItems.Items.Add(Item)
            Next

            'Lock for editing if a system list
            txtListTitle.ReadOnly = CurrentList.System
            txtListDescription.ReadOnly = CurrentList.System
            cmdDelete.Enabled = Not CurrentList.System
            cmdDuplicate.Enabled = True

            CurrentList = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Drops the editor contents without prompting. The combo handler ignores the cleared
    ''' selection.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ClearMain(False)
        cmbList.SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' Marks an edit when a new list gets a non-empty title, or when a stored list's title differs
    ''' from its record. Typing the saved title back does not clear the flag.
    ''' </summary>
    Private Sub txtListTitle_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtListTitle.TextChanged
        If Not IgnoreChange Then
            If (CurrentListIndex = -1 And txtListTitle.Text <> "" Or _
                CurrentListIndex <> -1 AndAlso CType(cmbList.SelectedItem, clsOptions.ASListRecord).Title <> txtListTitle.Text) Then
                ListEdited = True
                cmdDuplicate.Enabled = False
            End If
        End If
    End Sub

    Private Sub txtListDescription_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtListDescription.TextChanged
        If Not IgnoreChange Then
            If (CurrentListIndex = -1 And txtListDescription.Text <> "" Or _
                CurrentListIndex <> -1 AndAlso CType(cmbList.SelectedItem, clsOptions.ASListRecord).Description <> txtListDescription.Text) Then
                ListEdited = True
                cmdDuplicate.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new list that has not been edited is not deleted. A new edited list is only cleared after
    ''' confirmation. A stored list is removed from both Opt.ASList and the combo, and the combo
    ''' handler ignores the cleared selection this leaves.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click

        If ((CurrentListIndex = -1 And ListEdited) Or Not (CurrentListIndex = -1)) AndAlso _
            ASMessageBox("Are you sure you want to delete this list?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = Windows.Forms.DialogResult.OK Then

            If (CurrentListIndex = -1) Then
                ClearMain(False)
            Else
                Dim SelList As clsOptions.ASListRecord = CType(cmbList.SelectedItem, clsOptions.ASListRecord)
                Opt.ASList.Remove(SelList)
                cmbList.Items.Remove(SelList)
                SelList = Nothing
                ClearMain(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a free name: "Title - Copy", then "Title - Copy (2)", "(3)" and so on. Example: with
    ''' "Places - Copy" taken, the result is "Places - Copy (2)". The copy is added to Opt.ASList at
    ''' once, without Save. Selecting it runs the combo handler, which loads it into the editor.
    ''' </summary>
    Private Sub cmdDuplicate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDuplicate.Click
        If (cmbList.SelectedItem IsNot Nothing) Then
            Dim OldList As clsOptions.ASListRecord = CType(cmbList.SelectedItem, clsOptions.ASListRecord)
            Dim UniqueName As String = OldList.Title & " - Copy"
            Dim NameIndex As Integer = 2
            While (Opt.ASListExists(UniqueName))
                UniqueName = OldList.Title & " - Copy" & " (" & NameIndex.ToString & ")"
                NameIndex += 1
            End While
            Dim NewList As New clsOptions.ASListRecord(UniqueName, "Duplicate of: " & OldList.Description, OldList.Item.ToArray, OldList.Sort, False)
            Opt.ASList.Add(NewList)
            cmbList.Items.Add(NewList)
            cmbList.SelectedItem = NewList
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

#End Region ' Action

    ''' <summary>
    ''' Cancelling the prompt sets e.Cancel, so the form stays open with the edits intact.
    ''' </summary>
    Private Sub frmLists_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        If (ListEdited) Then
            Dim mb As DialogResult = ASMessageBox("Are you sure you want to lose changes made to this list?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing)
            If (mb = Windows.Forms.DialogResult.Cancel) Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmLists_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        MoveFormToCentre(Me, frmMain)
    End Sub

    ''' <summary>
    ''' Picks the source image by the sender's control name, so one routine serves all four flat
    ''' buttons. It always scales from the resource image, not from the button's current image.
    ''' </summary>
    Private Sub Button_ScaleImage(ByVal sender As Object, ByVal e As EventArgs)
        ' Select the image to scale.

        Dim ImageToScale As System.Drawing.Image = Nothing
        Select Case sender.Name
            Case "cmdDownFlatButton"
                ImageToScale = My.Resources.ASResources.listmovedown
            Case "cmdUpFlatButton"
                ImageToScale = My.Resources.ASResources.listmoveup
            Case "cmdRemoveFlatButton"
                ImageToScale = My.Resources.ASResources.listremove
            Case "cmdAddFlatButton"
                ImageToScale = My.Resources.ASResources.listadd
        End Select

        CType(sender, clsExtendedButton).Image = UpdateImageForCurrentDpi(ImageToScale, Me)

    End Sub

End Class

#End Region
