' Handles the main form's Help, update-check, support and toolbar commands, and switches the entry
' screen between source entry types. Entry types are two-digit string codes held in
' CurrentEntryType: "01" census, "02" baptism, "03" marriage, "04" death, "05" burial, "06" birth,
' "07" will/probate, "08" MI and "10" adding images to an existing source. CurrentEntryTypeChange
' saves the new code and calls DisplayCurrentEntryTypePanel, which refreshes the toolbar
' highlight, resets that type's controls and runs its setup routine. The census grid handlers keep
' CensusIndividuals, the grid rows and CensusKeyPerson aligned by index, so a row move must change
' all three together.
Imports System.Xml

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub menDonate_Click(sender As Object, e As EventArgs) Handles menDonate.Click
        ShowDialogForm(Of frmDonate)(Me)
    End Sub
    Private Sub tsbHelp_Click(sender As Object, e As EventArgs) Handles tsbHelp.Click
        ShowHelp(20)
    End Sub
    Private Sub MenHelpGettingStarted_Click(sender As Object, e As EventArgs) Handles MenHelpGettingStarted.Click
        ShowHelp(10)
    End Sub
    Private Sub MenHelpContents_Click(sender As Object, e As EventArgs) Handles MenHelpContents.Click
        ShowHelp(, HelpNavigator.TableOfContents)
    End Sub
    Private Sub MenHelpIndex_Click(sender As Object, e As EventArgs) Handles MenHelpIndex.Click
        ShowHelp(, HelpNavigator.Index)
    End Sub
    Private Sub MenHelpSearch_Click(sender As Object, e As EventArgs) Handles MenHelpSearch.Click
        ShowHelp(, HelpNavigator.Find)
    End Sub
    Private Sub menUpdates_Click(sender As Object, e As EventArgs) Handles menUpdates.Click
        UpdateCheck(True)
    End Sub
    ''' <summary>
    ''' Returns True only when the stored UTC timestamp parses and DateDiff counts more than two day
    ''' boundaries since then. For example, a check stored on the 1st gives 3 on the 4th, so this
    ''' returns True.
    ''' </summary>
    Private Function VersionCheck() As Boolean
        'returns true if version check required, false if not

        Dim LastCheck As Date

        If Date.TryParse(Opt.GetStringValue("UpdateCheckDateTime"), LastCheck) AndAlso DateDiff(DateInterval.Day, LastCheck, Date.UtcNow) > 2 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reads an XML document from the address in the options and compares its Version with the
    ''' running product version. A manual check reports "up to date" and any error; an automatic
    ''' check stays silent in both cases.
    ''' </summary>
    Private Sub UpdateCheck(ManualCheck As Boolean)

        Try
            Dim xmlUpdateDoc As New XmlDocument
            Dim NewVersion As String
            Dim Info As String
            Dim Download As String

            ' If Load throws, the timestamp below is never written, so a failed download does not
            ' count as a completed check.
            xmlUpdateDoc.Load(Opt.GetStringValue("UpdateCheckAddress"))
            Opt.SetStringValue("UpdateCheckDateTime", Date.UtcNow.ToString("s"))

            Dim OurNodes As XmlNode = xmlUpdateDoc.DocumentElement

            NewVersion = ""
            Info = ""
            Download = ""

            ' Only direct children of the root element are read. When a name appears more than
            ' once, the last one wins. Any that are missing stay as empty strings.
            For Each SingleNode As XmlNode In OurNodes.ChildNodes
                If SingleNode.Name = "Version" Then
                    NewVersion = SingleNode.InnerXml
                ElseIf SingleNode.Name = "Info" Then
                    ' InnerXml keeps entity escaping, so an ampersand in a link comes back as
                    ' &amp;. Only that entity is turned back; others stay escaped.
                    Info = SingleNode.InnerXml.Replace("&amp;", "&")
                ElseIf SingleNode.Name = "Download" Then
                    Download = SingleNode.InnerXml.Replace("&amp;", "&")
                End If
            Next SingleNode

            ' frmUpdates is shown modally with the new version, info and download text. Calling it
            ' inside the image-viewer before/after pair brackets the modal dialog with that pair,
            ' and the form is disposed once it closes.
            If IsLaterVersion(NewVersion, GetApplicationProductVersion) Then
                ImageViewerVisibleCheckBefore()
                With New frmUpdates()
                    .Owner = Me
                    .StartPosition = FormStartPosition.WindowsDefaultLocation
                    .ShowDialog(NewVersion, Info, Download)
                    .Dispose()
                End With
                ImageViewerVisibleCheckAfter()
            Else
                If ManualCheck Then
                    ASMessageBox("You already have the latest version of Ancestral Sources.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            End If
        Catch ex As Exception
            If ManualCheck Then
                ASMessageBox("Error checking for update: " & ex.Message, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' FocusIndividual of -1 means no focus individual. Unchecking the box clears it only when the
    ''' focused person is the one currently selected.
    ''' </summary>
    Private Sub ChkFocusIndividual_CheckedChanged(sender As Object, e As EventArgs) Handles ChkFocusIndividual.CheckedChanged
        If ChkFocusIndividual.Checked = False AndAlso FocusIndividual <> -1 And SelectedIndividual = FocusIndividual Then
            FocusIndividual = -1
        End If
    End Sub

    ''' <summary>
    ''' Any keypress in the plain source text marks it as hand-edited. It also unchecks and disables
    ''' chkAuto, so the box cannot be switched back on from here.
    ''' </summary>
    Private Sub txtSourceText_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSourceText.KeyPress
        SourceTextEdited = True
        If chkAuto.Checked Then chkAuto.Checked = False
        chkAuto.Enabled = False
    End Sub

    ''' <summary>
    ''' The earlier auto state and edited flag are copied into the Previous fields before this
    ''' handler overwrites them. Reordering these lines would lose the values from before the edit.
    ''' The RTF saved last is the text after the update.
    ''' </summary>
    Private Sub rtfSource_TextUpdated() Handles rtfSource.TextUpdated
        SourceTextEditedPreviousAutoStatus = chkAuto.Checked
        SourceTextEditedTime = Now()
        SourceTextEditedPreviousValue = SourceTextEdited
        SourceTextEdited = True
        If chkAuto.Checked Then chkAuto.Checked = False
        chkAuto.Enabled = False
        SourceTextEditedPreviousText = rtfSource.TextRTF
    End Sub

    Private Sub menAddViewImages_Click(sender As Object, e As EventArgs) Handles menAddViewImages.Click
        ' The images link handler runs with a null event argument, so that handler must not read
        ' e.
        LnkImages_LinkClicked(sender, Nothing)
    End Sub

    Private Sub menSupportForum_Click(sender As Object, e As EventArgs) Handles menSupportForum.Click
        ' OpenAddress hands a URL or mailto to the shell (xdg-open under Mono), so the default
        ' browser or mail client opens it.
        OpenAddress("https://forum.example/viewforum.php?f=34")
    End Sub

    Private Sub menSupportEmail_Click(sender As Object, e As EventArgs) Handles menSupportEmail.Click
        OpenAddress("mailto:support@helpdesk.example")
    End Sub

    Private Sub menWelcome_Click(sender As Object, e As EventArgs) Handles menWelcome.Click
        ' The welcome form opens modeless and is owned by the main form. Nothing here disposes it.
        With New frmWelcome
            .StartPosition = FormStartPosition.WindowsDefaultLocation
            .Owner = Me
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Commits a pending census-grid cell edit before rows are moved. Clearing CurrentCell and then
    ''' restoring it makes the grid leave and re-enter the cell, which completes the row's edit. It
    ''' returns False only when this throws; a refused EndEdit still returns True.
    ''' </summary>
    Private Function CompleteEditAttempt() As Boolean
        CompleteEditAttempt = True
        Try
            If GrdCensus.IsCurrentCellInEditMode Then
                Dim CurrentCell As DataGridViewCell
                CurrentCell = GrdCensus.CurrentCell
                If GrdCensus.EndEdit() Then
                    GrdCensus.CurrentCell = Nothing
                    GrdCensus.CurrentCell = CurrentCell
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The pending edit is committed before the move because MoveCensusGridRow removes and
    ''' re-inserts the current row.
    ''' </summary>
    Private Sub tsbCensusGridMoveUp_Click(sender As Object, e As EventArgs) Handles tsbCensusGridMoveUp.Click, menCensusGridMoveUp.Click
        If GrdCensus.CurrentCell Is Nothing Then Exit Sub
        If CompleteEditAttempt() = False Then
            Exit Sub
        End If
        Call HideTreeView()
        Call MoveCensusGridRow(GrdCensus.CurrentCell.RowIndex, GrdCensus.CurrentCell.ColumnIndex, True)
    End Sub
    Private Sub tsbCensusGridMoveDown_Click(sender As Object, e As EventArgs) Handles tsbCensusGridMoveDown.Click, menCensusGridMoveDown.Click
        If GrdCensus.CurrentCell Is Nothing Then Exit Sub
        If CompleteEditAttempt() = False Then
            Exit Sub
        End If
        Call HideTreeView()
        Call MoveCensusGridRow(GrdCensus.CurrentCell.RowIndex, GrdCensus.CurrentCell.ColumnIndex, False)
    End Sub

    ''' <summary>
    ''' Moves one row by one place in both CensusIndividuals and the grid, then keeps the current
    ''' cell on the moved row. CensusKeyPerson is a row index, so it follows the move. For example,
    ''' moving row 3 up with the key person at 3 sets it to 2; if the key person was at 2, it
    ''' becomes 3.
    ''' </summary>
    Private Sub MoveCensusGridRow(RowID As Integer, ColID As Integer, MoveUp As Boolean)
        Dim MoveIndividual As CensusIndividual = CType(CensusIndividuals(RowID), CensusIndividual)
        Dim RemoveRow As DataGridViewRow = GrdCensus.CurrentRow
        Dim DoAutoTextUpdate As Boolean = False
        ' This bound check must come before both RemoveAt calls. Otherwise a row at the edge would
        ' be removed and then inserted at index -1 or past the end.
        If (MoveUp AndAlso RowID < 1) OrElse (Not MoveUp AndAlso RowID >= CensusIndividuals.Count - 1) Then Exit Sub
        CensusIndividuals.RemoveAt(RowID)
        GrdCensus.Rows.RemoveAt(RowID)
        ' Moving up needs RowID of at least 1, and moving down needs a row below. Otherwise the
        ' check above returns before anything is removed.
        If MoveUp Then
            CensusIndividuals.Insert(RowID - 1, MoveIndividual)
            GrdCensus.Rows.Insert(RowID - 1, RemoveRow)
            GrdCensus.CurrentCell = GrdCensus(ColID, RowID - 1)
            If CensusKeyPerson >= 0 And CensusKeyPerson = RowID Then
                CensusKeyPerson -= 1
                DoAutoTextUpdate = True
            ElseIf CensusKeyPerson >= 0 And CensusKeyPerson = RowID - 1 Then
                CensusKeyPerson += 1
                DoAutoTextUpdate = True
            ElseIf RowID = 0 Then
                DoAutoTextUpdate = True
            End If
        Else
            CensusIndividuals.Insert(RowID + 1, MoveIndividual)
            GrdCensus.Rows.Insert(RowID + 1, RemoveRow)
            GrdCensus.CurrentCell = GrdCensus(ColID, RowID + 1)
            ' Moving down works like moving up in reverse. With the key person at row 0, moving
            ' row 0 down sets it to 1; moving row 1 down leaves it at 1 only if it was at 2, which
            ' becomes 1.
            If CensusKeyPerson >= 0 And CensusKeyPerson = RowID Then
                CensusKeyPerson += 1
                DoAutoTextUpdate = True
            ElseIf CensusKeyPerson >= 0 And CensusKeyPerson = RowID + 1 Then
                CensusKeyPerson -= 1
                DoAutoTextUpdate = True
            ElseIf RowID = 0 Then
                DoAutoTextUpdate = True
            End If
        End If

        ' The source title and key-person button are refreshed only when the key person's index
        ' changed or row 0 was moved. Auto text is always refreshed, because any reorder can
        ' change it.
        If DoAutoTextUpdate Then
            Call UpdateSourceTitle(CurrentEntryType, PreviousLongTitle, TitleLongWarning, PreviousShortTitle, TitleShortWarning)
            Call DisplayKeyPersonToolBarButton() 'shows if current row is key person
        End If

        Call AutoUpdateAutoText()
    End Sub

    ''' <summary>
    ''' The row holding the current cell becomes the key person. The title and auto text are rebuilt
    ''' because both can use the {KEYPERSON} value.
    ''' </summary>
    Private Sub tsbKeyPerson_Click(sender As Object, e As EventArgs) Handles tsbKeyPerson.Click, menKeyPerson.Click
        If GrdCensus.CurrentCell Is Nothing Then Exit Sub
        CensusKeyPerson = GrdCensus.CurrentCell.RowIndex
        Call UpdateSourceTitle(CurrentEntryType, PreviousLongTitle, TitleLongWarning, PreviousShortTitle, TitleShortWarning)
        Call AutoUpdateAutoText()
        Call DisplayKeyPersonToolBarButton() 'shows if current row is key person
    End Sub
    ''' <summary>
    ''' Sets the key button and menu to one of three states: the current row is the key person, it
    ''' is not, or no cell is selected. In the last state both are disabled.
    ''' </summary>
    Private Sub DisplayKeyPersonToolBarButton()
        If GrdCensus.CurrentCell Is Nothing = False Then
            If GrdCensus.CurrentCell.RowIndex = CensusKeyPerson Then
                tsbKeyPerson.Image = My.Resources.ASResources.KeySelected
                tsbKeyPerson.ToolTipText = "This Is the key individual For this census entry (referenced by the {KEYPERSON} keyword)"
                menKeyPerson.Image = My.Resources.ASResources.KeySelected
                menKeyPerson.Text = "Is Key Person"
            Else
                tsbKeyPerson.Image = My.Resources.ASResources.KeyDeselected
                tsbKeyPerson.ToolTipText = "Click To make this person the key individual For this census entry (referenced by the {KEYPERSON} keyword)"
                menKeyPerson.Image = My.Resources.ASResources.KeyDeselected
                menKeyPerson.Text = "Not Key Person"
            End If
            tsbKeyPerson.Enabled = True
            menKeyPerson.Enabled = True
        Else
            tsbKeyPerson.Image = My.Resources.ASResources.KeyDeselected
            tsbKeyPerson.Enabled = False
            tsbKeyPerson.ToolTipText = "A yellow key Is displayed If the selected row refers To the key individual For this census entry (referenced by the {KEYPERSON} keyword)"
            menKeyPerson.Image = My.Resources.ASResources.KeyDeselected
            menKeyPerson.Text = "Key Person Not selected"
            menKeyPerson.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Unchecks every entry-type button and blanks its label unless the always-show-labels option
    ''' is on. DisplayCurrentSourceToolbarLabel then checks and labels the active type, so the
    ''' current type's label shows even when labels are hidden.
    ''' </summary>
    Private Sub ClearToolbarHighlights()
        Dim DisplayLabels As Boolean = False
        If Opt.GetBooleanValue("AlwaysShowToolBarLabels") = True Then DisplayLabels = True
        tsbCensus.Checked = False
        tsbCensus.Text = CStr(IIf(DisplayLabels = True, "Census", ""))
        tsbAddImagesToExistingSource.Checked = False
        tsbAddImagesToExistingSource.Text = CStr(IIf(DisplayLabels = True, "Existing", ""))
        tsbBaptism.Checked = False
        tsbBaptism.Text = CStr(IIf(DisplayLabels = True, "Baptism", ""))
        tsbMarriage.Checked = False
        tsbMarriage.Text = CStr(IIf(DisplayLabels = True, "Marriage", ""))
        tsbDeath.Checked = False
        tsbDeath.Text = CStr(IIf(DisplayLabels = True, "Death", ""))
        tsbBurial.Checked = False
        tsbBurial.Text = CStr(IIf(DisplayLabels = True, "Burial", ""))
        tsbBirth.Checked = False
        tsbBirth.Text = CStr(IIf(DisplayLabels = True, "Birth", ""))
        tsbProbate.Checked = False
        tsbProbate.Text = CStr(IIf(DisplayLabels = True, "Will/Probate", ""))
        tsbMI.Checked = False
        tsbMI.Text = CStr(IIf(DisplayLabels = True, "MI", ""))

        DisplayCurrentSourceToolbarLabel()

    End Sub
    ''' <summary>
    ''' An unrecognised entry-type code matches no case and leaves every button unchecked.
    ''' </summary>
    Private Sub DisplayCurrentSourceToolbarLabel()
        Select Case CurrentEntryType
            Case "01" : tsbCensus.Checked = True : tsbCensus.Text = "Census"
            Case "10" : tsbAddImagesToExistingSource.Checked = True : tsbAddImagesToExistingSource.Text = "Existing"
            Case "02" : tsbBaptism.Checked = True : tsbBaptism.Text = "Baptism"
            Case "03" : tsbMarriage.Checked = True : tsbMarriage.Text = "Marriage"
            Case "04" : tsbDeath.Checked = True : tsbDeath.Text = "Death"
            Case "05" : tsbBurial.Checked = True : tsbBurial.Text = "Burial"
            Case "06" : tsbBirth.Checked = True : tsbBirth.Text = "Birth"
            Case "07" : tsbProbate.Checked = True : tsbProbate.Text = "Will/Probate"
            Case "08" : tsbMI.Checked = True : tsbMI.Text = "MI"
        End Select
    End Sub
    ''' <summary>
    ''' Builds the whole entry screen for CurrentEntryType: the shared layout, census controls or
    ''' their hiding, per-type resets and the reference-type list. It finishes with the source-note
    ''' state and auto-text context.
    ''' </summary>
    Public Sub DisplayCurrentEntryTypePanel()
        Dim DisplayEntryPanelStopWatch As Stopwatch = Stopwatch.StartNew()

        Call ClearToolbarHighlights()

        ' Code "10" gets the edit layout, where an existing source is extended. Every other type
        ' gets the new-source layout.
        If CurrentEntryType = "10" Then
            Call SetUpEditScreen()
        Else
            Call SetUpNonEditScreen()
        End If

        If CurrentEntryType = "01" Then
            Call SetupCensusScreen()
        Else
            PanCensusMain.Visible = False
            PanProbateMIMain.Visible = False
            menCensusGridMoveDown.Visible = False
            menCensusGridMoveUp.Visible = False
            menRemoveSelectedIndividualFromEntry.Visible = False
            MenCensusTemplateEditor.Enabled = False
            menCensusFillDown.Visible = False
            menKeyPerson.Visible = False
            cmdFit.Visible = False
            tsbAddJustNameRow.Visible = False
            menAddNewRow.Visible = False
            menSourceConvert.Visible = False
            BMDFunctions.Clear()
        End If

        ' Each event type clears linked individuals and the name fields it uses before its setup
        ' routine runs. The tab resize handlers are then called with null arguments to lay out the
        ' new controls.
        If CurrentEntryType = "02" Then
            ConLinkedIndividuals.Clear()
            ConIndividualNameID.ResetValue()
            ConFatherNameID.ResetValue()
            ConMotherNameID.ResetValue()
            Call SetupBaptismScreen()
            TabMainTab_Resize(Nothing, Nothing)
            TabReference_Resize(Nothing, Nothing)
            TabResidence_Resize(Nothing, Nothing)
        ElseIf CurrentEntryType = "03" Then
            ConLinkedIndividuals.Clear()
            ConIndividualNameID.ResetValue()
            ConSpouseNameID.ResetValue()
            ConFatherNameID.ResetValue()
            ConMotherNameID.ResetValue()
            ConSpouseFatherNameID.ResetValue()
            ConSpouseMotherNameID.ResetValue()
            Call SetupMarriageScreen()
            TabMainTab_Resize(Nothing, Nothing)
            TabParents_Resize(Nothing, Nothing)
            TabReference_Resize(Nothing, Nothing)
            TabResidence_Resize(Nothing, Nothing)
        ElseIf CurrentEntryType = "04" Then
            ConLinkedIndividuals.Clear()
            ConIndividualNameID.ResetValue()
            ConSpouseNameID.ResetValue()
            ConFatherNameID.ResetValue()
            ConMotherNameID.ResetValue()
            ConInformant.Clear()
            Call SetupDeathScreen()
            TabMainTab_Resize(Nothing, Nothing)
            TabParents_Resize(Nothing, Nothing)
            TabReference_Resize(Nothing, Nothing)
            TabResidence_Resize(Nothing, Nothing)
        ElseIf CurrentEntryType = "05" Then
            ConLinkedIndividuals.Clear()
            ConIndividualNameID.ResetValue()
            ConSpouseNameID.ResetValue()
            ConFatherNameID.ResetValue()
            ConMotherNameID.ResetValue()
            Call SetupBurialScreen()
            TabMainTab_Resize(Nothing, Nothing)
            TabParents_Resize(Nothing, Nothing)
            TabReference_Resize(Nothing, Nothing)
            TabResidence_Resize(Nothing, Nothing)
        ElseIf CurrentEntryType = "06" Then
            ConLinkedIndividuals.Clear()
            ConIndividualNameID.ResetValue()
            ConFatherNameID.ResetValue()
            ConMotherNameID.ResetValue()
            ' Birth entries also reset the registration-person choice. They clear the informant
            ' and disable it until something enables it again.
            conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.None
            ConInformant.Clear()
            ConInformant.Enabled = False
            Call SetupBirthScreen()
            TabMainTab_Resize(Nothing, Nothing)
            TabParents_Resize(Nothing, Nothing)
            TabReference_Resize(Nothing, Nothing)
            TabResidence_Resize(Nothing, Nothing)
        ElseIf CurrentEntryType = "07" Or CurrentEntryType = "08" Then
            tsbAddJustNameRow.Visible = True
            menAddNewRow.Visible = True
            Call SetupProbateMIScreen()
        End If

        ' The index field, type list and default type are looked up in the options by entry-type
        ' code. Probate's list is built in code and made read-only; other types fill the list from
        ' a named option list.
        If CurrentEntryType <> "10" Then
            ConRefIDOther.IndexVisible = Opt.GetBooleanValue("ShowIndexField", CurrentEntryType)
            ConRefIDOther.TypeVisible = Opt.GetBooleanValue("ShowTypeList", CurrentEntryType)
            If ConRefIDOther.TypeVisible Then
                ConRefIDOther.TypeReadOnly = (CurrentEntryType = "07")
                If CurrentEntryType = "07" Then
                    DisplayProbateTypeList(False)
                Else
                    ConRefIDOther.FillTypeList(Opt.GetStringValue("TypeListName", CurrentEntryType))
                    ConRefIDOther.Type = Opt.GetStringValue("DefaultType", CurrentEntryType)
                End If
            End If
        End If

        EnableDisableSourceNote()

        Call AutoTextContextFill()

        DisplayEntryPanelStopWatch.Stop()

    End Sub
    ''' <summary>
    ''' Rebuilds the probate type list and chooses its selection. It keeps the previous selection
    ''' when redisplaying after options, otherwise uses the stored default if listed. Failing both,
    ''' it selects "Will and Probate" and saves that as the default.
    ''' </summary>
    Private Sub DisplayProbateTypeList(RedisplayAfterOptions As Boolean)
        Dim NewDefaultType As String
        Dim SelectedListItem As String

        SelectedListItem = ""
        If RedisplayAfterOptions Then SelectedListItem = ConRefIDOther.Type

        'reset type list
        ConRefIDOther.cmbType.Items.Clear()
        ConRefIDOther.cmbType.Items.Add("Will and Probate")
        ConRefIDOther.cmbType.Items.Add("Probate")
        ConRefIDOther.cmbType.Items.Add("Will")

        ' The two administration types are listed only when the UseAdmon option is on for probate.
        ' If it is off, a saved default of "Letters of Administration" falls through to the
        ' fallback below and is overwritten.
        If Opt.GetBooleanValue("UseAdmon", "07") Then
            ConRefIDOther.cmbType.Items.Add("Letters of Administration")
            ConRefIDOther.cmbType.Items.Add("Will and Administration")
        End If

        'set new default value might be reduced will enums following probate changes
        NewDefaultType = Opt.GetStringValue("DefaultType", CurrentEntryType).Trim
        ' Older stored defaults "Will Only" and "Probate Only" are renamed to the current list
        ' entries and written back, so this conversion happens once per stored value.
        If NewDefaultType = "Will Only" Then
            NewDefaultType = "Will"
            Opt.SetStringValue("DefaultType", "Will", CurrentEntryType)
        ElseIf NewDefaultType = "Probate Only" Then
            NewDefaultType = "Probate"
            Opt.SetStringValue("DefaultType", "Probate", CurrentEntryType)
        End If

        If RedisplayAfterOptions And ConRefIDOther.cmbType.Items.Contains(SelectedListItem) Then
            ConRefIDOther.Type = SelectedListItem
        ElseIf NewDefaultType <> "" AndAlso ConRefIDOther.cmbType.Items.Contains(NewDefaultType) Then
            ConRefIDOther.Type = NewDefaultType
        Else
            'if not set select probate
            ConRefIDOther.Type = "Will and Probate"
            Opt.SetStringValue("DefaultType", "Will and Probate", CurrentEntryType)
        End If
    End Sub
    ''' <summary>
    ''' Re-runs the layout and the current type's setup after a font change. It skips the field
    ''' resets, toolbar refresh and type-list setup that DisplayCurrentEntryTypePanel performs.
    ''' </summary>
    Public Sub RedisplayEntryPanelFollowingFontChange()

        If CurrentEntryType = "10" Then
            Call SetUpEditScreen()
        Else
            Call SetUpNonEditScreen()
        End If

        Select Case CurrentEntryType
            Case "01" : Call SetupCensusScreen()
            Case "02" : Call SetupBaptismScreen()
            Case "03" : Call SetupMarriageScreen()
            Case "04" : Call SetupDeathScreen()
            Case "05" : Call SetupBurialScreen()
            Case "06" : Call SetupBirthScreen()
            Case "07", "08" : Call SetupProbateMIScreen()
        End Select

    End Sub
    Private Sub menAddImagesToExistingSource_Click(sender As Object, e As EventArgs) Handles menAddImagesToExistingSource.Click, tsbAddImagesToExistingSource.Click
        CurrentEntryTypeChange("10")
    End Sub
    ''' <summary>
    ''' With a file open, a change to a different type goes ahead only if the user confirms. Pending
    ''' new records and retained settings are then discarded, and the screen is cleared before the
    ''' new type is shown. With no file open, the type is simply saved and shown. Choosing the
    ''' current type while a file is open does nothing.
    ''' </summary>
    Private Sub CurrentEntryTypeChange(NewEntryType As String)

        'check current entry type
        If CurrentEntryType <> NewEntryType And CurrentGEDCOMFilePath <> "" Then
            If ConfirmCloseFileOrChangeEntryType(False, 0) Then
                RetainedSettings.Clear()
                DeleteAllNewRecordsToAdd()
                'clear entry screen, preserving repository, source type and author if needed
                If Opt.GetBooleanValue("RepositoryRetainAcrossSources") = True And RepositoryToAdd.RepositoryID > -1 And lnkSourceTemplate.Visible = False Then
                    RepositoryRetainAcrossSource = RepositoryToAdd.RepositoryID
                Else
                    RepositoryRetainAcrossSource = -1
                End If
                Call ClearAndDisableMainScreenAndEntryVariables(False, True)
                CurrentEntryType = NewEntryType
                ' The new type is saved to the options before the panel is built, so the stored
                ' and displayed types match.
                Call Opt.SetStringValue("CurrentEntryType", NewEntryType)

                ConRefIDOther.Reference = ""
                Call EnableMainScreen()
                Call DisplayCurrentEntryTypePanel()
            End If
        ElseIf CurrentGEDCOMFilePath = "" Then
            CurrentEntryType = NewEntryType
            Call Opt.SetStringValue("CurrentEntryType", NewEntryType)
            Call DisplayCurrentEntryTypePanel()
        End If
    End Sub
    Private Sub menCensus_Click(sender As Object, e As EventArgs) Handles tsbCensus.Click, menCensus.Click
        CurrentEntryTypeChange("01")
    End Sub
End Class
