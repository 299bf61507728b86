''' <summary>
''' Edits, in a modal dialog, the item list for one census column: ShowDialog copies the owner
''' form's list into lstListItems, OK copies the edited list back, and Cancel leaves the owner's
''' list unchanged. Selecting an entry loads its item text, note title and key into txtItem,
''' txtTitle and ddlKeys, and CurrentListItem records which entry is open so that each text change
''' is written straight back through SaveItem. Before the selection moves, an item is added or the
''' form is confirmed, SaveItemChange validates the open entry and clears CurrentListItem, and a
''' failure cancels that action. Items can also be merged in from columns of the same type in other
''' censuses held in CensusSettings, skipping items already present.
''' </summary>
Public Class frmCensusCreatorItems

    ''' <summary>
    ''' One entry of the copy-from combo box, pointing at a census and the index of a column within
    ''' its Columns list.
    ''' </summary>
    Private Structure strucDDLCopyFrom
        Dim CensusRecord As clsCensus
        Dim ColumnNumber As Integer
        ''' <summary>
        ''' Builds the combo text from the country, year, column short title and item count, for
        ''' example a census with 5 items in that column ends in " [5 items]".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return CensusRecord.Country & " " & CensusRecord.Year & ":" & CensusRecord.Columns(ColumnNumber).ShortTitle & " [" & CensusRecord.Columns(ColumnNumber).ItemList.Count.ToString & " items]"
        End Function
    End Structure
    Dim ItemsCopy As List(Of strucCensusColumns.strucColumnItemList)
    ''' <summary>
    ''' True while the note title should follow the item text as it is typed; set when a loaded
    ''' entry's item and title are equal, and cleared once the user types in the title box.
    ''' </summary>
    Dim ItemAndTitleMatch As Boolean = True
    ''' <summary>
    ''' Count of coming SelectedIndexChanged events to skip, so that list changes made by code are
    ''' not handled as user clicks; each skipped event decrements it by one.
    ''' </summary>
    Dim IgnoreListClick As Integer = 0
    ''' <summary>
    ''' Index of the entry currently loaded into the text boxes, or -1 when none is open or its
    ''' edits have already been saved.
    ''' </summary>
    Dim CurrentListItem As Integer = -1
    ''' <summary>
    ''' Key values allowed for the current column type, or Nothing when the column takes no keys, in
    ''' which case the key box is disabled and items are saved with an empty key.
    ''' </summary>
    Dim AllKeys() As String
    Dim CurrentCensusColumnType As EnumCensusColumns

    ''' <summary>
    ''' Me.Owner must already be a frmCensusCreator, because its list is both the source here and
    ''' the target in cmdOK_Click. The items are loaded before DisplayCopyFrom runs, since its
    ''' duplicate check reads lstListItems.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByRef ColumnTitle As String, Country As String, Year As String, CensusColumn As EnumCensusColumns) As DialogResult
        'Returns a list of items for a particular column in census
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        lstListItems.Items.Clear()
        LabThisColumn.Text = "List Entries for " & Country & " " & Year & ", column '" & ColumnTitle & "':"
        lstListItems.Items.AddRange(CType(Me.Owner, frmCensusCreator).lstListItems.Items)
        GenerateKeys(CensusColumn)
        DisplayCopyFrom(CensusColumn)
        ' Kept so that the copy-from list can be rebuilt for the same column type after a copy.
        CurrentCensusColumnType = CensusColumn
        Return MyBase.ShowDialog(Me.Owner)

    End Function

    ''' <summary>
    ''' Each column gets its position within its census's Columns list, which cmdCopyFrom_Click uses
    ''' to index back into it. A column is listed only if at least one of its items is not already
    ''' present, so a source with 5 items, 4 of them already in the list, is offered, while one with
    ''' all 5 present is not.
    ''' </summary>
    Private Sub DisplayCopyFrom(CurrentCensusColumn As EnumCensusColumns)
        'Add census columns that are the same as the one chosen into combo box
        Dim ColumnNumber As Integer
        ddlCopyFrom.Items.Clear()

        For Each ThisCensus In CensusSettings.items
            ColumnNumber = 0
            For Each ThisCensusColumn In ThisCensus.Columns
                If ThisCensusColumn.Column = CurrentCensusColumn AndAlso ThisCensusColumn.ItemList.Count > 0 Then
                    Dim DuplicateFound As Boolean = True
                    For Each ThisItem In ThisCensusColumn.ItemList
                        If Not ItemDuplicated(ThisItem) Then DuplicateFound = False
                    Next ThisItem
                    If Not DuplicateFound Then
                        Dim NewRecord As New strucDDLCopyFrom With {.CensusRecord = ThisCensus, .ColumnNumber = ColumnNumber}
                        ddlCopyFrom.Items.Add(NewRecord)
                    End If
                End If
                ColumnNumber += 1
            Next
        Next

        ' With no candidate columns the combo box is disabled rather than shown empty.
        If ddlCopyFrom.Items.Count > 0 Then
            ddlCopyFrom.Enabled = True
        Else
            ddlCopyFrom.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Items are checked one at a time against the growing list, so repeats inside the source
    ''' column are dropped as well.
    ''' </summary>
    Private Sub cmdCopyFrom_Click(sender As Object, e As EventArgs) Handles cmdCopyFrom.Click
        If ddlCopyFrom.SelectedItem IsNot Nothing Then
            Dim NewItem As List(Of strucCensusColumns) = CType(ddlCopyFrom.SelectedItem, strucDDLCopyFrom).CensusRecord.Columns
            Dim CensusToCopyFrom As strucCensusColumns = NewItem(CType(ddlCopyFrom.SelectedItem, strucDDLCopyFrom).ColumnNumber)
            For Each ThisItem In CensusToCopyFrom.ItemList
                If Not ItemDuplicated(ThisItem) Then
                    lstListItems.Items.Add(ThisItem)
                End If
            Next
            ' Rebuilding the combo box clears its selection and drops the source if all its items
            ' are now present, so the copy button is disabled until another source is chosen.
            DisplayCopyFrom(CurrentCensusColumnType)
            cmdCopyFrom.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' An item counts as a duplicate if, ignoring case, its item text equals that of any entry, or
    ''' its key equals a non-empty key of an entry; for example "head" matches an entry with key
    ''' "Head", while entries with no key match on text only.
    ''' </summary>
    Private Function ItemDuplicated(ThisItem As strucCensusColumns.strucColumnItemList) As Boolean
        For Each OuterItem In lstListItems.Items
            Dim ItemList As strucCensusColumns.strucColumnItemList = CType(OuterItem, strucCensusColumns.strucColumnItemList)
            If (ItemList.KeyField <> "" And ItemList.KeyField.ToLower = ThisItem.KeyField.ToLower) OrElse ItemList.ListItem.ToLower = ThisItem.ListItem.ToLower Then
                Return True
            End If
        Next OuterItem
        Return False
    End Function
    ''' <summary>
    ''' Only marriage condition, relationship and gender columns get a fixed set of keys.
    ''' </summary>
    Private Sub GenerateKeys(ThisColumn As EnumCensusColumns)
        'Generate list of legal values for key based on column being set up
        Select Case ThisColumn
            Case EnumCensusColumns.cMarriageCondition
                AllKeys = {"Single", "Married", "Widow"}
            Case EnumCensusColumns.cRelationship
                AllKeys = {"Head", "Wife", "Husband", "Son", "Daughter", "Father", "Mother", "Sister", "Brother"}
            Case EnumCensusColumns.cGender
                AllKeys = {"Male", "Female"}
            Case Else
                'For other columns don't generate keys
                AllKeys = Nothing
        End Select

    End Sub

    Private Sub frmCensusCreatorItems_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Registers Button_ScaleImage to run on DPI changes for the four flat buttons; the direct
        ' calls below set their images once at load.
        AddDpiHandler(Me, "Button_ScaleImage", "DpiChangedAfterParent", cmdDownFlatButton, cmdAddFlatButton, cmdRemoveFlatButton, cmdUpFlatButton)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        Button_ScaleImage(cmdDownFlatButton, Nothing)
        Button_ScaleImage(cmdAddFlatButton, Nothing)
        Button_ScaleImage(cmdRemoveFlatButton, Nothing)
        Button_ScaleImage(cmdUpFlatButton, Nothing)
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'Allows keydown events to be recognised
        If e.KeyCode = Keys.F1 Then cmdHelp_Click(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Pending edits are validated first so that a bad entry is not moved. Up is hidden on the
    ''' first row, so the target index stays in range.
    ''' </summary>
    Private Sub cmdUpFlatButton_Click(sender As Object, e As EventArgs) Handles cmdUpFlatButton.Click
        If lstListItems.SelectedIndex = -1 Then Exit Sub
        If Not SaveItemChange(lstListItems.SelectedIndex) Then Exit Sub
        SwapColumns(lstListItems.SelectedIndex, lstListItems.SelectedIndex - 1)
        EnableDisableUpDownButtons()
    End Sub

    ''' <summary>
    ''' As with moving up; Down is hidden on the last row.
    ''' </summary>
    Private Sub cmdDownFlatButton_Click(sender As Object, e As EventArgs) Handles cmdDownFlatButton.Click
        If lstListItems.SelectedIndex = -1 Then Exit Sub
        If Not SaveItemChange(lstListItems.SelectedIndex) Then Exit Sub
        SwapColumns(lstListItems.SelectedIndex, lstListItems.SelectedIndex + 1)
        EnableDisableUpDownButtons()
    End Sub

    ''' <summary>
    ''' The buttons are hidden rather than disabled, and each one's visibility is what keeps the
    ''' swaps inside the list bounds.
    ''' </summary>
    Private Sub EnableDisableUpDownButtons()
        'Disables buttons that allow lines to be moved in this screen if no selection has been made, or selection cannot be moved further in that direction
        If lstListItems.SelectedIndex = lstListItems.Items.Count - 1 Or lstListItems.SelectedIndex = -1 Then
            cmdDownFlatButton.Visible = False
        Else
            cmdDownFlatButton.Visible = True
        End If
        If lstListItems.SelectedIndex <= 0 Then
            cmdUpFlatButton.Visible = False
        Else
            cmdUpFlatButton.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Replacing list entries and setting the selection can raise SelectedIndexChanged, so
    ''' IgnoreListClick is set before each change to stop those events from loading or validating
    ''' entries; the selection then follows the moved item.
    ''' </summary>
    Private Sub SwapColumns(FirstValue As Integer, SecondValue As Integer)
        'Swaps column items

        Dim Temp As strucCensusColumns.strucColumnItemList = CType(lstListItems.Items(FirstValue), strucCensusColumns.strucColumnItemList)
        IgnoreListClick = 2
        lstListItems.Items(FirstValue) = lstListItems.Items(SecondValue)
        IgnoreListClick = 1
        lstListItems.Items(SecondValue) = Temp
        lstListItems.SelectedIndex = SecondValue
    End Sub

    ''' <summary>
    ''' A new entry is only added once the open entry passes validation, and it goes just below the
    ''' selection or at the end when nothing is selected.
    ''' </summary>
    Private Sub CmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAddFlatButton.Click
        'Add item to list
        Dim ThisItem As New strucCensusColumns.strucColumnItemList("<New Item>", "", "")
        If CurrentListItem = -1 OrElse (CurrentListItem > -1 And SaveItemChange(CurrentListItem)) Then
            If lstListItems.SelectedIndex = -1 Then
                lstListItems.Items.Add(ThisItem)
            Else
                lstListItems.Items.Insert(lstListItems.SelectedIndex + 1, ThisItem)
            End If
            Dim ItemPos As Integer = lstListItems.Items.IndexOf(ThisItem)
            ' Selecting the new entry loads its placeholder text into txtItem, which is then
            ' selected so that typing replaces it; SaveItemChange rejects "<New Item>", so the
            ' placeholder must be renamed before moving on.
            lstListItems.SelectedIndex = ItemPos
            CurrentListItem = lstListItems.SelectedIndex
            txtItem.SelectAll()
            txtItem.Focus()
        End If
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemoveFlatButton.Click
        'Remove item from list
        If lstListItems.SelectedIndex <= -1 Then Exit Sub
        lstListItems.Items.RemoveAt(lstListItems.SelectedIndex)
        ' The open entry is removed without validation, so nothing is pending afterwards.
        CurrentListItem = -1
    End Sub

    Private Sub lstListItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstListItems.SelectedIndexChanged
        'Allows selected item to be edited
        If IgnoreListClick = 0 Then

            If lstListItems.SelectedIndex > -1 Then
                ' The open entry must validate before another is loaded. SaveItemChange clears
                ' CurrentListItem, so filling the text boxes below triggers no SaveItem, and
                ' CurrentListItem is set only after ddlKeys is filled, so later edits save with
                ' the right key.
                If CurrentListItem = -1 Or (CurrentListItem > -1 AndAlso SaveItemChange(CurrentListItem)) Then
                    Dim ThisItem As strucCensusColumns.strucColumnItemList = CType(lstListItems.SelectedItem, strucCensusColumns.strucColumnItemList)
                    If ThisItem.ListItem = ThisItem.NoteTitle Then
                        ItemAndTitleMatch = True
                    Else
                        ItemAndTitleMatch = False
                    End If
                    txtItem.Text = ThisItem.ListItem
                    txtTitle.Text = ThisItem.NoteTitle
                    DisplayKeys(ThisItem.KeyField)
                    txtItem.Enabled = True
                    txtTitle.Enabled = True
                    CurrentListItem = lstListItems.SelectedIndex
                    ThisItem = Nothing
                    cmdRemoveFlatButton.Visible = True
                Else
                    'User said no when asked whether they wanted to save changes, so ignore list click and reselect original item
                    IgnoreListClick = 1 'Make sure the SelectedIndexChanged event isn't triggered again when the line is altered
                    ' Moving the selection back raises this event again, which IgnoreListClick
                    ' makes the handler skip.
                    lstListItems.SelectedIndex = CurrentListItem
                End If
            End If
        Else
            ' Skips an event raised by a list change made in code.
            IgnoreListClick -= 1

        End If

        EnableDisableUpDownButtons()


    End Sub

    ''' <summary>
    ''' Each allowed key is offered only if no other entry already uses it, but the entry's own key
    ''' is always kept. For a gender column where another entry has "Male" and this one has no key,
    ''' the choices are "Female" and "&lt;No Key&gt;", and "&lt;No Key&gt;" is selected.
    ''' </summary>
    Private Sub DisplayKeys(ThisKey As String)
        'Show keys that can be attached to item
        If AllKeys Is Nothing Then
            ddlKeys.Enabled = False
            Exit Sub
        End If
        ddlKeys.Enabled = True
        ddlKeys.Items.Clear()
        For Each Thiskeyvalue In AllKeys
            Dim ValueExists As Boolean = False

            If ThisKey <> Thiskeyvalue Then
                For Each ThisItem In lstListItems.Items
                    If CType(ThisItem, strucCensusColumns.strucColumnItemList).KeyField = Thiskeyvalue Then
                        ValueExists = True
                        Exit For
                    End If
                Next
            End If

            If Not ValueExists Then
                ddlKeys.Items.Add(Thiskeyvalue)
            End If
        Next
        ddlKeys.Items.Add("<No Key>")

        If ThisKey = "" Then
            ddlKeys.SelectedItem = "<No Key>"
        Else
            ddlKeys.SelectedItem = ThisKey
        End If

    End Sub

    ''' <summary>
    ''' While the title follows the item, setting txtTitle also raises its TextChanged, which saves
    ''' the entry as well.
    ''' </summary>
    Private Sub txtItem_TextChanged(sender As Object, e As EventArgs) Handles txtItem.TextChanged
        'Update if item or title changes
        If ItemAndTitleMatch = True Then
            txtTitle.Text = txtItem.Text
        End If
        If CurrentListItem > -1 Then
            SaveItem()
        End If
    End Sub

    Private Sub txtTitle_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTitle.KeyUp
        ItemAndTitleMatch = False
    End Sub

    ''' <summary>
    ''' Writes the text boxes and chosen key over the open entry at once, without the validation
    ''' that SaveItemChange does.
    ''' </summary>
    Private Sub SaveItem()
        'Save item name and title
        Dim ThisKey As String = ""

        If AllKeys IsNot Nothing Then
            If ddlKeys.SelectedItem = "<No Key>" Then
                ThisKey = ""
            Else
                ThisKey = CStr(ddlKeys.SelectedItem)
            End If
        End If
        Dim NewItem As New strucCensusColumns.strucColumnItemList(txtItem.Text, txtTitle.Text, ThisKey)
        lstListItems.Items(CurrentListItem) = NewItem
    End Sub

    ''' <summary>
    ''' Returns False and keeps the entry open when the item or title is empty or the item is still
    ''' "&lt;New Item&gt;". On success it writes only if the text or key differs, then marks nothing
    ''' as open, so callers must load another entry before edits are saved again.
    ''' </summary>
    Private Function SaveItemChange(ItemPos As Integer) As Boolean
        'Updates item value in variable from text entered by user
        If txtItem.Text = "" Or txtTitle.Text = "" Or txtItem.Text = "<New Item>" Then
            ASMessageBox("You must enter an item name and note title", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        Else
            'Define key value
            Dim ThisKey As String = ""
            If AllKeys IsNot Nothing Then
                If ddlKeys.SelectedItem = "<No Key>" Then
                    ThisKey = ""
                Else
                    ThisKey = CStr(ddlKeys.SelectedItem)
                End If
            End If
            'Only save if something has changed
            If CType(lstListItems.Items(ItemPos), strucCensusColumns.strucColumnItemList).ListItem = txtItem.Text _
                            AndAlso CType(lstListItems.Items(ItemPos), strucCensusColumns.strucColumnItemList).NoteTitle = txtTitle.Text _
                            AndAlso CType(lstListItems.Items(ItemPos), strucCensusColumns.strucColumnItemList).KeyField = ThisKey Then
                'No need to save
            Else
                Dim NewItem As New strucCensusColumns.strucColumnItemList(txtItem.Text, txtTitle.Text, ThisKey)
                lstListItems.Items(ItemPos) = NewItem
            End If
            CurrentListItem = -1 ' after saving, we don't need to save again unless new item has been selected
            Return True
        End If

    End Function

    Private Sub txtTitle_TextChanged(sender As Object, e As EventArgs) Handles txtTitle.TextChanged
        If CurrentListItem > -1 Then
            SaveItem()
        End If

    End Sub

    ''' <summary>
    ''' The owner's list is left as it was, so all edits made here are discarded.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A failed validation keeps the dialog open; otherwise the owner's list is replaced in full by
    ''' the edited one.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        'Save values
        If CurrentListItem = -1 Or (CurrentListItem > -1 AndAlso SaveItemChange(CurrentListItem)) Then
            CType(Me.Owner, frmCensusCreator).lstListItems.Items.Clear()
            CType(Me.Owner, frmCensusCreator).lstListItems.Items.AddRange(lstListItems.Items)
            Me.Close()
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp("70", HelpNavigator.Topic, False)
    End Sub

    ''' <summary>
    ''' The copy button is usable only while a source column is selected.
    ''' </summary>
    Private Sub ddlCopyFrom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlCopyFrom.SelectedIndexChanged
        If ddlCopyFrom.SelectedIndex = -1 Then
            cmdCopyFrom.Enabled = False
        Else
            cmdCopyFrom.Enabled = True
        End If
    End Sub

    Private Sub frmCensusCreatorItems_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, Me.Owner)
        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub

    ''' <summary>
    ''' Picks each button's image by its control name, then rescales it for the form's current DPI;
    ''' a name outside the four flat buttons stops in the debugger.
    ''' </summary>
    Private Sub Button_ScaleImage(sender As Object, e As EventArgs)

        Dim NewImage As Image = Nothing
        Select Case sender.Name
            Case "cmdDownFlatButton"
                NewImage = My.Resources.ASResources.listmovedown
            Case "cmdUpFlatButton"
                NewImage = My.Resources.ASResources.listmoveup
            Case "cmdRemoveFlatButton"
                NewImage = My.Resources.ASResources.listremove
            Case "cmdAddFlatButton"
                NewImage = My.Resources.ASResources.listadd
            Case Else
                Debugger.Break()
        End Select
        CType(sender, clsExtendedButton).Image = UpdateImageForCurrentDpi(NewImage, Me)
    End Sub
End Class
