''' <summary>
''' Edits the census templates held in CensusSettings.items: the user picks a record type, then a
''' country, then a year in three cascading combo boxes, and the matching template is loaded into an
''' editor panel. Column edits go into the working list CensusColumnsCopy. SaveColumnChange copies
''' the column detail controls back into that list. cmdSave_Click then builds a new clsCensus, which
''' replaces or is added to CensusSettings.items before the set is written out as XML. While
''' HasChanged is set, SetHasChanged covers the three combos with read-only labels, so the selection
''' cannot move during an edit. The ShowDialog overload must be used so that the main screen's type,
''' country and year are known; delete and save compare against them to raise
''' MainScreenCensusChanged and the overwrite warning.
''' </summary>
Public Class frmCensusCreator
    Dim NewCensus As Boolean = True
    ''' <summary>
    ''' When True, the next lstColumns selection event is skipped once; used when a failed column
    ''' save forces the selection back to the previous row.
    ''' </summary>
    Dim IgnoreColumnListClick As Boolean = False
    ''' <summary>
    ''' Row shown in the column detail panel before the current selection event; -1 means no column
    ''' has been displayed yet, so nothing needs saving.
    ''' </summary>
    Dim PreviousSelectedIndex As Integer = -1
    ''' <summary>
    ''' False while a displayed column may hold edits not yet copied into CensusColumnsCopy;
    ''' selecting any column sets it False, and SaveColumnChange or removing the column sets it
    ''' True.
    ''' </summary>
    Dim SavedColumnChange As Boolean = True
    ''' <summary>
    ''' Stored template found by FindCensusRecord for the current type/country/year; Nothing while a
    ''' new template is being built.
    ''' </summary>
    Private CurrentCensus As clsCensus = Nothing
    ''' <summary>
    ''' Working copy of the columns being edited; lstColumns shows the same items in the same order,
    ''' so list indexes and copy indexes must stay aligned.
    ''' </summary>
    Dim CensusColumnsCopy As List(Of strucCensusColumns)
    ''' <summary>
    ''' Cleared while DisplayCensusInformation fills the controls and set again when it finishes.
    ''' </summary>
    Dim CheckForChange As Boolean = False
    ''' <summary>
    ''' Only SetHasChanged should write this, so the combo/label swap stays in step with the flag.
    ''' </summary>
    Dim HasChanged As Boolean = False
    ''' <summary>
    ''' Columns, frozen count, date and reference captured by cmdCopyCensus_Click, for
    ''' cmdPaste_Click to load into another template.
    ''' </summary>
    Dim PasteBufferCensus As clsCensus = Nothing
    Dim PreviousCountryText As String = ""
    Dim PreviousCountryIndex As Integer = -1
    Dim PreviousYearText As String = ""
    Dim ShownWarning As Boolean = False
    Dim IgnoreCountrySelectionChangeCount As Integer = 0
    Dim IgnoreCountryTextChangeCount As Integer = 0
    Dim IgnoreYearSelectionChange As Boolean = False
    ''' <summary>
    ''' While True, typing in the full title also overwrites the short title; any key press in the
    ''' short title box clears it.
    ''' </summary>
    Dim ColumnFullShortTitleMatch As Boolean = False
    ''' <summary>
    ''' While True, the note caption box copies the full title and the column stores an empty
    ''' NoteCaption.
    ''' </summary>
    Dim NoteCaptionSync As Boolean = True
    ''' <summary>
    ''' Type, country and year of the template in use on the main screen, set by the ShowDialog
    ''' overload.
    ''' </summary>
    Private MainScreenCountry As String = ""
    Private MainScreenYear As String = ""
    Private MainScreenRecordType As String = ""
    ''' <summary>
    ''' Set True when a save replaces, or a delete removes, the template whose type, country and
    ''' year match the main screen's.
    ''' </summary>
    Public MainScreenCensusChanged As Boolean = False

    ''' <summary>
    ''' Item type for cmbYear: the combo shows CensusYear through ToString, and CensusDate "-1"
    ''' marks the "n/a" placeholder added when the typed country matches no list entry.
    ''' </summary>
    Private Structure strucCmbDateItem
        Dim CensusDate As String
        Dim CensusYear As String
        Public Overrides Function ToString$()
            Return CensusYear
        End Function
    End Structure
    ''' <summary>
    ''' Combo item pairing a display title with its EnumCensusColumns value, so the selected item
    ''' can be cast back to read the enum.
    ''' </summary>
    Private Structure strucDDLColumnType
        Dim Title As String
        Dim ColumnType As EnumCensusColumns
        Public Overrides Function ToString$()
            Return Title
        End Function
    End Structure
    ''' <summary>
    ''' Combo item pairing a description with an EnumRecordingLocation value for
    ''' DDLRecordingLocation.
    ''' </summary>
    Private Structure strucDDLRecordingLocation
        Dim Title As String
        Dim Location As EnumRecordingLocation
        Public Overrides Function ToString$()
            Return Title
        End Function
    End Structure
    ''' <summary>
    ''' Combo item pairing a description with an EnumValidationType value for ddlValidation.
    ''' </summary>
    Private Structure strucDDLValidation
        Dim Title As String
        Dim ValidationType As EnumValidationType
        Public Overrides Function ToString$()
            Return Title
        End Function
    End Structure

    ''' <summary>
    ''' Records the edit state and locks or unlocks the template selection to match it.
    ''' </summary>
    Private Sub SetHasChanged(value As Boolean)
        HasChanged = value
        ' Each label is given its combo's location, size, back colour and text and shown in its
        ' place, in the disabled colour, so the current selection stays visible but cannot be
        ' changed until the edit is saved or abandoned.
        If HasChanged Then
            'when a change occurs
            '- record the country/year/type text for later display
            CmbCountry.Visible = False
            cmbYear.Visible = False
            cmbRecordType.Visible = False

            lblType.Text = cmbRecordType.Text
            lblRegion.Text = CmbCountry.Text
            lblYear.Text = cmbYear.Text

            lblType.Location = cmbRecordType.Location
            lblRegion.Location = CmbCountry.Location
            lblYear.Location = cmbYear.Location

            lblType.Size = cmbRecordType.Size
            lblRegion.Size = CmbCountry.Size
            lblYear.Size = cmbYear.Size

            lblType.BackColor = cmbRecordType.BackColor
            lblRegion.BackColor = CmbCountry.BackColor
            lblYear.BackColor = cmbYear.BackColor

            lblType.ForeColor = ColourSchemeCurrent.ColourDisabled
            lblRegion.ForeColor = ColourSchemeCurrent.ColourDisabled
            lblYear.ForeColor = ColourSchemeCurrent.ColourDisabled

            lblType.TextAlign = ContentAlignment.MiddleLeft
            lblRegion.TextAlign = ContentAlignment.MiddleLeft
            lblYear.TextAlign = ContentAlignment.MiddleLeft

            lblType.Visible = True
            lblRegion.Visible = True
            lblYear.Visible = True
        Else
            'once changes are saved or abandoned - switch back to original control
            CmbCountry.Visible = True
            cmbYear.Visible = True
            cmbRecordType.Visible = True
            lblType.Visible = False
            lblRegion.Visible = False
            lblYear.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the main screen's keys before showing the form modally, because the load and display
    ''' code compares templates against them.
    ''' </summary>
    Friend Overloads Function ShowDialog(ThisCountry As String, ThisYear As String, ThisRecordType As String) As DialogResult
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        MainScreenCountry = ThisCountry
        MainScreenRecordType = ThisRecordType
        ' A main-screen year of "n/a", in any case, is stored as "0000", the year text used for
        ' templates with no year; save skips date validation for that year.
        If ThisYear.ToLower = "n/a" Then
            ThisYear = "0000"
        End If
        MainScreenYear = ThisYear
        Return MyBase.ShowDialog()
    End Function

    Private Sub frmCensusCreator_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Saves the window size and position on close; frmCensusCreator_Shown restores them.
        Opt.SaveFormSize(Me, False, True)
    End Sub

    Private Sub frmCensusCreator_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Unsaved template edits require confirmation; Cancel keeps the form open by setting
        ' e.Cancel.
        If HasChanged Then
            If ASMessageBox("Are you sure you want to close this screen without saving the template being edited?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmCensusCreator_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Registers a DPI-change handler that reruns Button_ScaleImage for the four flat list
        ' buttons, which are also scaled once at the end of this routine.
        AddDpiHandler(Me, "Button_ScaleImage", "DpiChangedAfterParent", cmdDownFlatButton, cmdUpFlatButton, cmdRemoveCensusColumnFlatButton, cmdAddCensusColumnFlatButton)
        SetColours()
        SetFormFont(Me, ASFont, False)
        ' If "Census" is among the record types it is selected here, which raises
        ' cmbRecordType_SelectedIndexChanged and fills the country list straight away.
        RecordTypeFill()
        SetIcon(Me)
        ' Index 0 selects the first fact option; ddlFact_SelectedIndexChanged then hides the
        ' custom fact box, which only index 3 shows.
        ddlFact.SelectedIndex = 0
        DisplayDDLColumnType()
        DisplayDDLRecordingPosition()
        DisplayDDLValidation()

        Button_ScaleImage(cmdDownFlatButton, Nothing)
        Button_ScaleImage(cmdAddCensusColumnFlatButton, Nothing)
        Button_ScaleImage(cmdRemoveCensusColumnFlatButton, Nothing)
        Button_ScaleImage(cmdUpFlatButton, Nothing)
    End Sub

    ''' <summary>
    ''' F1 opens the same help topic as the Help button; the form must have KeyPreview set for child
    ''' controls to pass this key on.
    ''' </summary>
    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            cmdHelp_Click(sender, Nothing)
        End If
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
        PanTop.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanButtons.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanColumnInfo.BackColor = ColourSchemeCurrent.ColourSubPanel
    End Sub

    ''' <summary>
    ''' Reloads the record type combo from CensusSettings.AllRecordTypes and selects "Census" when
    ''' that type exists.
    ''' </summary>
    Private Sub RecordTypeFill()
        cmbRecordType.Items.Clear()
        For Each item As String In CensusSettings.AllRecordTypes
            cmbRecordType.Items.Add(item)
        Next
        If cmbRecordType.Items.Contains("Census") Then
            cmbRecordType.SelectedItem = "Census"
        End If
    End Sub

    ''' <summary>
    ''' Changing the record type empties both lower combos and the editor, then lists only the
    ''' countries that have templates of the chosen type.
    ''' </summary>
    Private Sub cmbRecordType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecordType.SelectedIndexChanged
        cmbYear.Items.Clear()
        cmbYear.Text = ""
        CmbCountry.Items.Clear()
        CmbCountry.Text = ""
        cmdCancel_Click(sender, e)
        If cmbRecordType.SelectedIndex > -1 Then
            For Each item As String In CensusSettings.AllCountries(cmbRecordType.Text)
                CmbCountry.Items.Add(item)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Lists one year item for each template whose country and record type match the selections,
    ''' ignoring case; each item carries that template's census date.
    ''' </summary>
    Private Sub CmbCountry_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCountry.SelectedIndexChanged
        Dim itm As strucCmbDateItem

        cmbYear.Items.Clear()
        cmbYear.Text = ""
        ' cmdCancel_Click runs after the year list is emptied, so it finds no selected year and
        ' just clears and hides the editor.
        cmdCancel_Click(sender, e)

        If CmbCountry.SelectedIndex > -1 Then
            For Each cen In CensusSettings.items
                If cen.Country.ToLower = CmbCountry.SelectedItem.ToLower And cen.RecordType.ToLower = cmbRecordType.Text.ToLower Then

                    itm.CensusDate = cen.CensusDate
                    itm.CensusYear = cen.Year
                    cmbYear.Items.Add(itm)
                    cmbYear.Enabled = True
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Lets a country be typed: text equal to a list entry apart from case selects that entry; text
    ''' matching nothing empties the year list, leaving only the "n/a" placeholder.
    ''' </summary>
    Private Sub CmbCountry_TextChanged(sender As Object, e As EventArgs) Handles CmbCountry.TextChanged
        'A few additional checks are needed before this inferred match category is allowed to take
        '      effect - if the more predictive matching being done kicks in - it wins

        If CmbCountry.SelectedItem <> CmbCountry.Text Then
            Dim FoundMatch As Boolean = False
            For Each item As String In CmbCountry.Items
                If item.ToLower = CmbCountry.Text.ToLower Then
                    ' Selecting the item moves the caret, so the caret position is saved and
                    ' restored to let typing go on.
                    Dim st As Integer = CmbCountry.SelectionStart
                    CmbCountry.SelectedItem = item
                    CmbCountry.SelectionStart = st
                    FoundMatch = True
                    Exit For
                End If
            Next

            If FoundMatch = False Then
                'the DDL is no longer complete (after character deletion for example)
                Dim Focus As Boolean = False
                Dim st As Integer = 0
                Dim sl As Integer = 0
                ' Clearing the years and the editor can take focus away, so focus and the
                ' selection range are saved and restored when the user was typing in this box.
                If CmbCountry.Focused Then
                    Focus = True
                    sl = CmbCountry.SelectionLength
                    st = CmbCountry.SelectionStart
                End If
                cmbYear.Items.Clear()
                ' The placeholder's CensusDate of "-1" tells cmbYear_SelectedIndexChanged that
                ' choosing it means starting a new template.
                Dim itm As strucCmbDateItem = Nothing
                itm.CensusYear = "n/a"
                itm.CensusDate = "-1"
                cmbYear.Items.Add(itm)
                CmdNew.Enabled = False
                cmbYear.Text = ""
                cmdCancel_Click(sender, e)
                If Focus Then
                    CmbCountry.Focus()
                    CmbCountry.SelectionStart = st
                    CmbCountry.SelectionLength = sl
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Decides whether the year text can start a new template: any non-blank text enables New
    ''' unless CheckIfYearMatchesItem finds an existing year with exactly that text and selects it.
    ''' </summary>
    Private Sub cmbYear_TextChanged(sender As Object, e As EventArgs) Handles cmbYear.TextChanged
        'A few additional checks are needed before this inferred match category is allowed to take
        '      effect - if the more predictive matching being done kicks in - it wins
        If cmbYear.SelectedValue <> cmbYear.Text Then

            If (IsNumeric(cmbYear.Text) And Len(cmbYear.Text) = 4) Or cmbYear.Text.Trim.Length > 0 Then
                If Not CheckIfYearMatchesItem() Then
                    CmdNew.Enabled = True
                End If
            Else
                ' Blank year: the editor is cleared and New disabled, and focus and caret are put
                ' back because cmdCancel_Click can move them.
                Dim st As Integer = cmbYear.SelectionStart
                Dim sl As Integer = cmbYear.SelectionLength
                cmdCancel_Click(sender, e)
                CmdNew.Enabled = False
                cmbYear.Focus()
                cmbYear.SelectionStart = st
                cmbYear.SelectionLength = sl
            End If
        Else
            CmdNew.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing a real year loads its template; choosing the "-1" placeholder clears the editor and
    ''' enables New.
    ''' </summary>
    Private Sub cmbYear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbYear.SelectedIndexChanged
        If Not IgnoreYearSelectionChange Then
            Dim itm As strucCmbDateItem

            ' Only items whose CensusDate is not "-1" refer to a stored template.
            If cmbYear.SelectedIndex <> -1 AndAlso CType(cmbYear.SelectedItem, strucCmbDateItem).CensusDate <> "-1" Then
                cmdCancel_Click(sender, e)
                CmdNew.Enabled = False
                DisplayExistingCensusTemplate(False)
            Else
                cmdCancel_Click(sender, e)
                If CType(cmbYear.SelectedItem, strucCmbDateItem).CensusDate = "-1" Then
                    CmdNew.Enabled = True
                End If
            End If
            ' IgnoreYearSelectionChange lasts for one event and is reset once the event has been
            ' handled.
            IgnoreYearSelectionChange = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True when typed year text equals a listed CensusYear and that item has been
    ''' selected, which raises cmbYear_SelectedIndexChanged and loads the template.
    ''' </summary>
    Private Function CheckIfYearMatchesItem() As Boolean
        'in case the user has typed in a year that matches but a different case - update the box
        Dim Result As Boolean = False
        If cmbYear.SelectedValue <> cmbYear.Text Then

            For Each item In cmbYear.Items
                Dim IT As strucCmbDateItem = CType(item, strucCmbDateItem)
                If IT.CensusYear = cmbYear.Text Then
                    Dim st As Integer = cmbYear.SelectionStart
                    ' Selecting the item resets the caret, so the saved position is put back.
                    cmbYear.SelectedItem = IT
                    cmbYear.SelectionStart = st
                    Result = True
                    Exit For
                End If
            Next
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Asks before discarding unsaved edits; returns False when the user cancels and leaves
    ''' HasChanged set.
    ''' </summary>
    Private Function PreviousTemplateComplete() As Boolean
        Dim Result As Boolean = True
        If HasChanged Then
            If ASMessageBox("Are you sure you want to deal with a different census without saving this entry?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.OK Then
                SetHasChanged(False)
            Else
                Result = False
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Loads the stored template for the current three combo values into the editor, and warns when
    ''' it is the template the main screen's grid is using.
    ''' </summary>
    Private Sub DisplayExistingCensusTemplate(FromCancelForm As Boolean)
        'find the current census being edited
        CurrentCensus = FindCensusRecord()
        If CurrentCensus IsNot Nothing Then
            PanMain.Visible = True
            cmdDelete.Enabled = True
            txtdate.Enabled = True
            txtdate.Text = CurrentCensus.CensusDate
            ' A year of "0" is left out of the title, and " & " is doubled so the label shows a
            ' literal ampersand instead of a mnemonic underline.
            LabCensusTitle.Text = Replace(CurrentCensus.RecordType & ": " & CurrentCensus.Country & " " & IIf(CurrentCensus.Year = "0", "", CurrentCensus.Year), " & ", " && ")
            DisplayCensusInformation(CurrentCensus)
            ' Filling the controls raises their TextChanged/ValueChanged handlers, which call
            ' SetHasChanged(True); resetting it here afterwards keeps a just-loaded template
            ' unmodified.
            SetHasChanged(False)
            'has the user changed the census template for one already used on the main screen?
            If Not FromCancelForm Then
                ' A "0000" year from "n/a" also passes IsNumeric, so no-year templates get the
                ' warning too.
                If MainScreenYear <> "" And IsNumeric(MainScreenYear) Then
                    If CurrentCensus.Country = MainScreenCountry And CurrentCensus.Year = MainScreenYear And CurrentCensus.RecordType = MainScreenRecordType Then
                        If frmMain.GrdCensus IsNot Nothing AndAlso frmMain.GrdCensus.RowCount > 0 Then
                            ASMessageBox("Warning: If you make any changes to this census template then the census grid on the main form will be cleared and any details already entered will be lost. Choose a different template or close the form if you do not want this to happen.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, Nothing)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Validates the editor, builds a new clsCensus from it, replaces or adds it in
    ''' CensusSettings.items, writes the XML, then rebuilds the year list and reselects the saved
    ''' template.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim ThisYear As String

        ' A column shown with possible edits must first be saved by SaveColumnChange; if that
        ' fails validation the whole save stops.
        If SavedColumnChange OrElse (lstColumns.SelectedIndex <= -1 OrElse SaveColumnChange(lstColumns.SelectedIndex)) Then

            'Ensure census date and ref and fact and annotation is correct
            txtdate.Text = txtdate.Text.Trim
            ' Selecting a year whose text matches exactly makes cmbYear.SelectedIndex valid for
            ' the replace-or-add choice below.
            CheckIfYearMatchesItem()  'in case the user has typed in a year that matches but a different case - update the box
            ThisYear = cmbYear.Text.Trim

            If cmbRecordType.Text.Trim = "" Then
                ASMessageBox("You must select or enter a new record type", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If

            If CmbCountry.Text.Trim = "" Then
                ASMessageBox("You must select or enter a new country", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If

            If ThisYear.Length < 1 Then
                ASMessageBox("You must select or enter a year", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If

            ' And evaluates every operand, so ValidateCensusDate runs, normalising txtdate,
            ' whenever this test is reached, even for a "0000" year where the result is ignored.
            If txtdate.Text <> "" And Not ValidateCensusDate() And ThisYear <> "0000" Then
                'even if a year is selected a user can also specify specific dates for each census
                ASMessageBox("You must select a valid date for this census", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                txtdate.Focus()
                Exit Sub
            End If

            ' A template must have at least one column, including after all columns have been
            ' removed.
            If CensusColumnsCopy Is Nothing OrElse CensusColumnsCopy.Count = 0 Then
                ASMessageBox("You must create at least one column for this census", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If

            ' Index 3 of ddlFact is the custom fact option shown with txtfact by
            ' ddlFact_SelectedIndexChanged.
            If ddlFact.SelectedIndex = 3 And txtfact.Text.Trim.Length = 0 Then
                ASMessageBox("You must specify the custom fact", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                txtfact.Focus()
                Exit Sub
            End If

            ' Edit state is cleared before the combos are changed below, so their handlers do not
            ' ask about unsaved changes.
            SetHasChanged(False)
            ' A fresh object is built every time, so the stored template is swapped whole, never
            ' edited in place.
            Dim c As New clsCensus(CmbCountry.Text, ThisYear, txtdate.Text.ToUpper, TxtReference.Text, cmbRecordType.Text, 0, "")

            c.ColumnFrozen = NumFixedColumns.Value
            c.Columns.AddRange(CensusColumnsCopy)
            c.FactType = ddlFact.SelectedIndex
            If c.FactType = clsCensus.EnumCensusFactOption.CustomEvent Then
                c.CustomFact = txtfact.Text
            End If

            c.Save = True
            c.Modified = True

            'Save the new or updated census to the repository
            If CmbCountry.SelectedIndex > -1 And cmbYear.SelectedIndex > -1 Then
                For Each cen In CensusSettings.items
                    If cen.RecordType = cmbRecordType.Text And cen.Country = CmbCountry.Text And cen.Year = ThisYear Then
                        If MainScreenYear <> "" And MainScreenCountry <> "" And MainScreenRecordType <> "" Then
                            If cen.Country = MainScreenCountry And cen.Year = MainScreenYear And cen.RecordType = MainScreenRecordType Then
                                MainScreenCensusChanged = True
                            End If
                        End If
                        CensusSettings.items.Item(CensusSettings.items.IndexOf(cen)) = c
                        Exit For
                    End If
                Next
            Else
                'For a new entry
                CensusSettings.items.Add(c)
            End If

            'resort and save
            CensusSettings.SaveorLoadCensusXML(True, "", False, True)

            ' The year list is rebuilt from the saved data; z remembers the item for the template
            ' just saved, so selecting it reloads the template as it is now stored.
            cmbYear.Items.Clear()
            cmdCancel_Click(sender, e)
            Dim z As strucCmbDateItem = Nothing
            If CmbCountry.SelectedIndex > -1 And cmbRecordType.SelectedIndex > -1 Then
                For Each cen In CensusSettings.items
                    ' Same case-insensitive country and type filter as
                    ' CmbCountry_SelectedIndexChanged.
                    If cen.Country.ToLower = CmbCountry.SelectedItem.ToLower And cen.RecordType.ToLower = cmbRecordType.SelectedItem.tolower Then
                        Dim itm As strucCmbDateItem
                        itm.CensusDate = cen.CensusDate
                        itm.CensusYear = cen.Year
                        cmbYear.Items.Add(itm)
                        If cen Is c Then
                            z = itm
                        End If
                    End If
                Next cen
            End If
            ' Selecting z raises cmbYear_SelectedIndexChanged, which shows the saved template with
            ' HasChanged cleared.
            If cmbYear.Items.Contains(z) Then
                cmbYear.SelectedItem = z
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first template whose year equals the year text exactly and whose country and
    ''' record type match ignoring case; a blank year returns Nothing.
    ''' </summary>
    Private Function FindCensusRecord() As clsCensus
        If cmbYear.Text.Trim <> "" Then
            'find the existing census record amongst the census templates for this year/country
            For Each census In CensusSettings.items
                If census.Year = cmbYear.Text And census.Country.ToLower = CmbCountry.Text.ToLower And census.RecordType.ToLower = cmbRecordType.Text.ToLower Then
                    Return census
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Deletes the selected template after confirmation, writes the XML, then resets all three
    ''' combos to blank.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        ' A typed year that matches a listed item is selected first, so the three-selection test
        ' below can pass.
        CheckIfYearMatchesItem()  'in case the user has typed in a year that matches but a different case - update the box

        If CmbCountry.SelectedIndex > -1 And cmbYear.SelectedIndex > -1 And cmbRecordType.SelectedIndex > -1 Then
            If ASMessageBox("Are you sure you want to delete this template (" & cmbRecordType.Text & ": " & CmbCountry.Text & " " & cmbYear.Text & ")?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2, Nothing) = Windows.Forms.DialogResult.OK Then

                Dim cen As clsCensus = FindCensusRecord()
                ' Deleting the main screen's template is reported through MainScreenCensusChanged.
                If cen.Country = MainScreenCountry And cen.Year = MainScreenYear And cen.RecordType = MainScreenRecordType Then
                    MainScreenCensusChanged = True
                End If

                'Remove the census from the repository
                CensusSettings.items.Remove(cen)

                'Cancel the form
                cmdCancel_Click(sender, e)

                'Save the current census list
                CensusSettings.SaveorLoadCensusXML(True, "", False, True)

                'Update the year/country combo
                RecordTypeFill()
                cmbRecordType.SelectedIndex = -1
                cmbRecordType.Text = ""
                CmbCountry.SelectedIndex = -1
                CmbCountry.Text = ""
                cmbYear.SelectedIndex = -1
                cmbYear.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drops unsaved edits; with all three combos on listed items the stored template is shown
    ''' again, otherwise the editor stays hidden and empty.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ClearForm()
        PanMain.Visible = False
        SetHasChanged(False)
        If CmbCountry.SelectedIndex > -1 And cmbYear.SelectedIndex > -1 And cmbRecordType.SelectedIndex > -1 Then
            DisplayExistingCensusTemplate(True)
        End If
    End Sub

    ''' <summary>
    ''' Empties the template fields, the column list and the column detail panel;
    ''' PreviousSelectedIndex -1 stops the next list selection from saving a column that no longer
    ''' exists.
    ''' </summary>
    Private Sub ClearForm()
        LabCensusTitle.Text = "Census Information"
        txtdate.Text = ""
        TxtReference.Text = ""
        lstColumns.Items.Clear()
        cmdRemoveCensusColumnFlatButton.Visible = False

        PanTop.Enabled = True
        ClearColumnDetails()
        PanColumnInfo.Enabled = False
        PreviousSelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Copies a template's settings into the controls and its columns into a new CensusColumnsCopy,
    ''' one list entry per column showing its full title.
    ''' </summary>
    Private Sub DisplayCensusInformation(DisplayCensus As clsCensus)
        CheckForChange = False
        ' An empty Reference leaves the reference box as it is; callers such as cmdCancel_Click
        ' clear it first through ClearForm.
        If DisplayCensus.Reference <> "" Then
            TxtReference.Text = DisplayCensus.Reference
        End If

        NumFixedColumns.Value = DisplayCensus.ColumnFrozen
        If DisplayCensus.FactType = clsCensus.EnumCensusFactOption.CustomEvent Then
            txtfact.Text = DisplayCensus.CustomFact
        Else
            txtfact.Text = ""
        End If
        ' FactType is used directly as the ddlFact index, so the option order in ddlFact must
        ' follow EnumCensusFactOption.
        ddlFact.SelectedIndex = DisplayCensus.FactType

        lstColumns.Items.Clear()
        CensusColumnsCopy = New List(Of strucCensusColumns)
        For Each col In DisplayCensus.Columns
            CensusColumnsCopy.Add(col)
            lstColumns.Items.Add(col.FullTitle)
        Next
        CheckForChange = True
    End Sub

    ''' <summary>
    ''' The + and - keys in the column list act like the add and remove buttons.
    ''' </summary>
    Private Sub lstColumns_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstColumns.KeyPress
        If CStr(e.KeyChar) = "+" Then   'Plus
            cmdAddCensusColumn_Click(sender, Nothing)
        ElseIf CStr(e.KeyChar) = "-" Then 'Minus
            cmdRemoveCensusColumn_Click(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Moving to another column first saves the column being left; if that save fails, the
    ''' selection returns to it so the user can correct the fields.
    ''' </summary>
    Private Sub lstColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstColumns.SelectedIndexChanged
        If Not IgnoreColumnListClick Then
            If PreviousSelectedIndex <> lstColumns.SelectedIndex Then
                If PreviousSelectedIndex <> -1 And Not SavedColumnChange Then 'Check to see if changes have been saved for previous column
                    'Changes have yet to be saved - save changes
                    If SaveColumnChange(PreviousSelectedIndex) Then
                        'Save successful
                        'Ignore Column List Click once - as we are swapping rows
                        'If we do not do this - lstColumn loses track of currently selected row
                        IgnoreColumnListClick = False
                    Else
                        'Save unsuccessful
                        'Ignore Column List Click once - as we are swapping rows
                        'If we do not do this - lstColumn loses track of currently selected row
                        IgnoreColumnListClick = True
                        lstColumns.SelectedIndex = PreviousSelectedIndex
                        Exit Sub
                    End If
                End If

                'Enable / Disable up down buttons
                EnableDisableUpDownButtons()

                If lstColumns.SelectedIndex <> -1 Then
                    'Column selected
                    'Display details for selected column
                    SavedColumnChange = False
                    ' Selecting a column counts as an edit: the template is marked changed and the
                    ' column must be saved before another action.
                    SetHasChanged(True)
                    DisplayColumnDetails(lstColumns.SelectedIndex)
                    cmdRemoveCensusColumnFlatButton.Visible = True
                Else
                    cmdRemoveCensusColumnFlatButton.Visible = False
                End If
                PreviousSelectedIndex = lstColumns.SelectedIndex
            End If
        Else
            IgnoreColumnListClick = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the detail panel from CensusColumnsCopy(Colnum); the order matters, because setting
    ''' the column type runs ddlColumnType_SelectedIndexChanged, which can fill default titles and
    ''' resets the name format.
    ''' </summary>
    Private Sub DisplayColumnDetails(Colnum As Integer)
        PanColumnInfo.Enabled = True
        With CensusColumnsCopy(Colnum)
            'Set ' ColumnFullShortTitleMatch to false to stop
            'in TxtColumnTitle_TextChanged & txtColumnShortTitle_TextChanged
            'this updating the other control
            If (.FullTitle = "" And .ShortTitle = "") Or (.FullTitle = .ShortTitle) Then
                ColumnFullShortTitleMatch = True
            Else
                ColumnFullShortTitleMatch = False
            End If
            ' Titles are set before the type so the type handler sees them as non-blank and keeps
            ' them; a new column has blank titles, so it gets the type's defaults.
            TxtColumnTitle.Text = .FullTitle
            txtColumnShortTitle.Text = .ShortTitle
            numMinimumWidth.Value = .MinWidth
            ddlVisibility.SelectedIndex = .AutoTextVisibility

            If .RecordIfBlank Then
                ChkRecordifBlank.Checked = True
            Else
                ChkRecordifBlank.Checked = False
            End If
            lstListItems.Items.Clear()

            If .ItemList IsNot Nothing AndAlso .ItemList.Count > 0 Then
                For Each listitem In .ItemList
                    lstListItems.Items.Add(listitem)
                Next
            End If

            ' Going through -1 first makes the following selection raise SelectedIndexChanged even
            ' when the type equals the previous column's, so the type-specific controls are
            ' refreshed.
            ddlColumnType.SelectedIndex = -1
            For Each it In ddlColumnType.Items
                Dim itm As strucDDLColumnType = it
                If itm.ColumnType = .Column Then
                    ddlColumnType.SelectedItem = itm
                    Exit For
                End If
            Next

            DDLRecordingLocation.SelectedIndex = -1
            For Each it In DDLRecordingLocation.Items
                Dim itm As strucDDLRecordingLocation = it
                If itm.Location = .RecordingLocation Then
                    DDLRecordingLocation.SelectedItem = itm
                    Exit For
                End If
            Next

            ' An empty stored caption means the note uses the full title, so the box shows the
            ' title and keeps following it.
            If .NoteCaption = "" Then
                txtNoteCaption.Text = .FullTitle
                NoteCaptionSync = True
            Else
                txtNoteCaption.Text = .NoteCaption
                NoteCaptionSync = False
            End If
            labNoteCaption.Visible = .RecordingLocation <> EnumRecordingLocation.cDefault
            txtNoteCaption.Visible = labNoteCaption.Visible

            ' Format is kept as the index of the chosen name format in string form, "" meaning the
            ' first format; it is applied after the type handler has reset ddlFormat to index 0.
            If .Column = EnumCensusColumns.cName Then
                If .Format = "" Then
                    ddlFormat.SelectedIndex = 0
                Else
                    ddlFormat.SelectedIndex = .Format
                End If
            ElseIf .Column = EnumCensusColumns.cAge Then
                chkColumnAgeMonth.Checked = .AgeUseMonth
            End If

        End With
    End Sub

    ''' <summary>
    ''' Resets the column detail controls; 70 matches the minimum width given to a new column in
    ''' cmdAddCensusColumn_Click.
    ''' </summary>
    Private Sub ClearColumnDetails()
        TxtColumnTitle.Text = ""
        txtColumnShortTitle.Text = ""
        numMinimumWidth.Value = 70
        ChkRecordifBlank.Checked = False
        lstListItems.Items.Clear()
        ddlColumnType.SelectedIndex = -1
        DDLRecordingLocation.SelectedIndex = -1
        ddlValidation.SelectedIndex = -1
        ddlFormat.Visible = False
        labFormat.Visible = False
        chkColumnAgeMonth.Visible = False
    End Sub

    ''' <summary>
    ''' Moves the selected column up one place after saving it; nothing moves unless
    ''' SavedColumnChange is False, which selecting a column always sets.
    ''' </summary>
    Private Sub cmdUpFlatButton_Click(sender As Object, e As EventArgs) Handles cmdUpFlatButton.Click
        If lstColumns.SelectedIndex <> -1 Then
            If Not SavedColumnChange Then
                'Attempt to save current column changes
                If SaveColumnChange(lstColumns.SelectedIndex) Then
                    ' EnableDisableUpDownButtons hides this button on the first row, so
                    ' SelectedIndex - 1 is never below 0 here.
                    SwapColumns(lstColumns.SelectedIndex, lstColumns.SelectedIndex - 1)
                Else
                    'Unsuccessful save
                    Exit Sub
                End If
                EnableDisableUpDownButtons()
            End If
        End If
    End Sub

    Private Sub cmdDownFlatButton_Click(sender As Object, e As EventArgs) Handles cmdDownFlatButton.Click
        If lstColumns.SelectedIndex <> -1 Then
            If Not SavedColumnChange Then
                'Attempt to save current column changes
                If SaveColumnChange(lstColumns.SelectedIndex) Then
                    ' The down button is hidden on the last row, so SelectedIndex + 1 stays within
                    ' the list.
                    SwapColumns(lstColumns.SelectedIndex, lstColumns.SelectedIndex + 1)
                Else
                    'Unsuccessful save
                    Exit Sub
                End If
                EnableDisableUpDownButtons()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows up/down only where a move is possible: with 3 columns, row 0 shows only down, row 1
    ''' shows both, row 2 shows only up, and no selection shows neither.
    ''' </summary>
    Private Sub EnableDisableUpDownButtons()
        If lstColumns.SelectedIndex = lstColumns.Items.Count - 1 Or lstColumns.SelectedIndex = -1 Then
            cmdDownFlatButton.Visible = False
        Else
            cmdDownFlatButton.Visible = True
        End If

        If lstColumns.SelectedIndex <= 0 Then
            cmdUpFlatButton.Visible = False
        Else
            cmdUpFlatButton.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Exchanges two entries in CensusColumnsCopy and lstColumns together so their indexes stay
    ''' aligned, then selects the moved column at its new place.
    ''' </summary>
    Private Sub SwapColumns(FirstValue As Integer, SecondValue As Integer)
        Dim strucHolding As strucCensusColumns = CensusColumnsCopy(FirstValue)

        CensusColumnsCopy(FirstValue) = CensusColumnsCopy(SecondValue)
        CensusColumnsCopy(SecondValue) = strucHolding

        lstColumns.Items(FirstValue) = CensusColumnsCopy(FirstValue).FullTitle
        lstColumns.Items(SecondValue) = CensusColumnsCopy(SecondValue).FullTitle

        ' This selection raises lstColumns_SelectedIndexChanged; the column was already saved, so
        ' it only redisplays the details and sets SavedColumnChange False again.
        lstColumns.SelectedIndex = SecondValue
    End Sub

    ''' <summary>
    ''' Adds one item per EnumCensusColumns value, in enum order, titled by the value name with its
    ''' leading lowercase c characters removed, for example cName becomes Name.
    ''' </summary>
    Private Sub DisplayDDLColumnType()
        ddlColumnType.Items.Clear()
        Dim structVariable As strucDDLColumnType
        For Each item In [Enum].GetValues(GetType(EnumCensusColumns))
            Dim enumExample As EnumCensusColumns = CType(item, EnumCensusColumns)
            'Remove the 'c' from the title
            structVariable.Title = enumExample.ToString.TrimStart(CChar("c"))
            'Store the enumerated value
            structVariable.ColumnType = enumExample
            ddlColumnType.Items.Add(structVariable)
        Next
    End Sub

    ''' <summary>
    ''' Adds one item per EnumRecordingLocation value in enum order; values other than the census
    ''' and occupation notes are described as not recorded in a note.
    ''' </summary>
    Private Sub DisplayDDLRecordingPosition()
        DDLRecordingLocation.Items.Clear()
        Dim structVariable As strucDDLRecordingLocation
        For Each item In [Enum].GetValues(GetType(EnumRecordingLocation))
            Dim enumExample As EnumRecordingLocation = CType(item, EnumRecordingLocation)
            Select Case enumExample
                Case EnumRecordingLocation.cCensusNote
                    structVariable.Title = "Append to census event local note"
                Case EnumRecordingLocation.cOccupationNote
                    structVariable.Title = "Append to occupation event local note"
                Case Else
                    structVariable.Title = "Don't record in local note"
            End Select

            structVariable.Location = enumExample
            DDLRecordingLocation.Items.Add(structVariable)
        Next
    End Sub

    ''' <summary>
    ''' Adds one item per EnumValidationType value in enum order, with a description for each rule
    ''' and "No Validation" for any other value.
    ''' </summary>
    Private Sub DisplayDDLValidation()
        ddlValidation.Items.Clear()
        Dim structVariable As strucDDLValidation
        For Each item In [Enum].GetValues(GetType(EnumValidationType))
            Dim enumExample As EnumValidationType = CType(item, EnumValidationType)
            Select Case enumExample
                Case EnumValidationType.vLetters
                    structVariable.Title = "Letters and spaces only"
                Case EnumValidationType.vDigits
                    structVariable.Title = "Digits only"
                Case EnumValidationType.vAlphanumeric
                    structVariable.Title = "Letters, digits and spaces only"
                Case EnumValidationType.vDate
                    structVariable.Title = "Dates only"
                Case Else
                    structVariable.Title = "No Validation"
            End Select

            structVariable.ValidationType = enumExample
            ddlValidation.Items.Add(structVariable)
        Next
    End Sub

    ''' <summary>
    ''' Adds a blank Generic column after the selected one, or at the end when none is selected,
    ''' after saving any pending edits to the current column.
    ''' </summary>
    Private Sub cmdAddCensusColumn_Click(sender As Object, e As EventArgs) Handles cmdAddCensusColumnFlatButton.Click
        If Not SavedColumnChange AndAlso lstColumns.SelectedIndex > -1 AndAlso Not SaveColumnChange(lstColumns.SelectedIndex) Then 'Check to see if changes have been saved for previous column Then
            Exit Sub
        End If

        Dim InsertPoint As Integer
        Dim NewColumn As strucCensusColumns

        SetHasChanged(True)

        With NewColumn
            .FullTitle = ""
            .ShortTitle = ""
            .Column = EnumCensusColumns.cGeneric
            .MinWidth = 70
            .AutoTextVisibility = EnumAutoTextVisibility.vAlwaysDisplay
            .RecordIfBlank = False
            .Format = ""
            .AgeUseMonth = False
            .RecordingLocation = EnumRecordingLocation.cDefault
            ' RecordingLocation has just been set to cDefault, so this always leaves NoteCaption
            ' empty.
            If NoteCaptionSync Or .RecordingLocation = EnumRecordingLocation.cDefault Then
                .NoteCaption = ""
            Else
                .NoteCaption = txtNoteCaption.Text
            End If
            .ItemList = New List(Of strucCensusColumns.strucColumnItemList)
        End With

        If CensusColumnsCopy Is Nothing Then
            CensusColumnsCopy = New List(Of strucCensusColumns)
        End If
        If lstColumns.SelectedIndex = -1 Then
            'No Selection made - so add at the end
            CensusColumnsCopy.Add(NewColumn)
            InsertPoint = lstColumns.Items.Count
            lstColumns.Items.Add("")
        Else
            'Item selected so add after the currently selected index
            CensusColumnsCopy.Insert(lstColumns.SelectedIndex + 1, NewColumn)
            InsertPoint = lstColumns.SelectedIndex + 1
            lstColumns.Items.Insert(InsertPoint, "")
        End If

        PanColumnInfo.Enabled = True
        ' Setting PreviousSelectedIndex to -1 stops the selection handler from saving again: the
        ' old column was saved above and its index may have shifted.
        PreviousSelectedIndex = -1
        ' Selecting the new row shows it; its blank titles let the type handler fill the Generic
        ' defaults and update the empty list entry.
        lstColumns.SelectedIndex = InsertPoint
    End Sub
    ''' <summary>
    ''' Copies the full title into the column list when leaving the title box, so the list shows the
    ''' new title before the column is saved.
    ''' </summary>
    Private Sub TxtColumnTitle_LostFocus(sender As Object, e As EventArgs) Handles TxtColumnTitle.LostFocus
        If lstColumns.SelectedItem Is Nothing Then Exit Sub
        If TxtColumnTitle.Text <> lstColumns.SelectedItem Then
            lstColumns.Items(lstColumns.SelectedIndex) = TxtColumnTitle.Text
        End If
    End Sub
    ''' <summary>
    ''' Removes the selected column from both lists and selects the one now at its place, or the one
    ''' before when the last column was removed.
    ''' </summary>
    Private Sub cmdRemoveCensusColumn_Click(sender As Object, e As EventArgs) Handles cmdRemoveCensusColumnFlatButton.Click
        Dim DeleteIndex As Integer
        If lstColumns.SelectedIndex > -1 Then
            SetHasChanged(True)
            ' The removed column has nothing to save, so the selection change below must not call
            ' SaveColumnChange for it.
            SavedColumnChange = True
            DeleteIndex = lstColumns.SelectedIndex
            CensusColumnsCopy.RemoveAt(DeleteIndex)
            lstColumns.Items.RemoveAt(DeleteIndex)
            'Check to see if it was the last item in the list
            'in this case change the index the one prior
            If DeleteIndex > lstColumns.Items.Count - 1 Then
                DeleteIndex = DeleteIndex - 1
            End If
            lstColumns.SelectedIndex = DeleteIndex
        End If
    End Sub
    ''' <summary>
    ''' Checks the detail panel and, if valid, writes it into CensusColumnsCopy(ColNum); returns
    ''' False and focuses the first field that fails.
    ''' </summary>
    Private Function SaveColumnChange(ColNum As Integer) As Boolean
        Dim result As Boolean = False

        If ColNum > -1 Then
            If TxtColumnTitle.Text.Trim.Length = 0 Then
                ASMessageBox("You must enter a title for this column", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                TxtColumnTitle.Focus()
            ElseIf txtColumnShortTitle.Text.Trim.Length = 0 Then
                ASMessageBox("You must enter a short title for this column", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                txtColumnShortTitle.Focus()
            ElseIf CType(DDLRecordingLocation.SelectedItem, strucDDLRecordingLocation).Location <> EnumRecordingLocation.cDefault And Not NoteCaptionSync And txtNoteCaption.Text.Trim = "" Then
                ASMessageBox("The note caption can not be blank for this column", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                txtNoteCaption.Focus()
            Else
                ' The column is read, changed and then stored back at its index, so changes reach
                ' CensusColumnsCopy only through the final assignment.
                Dim strucVariable As strucCensusColumns = CensusColumnsCopy(ColNum)

                'Save updated column information
                strucVariable.Column = CType(ddlColumnType.SelectedItem, strucDDLColumnType).ColumnType
                strucVariable.FullTitle = TxtColumnTitle.Text
                strucVariable.ShortTitle = txtColumnShortTitle.Text
                ' Format is stored only for Name columns and cleared for others; AgeUseMonth is
                ' only updated for Age columns and kept as it was otherwise.
                If strucVariable.Column = EnumCensusColumns.cName Then
                    strucVariable.Format = ddlFormat.SelectedIndex.ToString
                Else
                    strucVariable.Format = ""
                End If
                If strucVariable.Column = EnumCensusColumns.cAge Then
                    strucVariable.AgeUseMonth = chkColumnAgeMonth.Checked
                End If
                strucVariable.MinWidth = numMinimumWidth.Value
                strucVariable.AutoTextVisibility = ddlVisibility.SelectedIndex

                strucVariable.RecordingLocation = CType(DDLRecordingLocation.SelectedItem, strucDDLRecordingLocation).Location
                strucVariable.RecordIfBlank = ChkRecordifBlank.Checked
                ' An empty NoteCaption means "use the full title", which DisplayColumnDetails
                ' reads back as caption sync switched on.
                If strucVariable.RecordingLocation = EnumRecordingLocation.cDefault Or NoteCaptionSync Or txtNoteCaption.Text.Trim = "" Then
                    strucVariable.NoteCaption = ""
                Else
                    strucVariable.NoteCaption = txtNoteCaption.Text
                End If
                'Start a new list and refresh - it's simpler
                strucVariable.ItemList = New List(Of strucCensusColumns.strucColumnItemList)
                For Each lstItem In lstListItems.Items
                    Dim item As strucCensusColumns.strucColumnItemList = lstItem
                    strucVariable.ItemList.Add(item)
                Next

                CensusColumnsCopy(ColNum) = strucVariable
                result = True
                SavedColumnChange = True
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns True for non-blank text that ModDates can read as a GEDCOM date, and replaces the
    ''' box's text with its standard form as a side effect.
    ''' </summary>
    Private Function ValidateCensusDate(Optional showerror As Boolean = True) As Boolean
        If txtdate.Text.Trim <> "" And ModDates.TryNormaliseToStandardGEDCOMDate(txtdate.Text, True) Then
            txtdate.Text = ModDates.NormaliseToStandardGEDCOMDate(txtdate.Text)
            Return True
        End If
        Return False
    End Function

    Private Sub txtdate_Leave(sender As Object, e As EventArgs) Handles txtdate.Leave
    End Sub
    Private Sub txtdate_LostFocus(sender As Object, e As EventArgs) Handles txtdate.LostFocus
        ' Normalises a valid date when leaving the box; invalid text is left for cmdSave_Click to
        ' report.
        ValidateCensusDate(False) ' no need to throw error - done at save
    End Sub
    Private Sub txtdate_TextChanged(sender As Object, e As EventArgs) Handles txtdate.TextChanged
        ' Any date edit, including one made while loading a template, marks the form changed;
        ' DisplayExistingCensusTemplate clears the flag after loading.
        SetHasChanged(True)
    End Sub

    Private Sub TxtReference_TextChanged(sender As Object, e As EventArgs) Handles TxtReference.TextChanged
        SetHasChanged(True)
    End Sub
    Private Sub NumFixedColumns_ValueChanged(sender As Object, e As EventArgs) Handles NumFixedColumns.ValueChanged
        SetHasChanged(True)
    End Sub
    ''' <summary>
    ''' Sets which detail controls apply to the chosen column type, and fills default titles and
    ''' width for a column whose titles are both blank.
    ''' </summary>
    Private Sub ddlColumnType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlColumnType.SelectedIndexChanged
        Dim WorkingEnum As strucDDLColumnType = CType(ddlColumnType.SelectedItem, strucDDLColumnType)
        'Show and hide various properties based on the column type

        'Make visible as all columns possess a recording location
        LabRecording.Visible = True
        DDLRecordingLocation.Visible = True
        ChkRecordifBlank.Visible = True
        chkColumnAgeMonth.Visible = False

        Select Case WorkingEnum.ColumnType
            ' Only relationship, marriage condition, gender and generic columns have a pick list;
            ' generic has no built-in default list.
            Case EnumCensusColumns.cRelationship, EnumCensusColumns.cMarriageCondition, EnumCensusColumns.cGender, EnumCensusColumns.cGeneric
                'List Item required so show list items
                LabListItems.Visible = True
                lstListItems.Visible = True
                cmdEditListItem.Visible = True
                If WorkingEnum.ColumnType = EnumCensusColumns.cGeneric Then
                    CmdDefaultListItems.Visible = False
                Else
                    CmdDefaultListItems.Visible = True
                End If
            Case Else
                'No List Item required
                LabListItems.Visible = False
                lstListItems.Visible = False
                cmdEditListItem.Visible = False
                CmdDefaultListItems.Visible = False
        End Select

        ' Defaults come from CensusSettings.ReturnDefaultCensusColumnDetails for the type, and the
        ' list entry is renamed to match the new full title.
        If txtColumnShortTitle.Text = "" And TxtColumnTitle.Text = "" Then
            Dim w As strucCensusColumns = CensusSettings.ReturnDefaultCensusColumnDetails(WorkingEnum.ColumnType)
            txtColumnShortTitle.Text = w.ShortTitle
            TxtColumnTitle.Text = w.FullTitle
            If TxtColumnTitle.Text <> lstColumns.SelectedItem Then
                lstColumns.Items(lstColumns.SelectedIndex) = TxtColumnTitle.Text
            End If
            numMinimumWidth.Value = w.MinWidth
            ddlVisibility.SelectedIndex = 0
        End If

        ' The name format list is rebuilt and reset to the first format each time Name is chosen;
        ' DisplayColumnDetails puts a stored format back afterwards.
        If WorkingEnum.ColumnType = EnumCensusColumns.cName Then
            'Only Name has a format
            labFormat.Visible = True
            ddlFormat.Visible = True
            ddlFormat.Items.Clear()
            ddlFormat.Items.AddRange(New Object() {"Given names Surname", "Surname, Given name"})
            ddlFormat.SelectedIndex = 0
        Else
            labFormat.Visible = False
            ddlFormat.Visible = False
        End If

        If WorkingEnum.ColumnType = EnumCensusColumns.cAge Then
            chkColumnAgeMonth.Visible = True
        End If
    End Sub

    Private Sub EnableCountryAndYearDropDowns()
        cmbRecordType.Visible = True
        CmbCountry.Visible = True
        cmbYear.Visible = True
        lblType.Visible = False
        lblRegion.Visible = False
        lblYear.Visible = False
    End Sub


    ''' <summary>
    ''' Starts an empty template for the typed type, country and year after checking that all three
    ''' are filled and no template already uses them.
    ''' </summary>
    Private Sub CmdNew_Click(sender As Object, e As EventArgs) Handles CmdNew.Click
        If cmbRecordType.Text = "" Then
            ASMessageBox("You must choose or type in a record type", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If
        If CmbCountry.Text = "" Then
            ASMessageBox("You must choose or type in a region for this template", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If
        If cmbYear.Text = "" Then
            ASMessageBox("You must choose or type in a year or description for this census template", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        Dim cen As clsCensus = FindCensusRecord()
        If cen IsNot Nothing Then
            ASMessageBox("There is already a template for that record type, region and year/description", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        ' A census date can only be entered when the year is four digits, such as "1881"; a
        ' description such as "Register" disables the date box.
        If IsNumeric(cmbYear.Text) And Len(cmbYear.Text) = 4 Then
            txtdate.Enabled = True
        Else
            txtdate.Enabled = False
        End If
        ' Setting these boxes raises their change handlers when the text differs, which mark the
        ' form changed.
        txtdate.Text = ""
        TxtReference.Text = ""
        NumFixedColumns.Value = 0
        lstColumns.Items.Clear()

        CensusColumnsCopy = New List(Of strucCensusColumns)

        ClearColumnDetails()

        cmdDelete.Enabled = False
        PanMain.Visible = True
    End Sub

    ''' <summary>
    ''' Copies the current template's settings and working columns into the paste buffer and enables
    ''' Paste.
    ''' </summary>
    Private Sub cmdCopyCensus_Click(sender As Object, e As EventArgs) Handles cmdCopyCensus.Click
        PasteBufferCensus = New clsCensus(CmbCountry.Text, cmbYear.Text, txtdate.Text, TxtReference.Text, "Census", 0, "")
        PasteBufferCensus.ColumnFrozen = NumFixedColumns.Value
        PasteBufferCensus.Columns.AddRange(CensusColumnsCopy)
        cmdPaste.Enabled = True
    End Sub

    Private Sub cmdPaste_Click(sender As Object, e As EventArgs) Handles cmdPaste.Click
        ' Loads the buffered columns, frozen count and reference into the open template; the
        ' census date is not taken from the buffer.
        DisplayCensusInformation(PasteBufferCensus)
        SetHasChanged(True)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the list item editor for the current column, passing its title, region, year and
    ''' column type.
    ''' </summary>
    Private Sub cmdEditListItem_Click(sender As Object, e As EventArgs) Handles cmdEditListItem.Click
        Dim ColType As EnumCensusColumns = CType(ddlColumnType.SelectedItem, strucDDLColumnType).ColumnType
        Dim LineEdit As New frmCensusCreatorItems With {
            .Owner = Me
        }
        ChangeStartUpPositionIfNecessary(LineEdit, Me)
        LineEdit.ShowDialog(TxtColumnTitle.Text, CmbCountry.Text, cmbYear.Text, ColType)
        LineEdit.Dispose()
    End Sub


    ''' <summary>
    ''' Replaces the pick list with the built-in defaults for relationship, marriage condition or
    ''' gender; any other type leaves the list empty.
    ''' </summary>
    Private Sub CmdDefaultListItems_Click(sender As Object, e As EventArgs) Handles CmdDefaultListItems.Click
        Dim newlist As New List(Of strucCensusColumns.strucColumnItemList)
        lstListItems.Items.Clear()
        Select Case CType(ddlColumnType.SelectedItem, strucDDLColumnType).ColumnType
            Case EnumCensusColumns.cRelationship
                CensusSettings.PopulateRelationshipItemList(newlist)
            Case EnumCensusColumns.cMarriageCondition
                CensusSettings.PopulateMarriageConditionItemList(newlist)
            Case EnumCensusColumns.cGender
                CensusSettings.PopulateGenderItemList(newlist)
        End Select
        For Each item In newlist
            lstListItems.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Keeps the short title and note caption following the full title while their sync flags are
    ''' on.
    ''' </summary>
    Private Sub TxtColumnTitle_TextChanged(sender As Object, e As EventArgs) Handles TxtColumnTitle.TextChanged
        If ColumnFullShortTitleMatch Then txtColumnShortTitle.Text = TxtColumnTitle.Text
        If NoteCaptionSync Then txtNoteCaption.Text = TxtColumnTitle.Text
    End Sub

    Private Sub txtColumnShortTitle_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColumnShortTitle.KeyUp
        ' Any key pressed in the short title box stops it following the full title for the rest of
        ' this column's display.
        ColumnFullShortTitleMatch = False
    End Sub

    Private Sub txtColumnShortTitle_TextChanged(sender As Object, e As EventArgs) Handles txtColumnShortTitle.TextChanged

    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp("50", HelpNavigator.Topic, True)
    End Sub

    Private Sub menResetCensusTemplates_Click(sender As Object, e As EventArgs)
        'not currently used
    End Sub
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Opens the import/export form in export mode; the templates in memory are not changed here.
    ''' </summary>
    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        Dim frm = New frmCensusCreatorImportExport With {
            .Owner = Me
        }
        ChangeStartUpPositionIfNecessary(frm, Me)
        frm.ShowDialog(EnumTemplateImportExportType.ExportCensus)
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' After an import the template set may differ, so the editor is hidden and the selections
    ''' cleared.
    ''' </summary>
    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        Dim frm As New frmCensusCreatorImportExport With {
            .Owner = Me
        }
        ChangeStartUpPositionIfNecessary(frm, Me)
        frm.ShowDialog(EnumTemplateImportExportType.ImportCensus)
        frm.Dispose()
        ClearForm()
        PanMain.Visible = False
        SetHasChanged(False)
        cmbRecordType.Text = ""
        cmbRecordType.SelectedIndex = -1
        CmbCountry.Text = ""
        CmbCountry.SelectedIndex = -1
        cmbYear.Text = ""
    End Sub

    ''' <summary>
    ''' After a reset the stored templates may differ, so the editor and the country and year
    ''' selections are cleared.
    ''' </summary>
    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        Dim frm As New frmCensusCreatorImportExport With {
            .Owner = Me
        }
        ChangeStartUpPositionIfNecessary(frm, Me)
        frm.ShowDialog(EnumTemplateImportExportType.ResetCensus)
        frm.Dispose()
        ClearForm()
        PanMain.Visible = False
        SetHasChanged(False)
        CmbCountry.Text = ""
        CmbCountry.SelectedIndex = -1
        cmbYear.Text = ""
    End Sub

    ''' <summary>
    ''' Lets a record type be typed: text equal to a list entry apart from case selects it, and text
    ''' matching nothing empties the country and year lists and the editor.
    ''' </summary>
    Private Sub cmbRecordType_TextChanged(sender As Object, e As EventArgs) Handles cmbRecordType.TextChanged
        'A few additional checks are needed before this inferred match category is allowed to take
        '      effect - if the more predictive matching being done kicks in - it wins

        If cmbRecordType.SelectedItem <> cmbRecordType.Text Then
            Dim FoundMatch As Boolean = False
            For Each item As String In cmbRecordType.Items
                If item.ToLower = cmbRecordType.Text.ToLower Then
                    Dim st As Integer = cmbRecordType.SelectionStart
                    cmbRecordType.SelectedItem = item
                    cmbRecordType.SelectionStart = st
                    FoundMatch = True
                    Exit For
                End If
            Next

            If FoundMatch = False Then
                'the DDL is no longer complete (after character deletion for example)
                Dim Focus As Boolean = False
                Dim st As Integer = 0
                Dim sl As Integer = 0
                ' Clearing the lower combos can take focus away, so focus and selection are saved
                ' and restored when the user was typing here.
                If cmbRecordType.Focused Then
                    Focus = True
                    sl = cmbRecordType.SelectionLength
                    st = cmbRecordType.SelectionStart
                End If
                CmbCountry.Items.Clear()
                cmbYear.Items.Clear()
                CmdNew.Enabled = False
                CmbCountry.Text = ""
                cmbYear.Text = ""
                cmdCancel_Click(sender, e)
                If Focus Then
                    cmbRecordType.Focus()
                    cmbRecordType.SelectionStart = st
                    cmbRecordType.SelectionLength = sl
                End If
            End If
        End If
    End Sub

    Private Sub ddlFact_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlFact.SelectedIndexChanged
        ' Only index 3, the custom fact option, shows the custom fact caption and text box.
        lblFact.Visible = ddlFact.SelectedIndex = 3
        txtfact.Visible = lblFact.Visible
    End Sub

    Private Sub DDLRecordingLocation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DDLRecordingLocation.SelectedIndexChanged
        ' Index 0 is treated as not recording into a note, so the blank-recording option and the
        ' caption are disabled or hidden for it.
        If DDLRecordingLocation.SelectedIndex = 0 Then
            ChkRecordifBlank.Enabled = False
            labNoteCaption.Visible = False
            txtNoteCaption.Visible = False
        Else
            ChkRecordifBlank.Enabled = True
            labNoteCaption.Visible = True
            txtNoteCaption.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Caption sync switches off once the caption differs from the full title and back on when it
    ''' equals the title again.
    ''' </summary>
    Private Sub txtNoteCaption_TextChanged(sender As Object, e As EventArgs) Handles txtNoteCaption.TextChanged
        If txtNoteCaption.Text <> TxtColumnTitle.Text Then
            NoteCaptionSync = False
        Else
            NoteCaptionSync = True
        End If
    End Sub

    Private Sub frmCensusCreator_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Opt.LoadFormSize(Me, False)
    End Sub

    ''' <summary>
    ''' Picks the list button image by control name and scales it for the form's current DPI; an
    ''' unknown name stops in the debugger and leaves the image unchanged.
    ''' </summary>
    Private Sub Button_ScaleImage(sender As Object, e As EventArgs)
        ' tool to scale unscalable buttons
        Dim img As Image = Nothing
        Select Case sender.Name
            Case "cmdDownFlatButton"
                img = My.Resources.ASResources.listmovedown
            Case "cmdUpFlatButton"
                img = My.Resources.ASResources.listmoveup
            Case "cmdRemoveCensusColumnFlatButton"
                img = My.Resources.ASResources.listremove
            Case "cmdAddCensusColumnFlatButton"
                img = My.Resources.ASResources.listadd
            Case Else
                Debugger.Break()
        End Select
        If img IsNot Nothing Then
            CType(sender, clsExtendedButton).Image = UpdateImageForCurrentDpi(img, Me)
        End If
    End Sub

End Class
