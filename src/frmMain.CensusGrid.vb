' Adds the individual selected in the list to the current entry, and manages the census grid's
' toolbar and its cell-editing keys. The select button and its menu item route the individual by
' entry type code and active tab: into the census grid, to the probate control, through a role
' context menu (individual, father, mother, spouse), or to the linked-individual and informant
' controls. When a text or combo cell editor appears, key handlers are attached to it. These share
' form-level flags from KeyDown through KeyPress to KeyUp. The flags drive type-ahead completion
' in combo cells and an accent picker that opens on a repeated key press before the key is
' released.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub CmdSelectIndividual_Click(sender As Object, e As EventArgs) Handles CmdSelectIndividual.Click, menAddCurrentIndividualToTheEntry.Click
        ' With the focus box ticked, this person is remembered so that RefocusIfNecessary can move
        ' the list selection back to them after later steps change it.
        If ChkFocusIndividual.Checked = True Then
            FocusIndividual = SelectedIndividual
        End If
        HideTreeView()

        ' For entry type "01" the individual is passed with the current census to
        ' SelectIndividualCensus, which fills the grid.
        If CurrentEntryType = "01" Then
            SelectIndividualCensus(SelectedIndividual, CurrentCensus)
            ' Exactly one row means this is the grid's first person, so the key person index is
            ' reset to 0 and the source title decision is re-run.
            If GrdCensus.RowCount = 1 Then
                CensusKeyPerson = 0
                UpdateSourceTitleDecision()
            End If
            If GrdCensus.RowCount > 0 Then
                ' Puts the cursor on the first editable cell of the last row. If every cell in
                ' that row is read-only, the current cell and focus stay unchanged.
                For Each GrdCell As DataGridViewCell In GrdCensus.Rows.Item(GrdCensus.RowCount - 1).Cells
                    If GrdCell.ReadOnly = False Then
                        GrdCensus.CurrentCell = GrdCell
                        GrdCensus.Focus()
                        Exit For
                    End If
                Next
            End If
            DisplayKeyPersonToolBarButton()
            RefocusIfNecessary()
        ElseIf CurrentEntryType = "08" Or CurrentEntryType = "07" Then
            ' Types "08" and "07" hand the individual straight to the probate control with no role
            ' choice.
            conProbateMI.AddIndividual(SelectedIndividual)
        ElseIf TabMainDetails.SelectedTab Is TabMainTab Then
            ' Gender is compared with "F" and "M" to hide roles that cannot apply. Any other value
            ' passes every test, so all candidate items stay visible.
            Dim IndivGender As String = GL.GetIndividualGender(SelectedIndividual)
            If CurrentEntryType = "02" Or CurrentEntryType = "06" Or CurrentEntryType = "03" Or CurrentEntryType = "05" Or CurrentEntryType = "04" Then
                'Do not refocus the individual when adding a the RefocusIndividual function will correct the location
                Dim RefocusIndividual As Boolean = True
                ' Types "02" and "06" always offer Individual and never Spouse. Father is hidden
                ' for "F" and Mother for "M" unless the same-sex option is on. For example, a
                ' woman with the option off sees Individual and Mother.
                If CurrentEntryType = "02" Or CurrentEntryType = "06" Then
                    ContextMenuIndividualIndividual.Visible = True
                    If IndivGender <> "F" Or Opt.GetBooleanValue("SameSexRelationships", "00") = True Then
                        ContextMenuIndividualFather.Visible = True
                    Else
                        ContextMenuIndividualFather.Visible = False
                    End If
                    If IndivGender <> "M" Or Opt.GetBooleanValue("SameSexRelationships", "00") = True Then
                        ContextMenuIndividualMother.Visible = True
                    Else
                        ContextMenuIndividualMother.Visible = False
                    End If
                    ContextMenuIndividualSpouse.Visible = False
                ElseIf CurrentEntryType = "03" Then 'Marriage record
                    ' Marriage offers no parent roles. With the option off, a woman is added
                    ' directly as spouse and a man directly as individual, so no menu appears.
                    ' With the option on, or with another gender value, both items show and the
                    ' menu decides.
                    ContextMenuIndividualFather.Visible = False
                    ContextMenuIndividualMother.Visible = False
                    If IndivGender <> "F" Or Opt.GetBooleanValue("SameSexRelationships", "00") = True Then
                        ContextMenuIndividualIndividual.Visible = True
                    Else
                        ContextMenuIndividualIndividual.Visible = False
                        ContextMenuSelectIndividual(SelectedIndividual, ConSpouseNameID)
                        RefocusIfNecessary()
                        RefocusIndividual = False ' Focus is lost during the add individual function above so avoid refocus
                    End If
                    If IndivGender <> "M" Or Opt.GetBooleanValue("SameSexRelationships", "00") = True Then
                        ContextMenuIndividualSpouse.Visible = True
                    Else
                        ContextMenuIndividualSpouse.Visible = False
                        ContextMenuSelectIndividual(SelectedIndividual, ConIndividualNameID)
                        RefocusIfNecessary()
                        RefocusIndividual = False ' Focus is lost during the add individual function above so avoid refocus
                    End If
                Else
                    ' The remaining types, "04" and "05", add the person directly as the
                    ' individual with no menu, and they also make that person the focus
                    ' individual.
                    FocusIndividual = SelectedIndividual
                    ContextMenuSelectIndividual(SelectedIndividual, ConIndividualNameID)
                    RefocusIfNecessary()
                    RefocusIndividual = False ' Focus is lost during the add individual function above so avoid refocus
                End If
                ' The menu opens only when no direct add happened. It appears at the mouse pointer
                ' when triggered from the menu item, and at the button's right edge when triggered
                ' from the button.
                If RefocusIndividual = True Then
                    If sender IsNot CmdSelectIndividual Then
                        Me.ContextMenuIndividualSelect.Show(MousePosition)
                    Else
                        Me.ContextMenuIndividualSelect.Show(Me.CmdSelectIndividual, New Point(Me.CmdSelectIndividual.Size.Width, 0))
                    End If
                End If
            End If
        ElseIf TabMainDetails.SelectedTab Is TabReference Then
            ' On the reference tab the individual goes to the linked-individuals control, whatever
            ' the entry type.
            Me.ConLinkedIndividuals.IndividualSelected(SelectedIndividual)
        ElseIf TabMainDetails.SelectedTab Is TabResidence Then
            If CurrentEntryType = "04" Then
                Me.ConInformant.IndividualSelected(SelectedIndividual)
            End If
        ElseIf TabMainDetails.SelectedTab Is TabParents Then
            If CurrentEntryType = "06" Then
                ' On the parents tab for type "06", choosing someone means the registering person
                ' is "Other", so the value is switched before the informant is set.
                If conBirthRegistrationPerson.Value <> ASBirthRegistrationPerson.RegistrationPersonEnum.Other Then conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.Other
                Me.ConInformant.IndividualSelected(SelectedIndividual)
            End If
        End If
        ' The auto text is refreshed on every path, including those that added nobody.
        AutoUpdateAutoText()
    End Sub

    Private Sub RefocusIfNecessary()
        ' -1 means no focus individual, and then the selection is left alone.
        If SelectedIndividual <> FocusIndividual And FocusIndividual <> -1 Then
            lstAllIndividuals.SelectedIndex = ListboxFindValue(lstAllIndividuals, FocusIndividual)
        End If
    End Sub

    ''' <summary>
    ''' Maps each role item to its name-control ID. Any other sender exits without refocusing.
    ''' </summary>
    Private Sub ContextMenuIndividual_Click(sender As Object, e As EventArgs) Handles ContextMenuIndividualIndividual.Click, ContextMenuIndividualFather.Click, ContextMenuIndividualMother.Click, ContextMenuIndividualSpouse.Click
        If sender Is ContextMenuIndividualIndividual Then
            ContextMenuSelectIndividual(SelectedIndividual, ConIndividualNameID)
        ElseIf sender Is ContextMenuIndividualFather Then
            ContextMenuSelectIndividual(SelectedIndividual, ConFatherNameID)
        ElseIf sender Is ContextMenuIndividualMother Then
            ContextMenuSelectIndividual(SelectedIndividual, ConMotherNameID)
        ElseIf sender Is ContextMenuIndividualSpouse Then
            ContextMenuSelectIndividual(SelectedIndividual, ConSpouseNameID)
        Else
            Exit Sub
        End If
        RefocusIfNecessary()
    End Sub

    Private Sub GrdCensus_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles GrdCensus.CellEnter
        ' Entering any cell refreshes the auto text, so it follows grid edits as the user moves
        ' between cells.
        AutoUpdateAutoText()
    End Sub

    Private Sub GrdCensus_LostFocus(sender As Object, e As EventArgs) Handles GrdCensus.LostFocus
        AutoUpdateAutoText()
        ' Leaving the grid also re-runs the source title decision, as adding the first person
        ' does.
        UpdateSourceTitleDecision()
    End Sub

    Private Sub GrdCensus_KeyUp(sender As Object, e As KeyEventArgs) Handles GrdCensus.KeyUp
        ' Mono keeps the focus on the grid while a cell is edited and passes key presses, but not
        ' key releases, on to the editor (on Windows the editor has the focus), so they go on here.
        If GrdCensus.EditingControl IsNot Nothing Then GrdCensusOnKeyUp(GrdCensus.EditingControl, e)
    End Sub

    Private Sub GrdCensus_CurrentCellChanged(sender As Object, e As EventArgs) Handles GrdCensus.CurrentCellChanged
        ' Changing the current cell is what keeps the grid toolbar buttons in step with the
        ' cursor.
        EnableDisableTSBCensusGridButtons()
    End Sub

    ''' <summary>
    ''' Fill down is enabled only when the selection covers at least two rows, has at least two
    ''' cells, and forms a full rectangle. The scan of bounds stops at the first read-only cell.
    ''' </summary>
    Private Sub EnableDisableFillDown()

        Dim AllowFillDown As Boolean = False
        If GrdCensus.Rows.Count > 1 Then
            If GrdCensus.SelectedCells.Count >= 2 Then
                ' Minimums start above any valid index and maximums at -1, so the first cell
                ' scanned sets all four bounds.
                Dim MinRow As Integer = GrdCensus.RowCount + 1
                Dim MaxRow = -1
                Dim MinColumn As Integer = GrdCensus.ColumnCount + 1
                Dim MaxColumn As Integer = -1
                For Each Cell As DataGridViewCell In GrdCensus.SelectedCells
                    If Cell.ReadOnly = True Then GoTo ExitLoop
                    If Cell.RowIndex < MinRow Then MinRow = Cell.RowIndex
                    If Cell.RowIndex > MaxRow Then MaxRow = Cell.RowIndex
                    If Cell.ColumnIndex < MinColumn Then MinColumn = Cell.ColumnIndex
                    If Cell.ColumnIndex > MaxColumn Then MaxColumn = Cell.ColumnIndex
                Next
ExitLoop:
                If MaxRow > MinRow Then
                    ' A selection is a rectangle when its bounding area equals its cell count.
                    ' Rows 2–4 by columns 1–2 gives 3×2=6, which matches 6 selected cells. If one
                    ' of those cells is deselected, 5 ≠ 6 and fill down stays off.
                    If (MaxRow - MinRow + 1) * (MaxColumn - MinColumn + 1) = GrdCensus.SelectedCells.Count Then
                        AllowFillDown = True
                    End If
                End If
            End If
        End If
        tsbCensusFillDown.Enabled = AllowFillDown
    End Sub

    ''' <summary>
    ''' The grid buttons show only while a current cell exists. Move up is disabled on the first row
    ''' and move down on the last; both are disabled with a single row. For example, with 3 rows and
    ''' the current row at index 2, up is enabled and down is disabled.
    ''' </summary>
    Private Sub EnableDisableTSBCensusGridButtons()
        Dim AllowButtons As Boolean = False
        If Not GrdCensus Is Nothing Then
            If Not GrdCensus.CurrentCell Is Nothing Then
                AllowButtons = True
                If GrdCensus.CurrentCell.RowIndex = 0 Or GrdCensus.RowCount = 1 Then
                    tsbCensusGridMoveUp.Enabled = False
                Else
                    tsbCensusGridMoveUp.Enabled = True
                End If
                If GrdCensus.CurrentCell.RowIndex = GrdCensus.RowCount - 1 Or GrdCensus.RowCount = 1 Then
                    tsbCensusGridMoveDown.Enabled = False
                Else
                    tsbCensusGridMoveDown.Enabled = True
                End If
                EnableDisableFillDown()
            End If
        End If
        If AllowButtons = True Then
            tsbCensusGridSep.Visible = True
            tsbCensusGridDelete.Visible = True
            tsbCensusGridMoveDown.Visible = True
            tsbCensusGridMoveUp.Visible = True
            tsbCensusFillDown.Visible = True
            tsbKeyPerson.Visible = True
            DisplayKeyPersonToolBarButton()
        Else
            tsbCensusGridSep.Visible = False
            tsbCensusGridDelete.Visible = False
            tsbCensusGridMoveDown.Visible = False
            tsbCensusGridMoveUp.Visible = False
            tsbCensusFillDown.Visible = False
            tsbKeyPerson.Visible = False
        End If
    End Sub
    Private Sub GrdCensus_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles GrdCensus.DataError
        ' A Static local keeps its value across calls, so the message is shown only on the first
        ' grid data error for this form.
        Static DisplayMessage As Boolean = True
        If DisplayMessage = True Then
            ASMessageBox("Error occurred: " & e.Exception.Message & ". Please inform the author of Ancestral Sources via the link in the Help menu. He had hoped this error was fixed! You should not see this error again during this session of Ancestral Sources.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, Nothing)
            DisplayMessage = False
        End If
        ' The exception is suppressed on every call, not just the first, so the grid keeps running
        ' after each data error.
        e.ThrowException = False
    End Sub

    Public Sub GrdCensus_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles GrdCensus.EditingControlShowing
        'Cancel these event handlers - Will recall them if necessary
        RemoveHandler GrdCensus.EditingControl.KeyDown, AddressOf Me.GrdCensusOnKeyDown
        RemoveHandler GrdCensus.EditingControl.KeyUp, AddressOf Me.GrdCensusOnKeyUp
        RemoveHandler GrdCensus.EditingControl.KeyPress, AddressOf GrdCensusOnKeyPress
        RemoveHandler GrdCensus.EditingControl.LostFocus, AddressOf GrdCensusOnLostFocus
        'Reset these variables
        GrdCensustextplacedown = False
        GrdCensusCurrentKeyDown = Nothing
        GrdCensusInsertPressed = False
        GrdCensuslastkeydownpos = 0
        GrdCensusIgnoreKeyDown = False
        If TypeOf e.Control Is ComboBox Or TypeOf e.Control Is TextBox Then
            If TypeOf e.Control Is ComboBox Then
                Dim EditComboBox As ComboBox = e.Control
                ' DropDown style allows free text. Unsorted items keep the order that the
                ' completion loop in GrdCensusOnKeyUp scans, so the first match in list order
                ' wins.
                EditComboBox.DropDownStyle = ComboBoxStyle.DropDown
                EditComboBox.SelectionLength = 0
                EditComboBox.Sorted = False
            End If
            e.CellStyle.BackColor = GrdCensus.DefaultCellStyle.BackColor
            e.CellStyle.ForeColor = ColourSchemeCurrent.ColourDataGridCellText
            AddHandler GrdCensus.EditingControl.KeyDown, New Windows.Forms.KeyEventHandler(AddressOf GrdCensusOnKeyDown)
            AddHandler GrdCensus.EditingControl.KeyUp, New Windows.Forms.KeyEventHandler(AddressOf GrdCensusOnKeyUp)
            AddHandler GrdCensus.EditingControl.KeyPress, New Windows.Forms.KeyPressEventHandler(AddressOf GrdCensusOnKeyPress)
            AddHandler GrdCensus.EditingControl.LostFocus, New EventHandler(AddressOf GrdCensusOnLostFocus)
        Else
            If TypeOf e.Control Is ASTextBoxButtonEditingControl Then
                ' Other editors get no key handlers. The age editor's zero-month setting comes
                ' from the census column under the current cell.
                TryCast(e.Control, ASTextBoxButtonEditingControl).AllowZeroMonth = CurrentCensus.Columns(CType(sender, DataGridView).CurrentCell.ColumnIndex).AgeUseMonth
            End If
        End If
    End Sub

    Protected Sub GrdCensusOnLostFocus(Sender As Object, e As EventArgs)
        'This prevent the auto matching of entered place to places because they are often incorrect in this data grid and will mean the text entered will be substituted with something else.
        If CurrentCensus.Columns(GrdCensus.CurrentCell.ColumnIndex).Column = EnumCensusColumns.cPlaceOfBirth Then
            ' The editor's raw text is written straight into the cell when the editor loses focus.
            GrdCensus.CurrentCell.Value = CType(Sender, DataGridViewTextBoxEditingControl).Text
        End If
    End Sub

    Protected Sub GrdCensusOnKeyDown(Sender As Object, e As KeyEventArgs)
        ' While an accent choice is in progress, key downs are swallowed.
        If GrdCensusIgnoreKeyDown = True Then
            e.SuppressKeyPress = True
            e.Handled = True
        Else
            If CurrentCensus.Columns(GrdCensus.CurrentCell.ColumnIndex).Column = EnumCensusColumns.cPlaceOfBirth Then
                ConPlaceAddress.TxtPlaceHandler_KeyDown(Sender, e)
            End If
        End If
        ' In a combo editor the selected text is the completion suffix. Typing its first character
        ' moves the selection on by one instead of replacing it. For example, "Lo" showing "ndon"
        ' selected becomes "Lon" with "don" selected after "n" is pressed. Here, and for editing
        ' or navigation keys, KeyUp is told to skip completion.
        If TypeOf Sender Is DataGridViewComboBoxEditingControl Then
            Dim DataCombo As DataGridViewComboBoxEditingControl = CType(Sender, DataGridViewComboBoxEditingControl)
            GrdCensusIgnoreKeyUp = False
            If DataCombo.SelectionLength >= 1 Then
                If e.KeyCode <> Keys.Back And e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.Tab And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Delete And e.Modifiers <> Keys.Control And e.Modifiers <> Keys.ControlKey And e.Modifiers <> Keys.Alt Then
                    Dim KeyCharPressed As Char = GetKeyCharFromKeyCode(e)
                    ' The match is case-sensitive against the character derived from the key code.
                    If DataCombo.SelectedText.ToString.Substring(0, 1) = KeyCharPressed Then
                        Dim StartSelectionLength As Integer = DataCombo.SelectionLength
                        Dim StartSelectionPosition As Integer = DataCombo.SelectionStart
                        e.SuppressKeyPress = True
                        DataCombo.SelectionStart = StartSelectionPosition + 1 : DataCombo.SelectionLength = StartSelectionLength - 1
                        GrdCensusIgnoreKeyUp = True
                    End If
                Else
                    GrdCensusIgnoreKeyUp = True
                End If
            End If
        End If
    End Sub

    Private Sub GrdCensusOnKeyUp(Sender As Object, e As KeyEventArgs)
        ' The first key up after the accent picker only clears the ignore flag.
        If GrdCensusIgnoreKeyDown = True Then
            GrdCensusIgnoreKeyDown = False
        Else
            ' Clearing this marks the key as released, so the next matching KeyPress counts as a
            ' new press rather than a repeat.
            GrdCensustextplacedown = False
            ' An Insert release blocks the accent picker until a different key is released.
            GrdCensusInsertPressed = (e.KeyCode = Keys.Insert)
            If CurrentCensus.Columns(GrdCensus.CurrentCell.ColumnIndex).Column = EnumCensusColumns.cPlaceOfBirth Then
                ConPlaceAddress.TxtPlaceHandler_KeyUp(Sender, e)
            End If
            If TypeOf Sender Is DataGridViewComboBoxEditingControl Then
                Dim DataCombo As DataGridViewComboBoxEditingControl = CType(Sender, DataGridViewComboBoxEditingControl)
                Dim ComboStr As String = DataCombo.Text
                If ComboStr.Length > 0 Then
                    ' Completion runs only when the selection ends at the end of the text, that
                    ' is, when typing at the end.
                    If DataCombo.SelectionStart + DataCombo.SelectionLength = DataCombo.Text.Length Then
                        Dim SelectionPosition As Integer = DataCombo.SelectionStart
                        If GrdCensusIgnoreKeyUp = False And e.KeyCode <> Keys.Back And e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.Tab And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Delete And e.Modifiers <> Keys.Control And e.Modifiers <> Keys.ControlKey And e.Modifiers <> Keys.Alt Then
                            ' The first item whose lowercase form starts with the typed text wins.
                            ' The typed part keeps the user's case and the rest is appended and
                            ' selected. For example, "ma" matching "Married" gives "ma"+"rried"
                            ' with start 2 and length 7−2=5.
                            For Each StrItem As String In DataCombo.Items
                                If StrItem.ToLower.StartsWith(ComboStr.ToLower) = True Then
                                    DataCombo.Text = Sender.text.ToString.Substring(0, DataCombo.SelectionStart) & StrItem.Substring(DataCombo.SelectionStart)
                                    DataCombo.SelectionStart = SelectionPosition
                                    DataCombo.SelectionLength = Len(StrItem) - SelectionPosition
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
                ' The skip flag lasts for one combo key up only.
                GrdCensusIgnoreKeyUp = False
            End If
        End If
    End Sub

    Private Sub GrdCensusOnKeyPress(Sender As Object, e As KeyPressEventArgs)
        ' A second press of the same character with no KeyUp between the two presses is taken as a
        ' held key, and this opens the accent picker for letters or keys listed in the accent
        ' options. A prior Insert release blocks it.
        If GrdCensusInsertPressed = False And GrdCensusCurrentKeyDown <> "" And GrdCensustextplacedown = True Then
            If e.KeyChar = GrdCensusCurrentKeyDown Then
                GrdCensusIgnoreKeyDown = True
                ' Marking the press handled keeps the repeated character out of the text.
                e.Handled = True
                Try
                    ' Perform editing of text
                    If Opt.Accents.ContainsKey(e.KeyChar) Or Char.IsLetter(e.KeyChar) Then
                        If Sender.SelectionLength > 0 Then
                            Sender.SelectedText = ""
                        End If
                        Dim SelectionStartOriginal As Integer = Sender.SelectionStart
                        ' The first press already inserted the character at the recorded position,
                        ' so a marker replaces it to show where the accent will go.
                        Sender.Text = Sender.Text.Substring(0, GrdCensuslastkeydownpos) & "▲" & Sender.Text.Substring(GrdCensuslastkeydownpos + 1)
                        Dim Accentfrm As New frmAccentDialog()
                        ChangeStartUpPositionIfNecessary(Accentfrm, Me)
                        Accentfrm.ShowDialog(Me, Sender, e, SelectionStartOriginal)
                        ' This replaces the character just before the caret with the chosen one.
                        ' For example, typing "Caf" then holding "e" gives "Cafe" with the caret
                        ' at 4. The marker makes it "Caf▲", and the result is "Caf" plus the
                        ' chosen character, with the caret back at 4.
                        Sender.Text = Sender.Text.Substring(0, SelectionStartOriginal - 1) & Accentfrm.SelectedCharacter & Sender.Text.Substring(SelectionStartOriginal)
                        Sender.SelectionStart = SelectionStartOriginal
                        Accentfrm.Dispose()
                        Accentfrm = Nothing
                    End If
                Catch ex As Exception
                End Try
                ' The state is reset even when the editing above raised an exception.
                GrdCensustextplacedown = False
                GrdCensusIgnoreKeyDown = False
                GrdCensuslastkeydownpos = 0
            End If
        End If
        ' An unhandled press records its character and caret. The caret is read before the text
        ' changes, so it is the insertion position that the next repeat uses.
        If e.Handled = False Then
            GrdCensustextplacedown = True
            GrdCensusCurrentKeyDown = e.KeyChar
            GrdCensuslastkeydownpos = Sender.SelectionStart
        End If
    End Sub

End Class
