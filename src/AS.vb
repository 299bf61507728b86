' Drives the main form's source dropdown, individual listbox and status bar, and keeps the entry
' screens consistent when the loaded GEDCOM file changes on disk. SourceListDisplay and
' IndividualsListsDisplay rebuild the two lists, and EnableDisableSelectIndividualButton sets the
' Select Individual button from the entry type, the tab and the selection. CheckForReload compares
' the file's change date with the stored one and calls ReloadFollowingFileChange. That method sets
' the shared Reloading flag, reloads the file, refreshes the source list and images, runs the
' check routine for the current entry type and restores unsaved titles before clearing the flag.
' The check routines remap IDs through NewRecordsToAdd and clear links to individuals that have
' gone, while the closing handler and the reload warning cooperate through ClosingFromReload so
' that a close chosen from the warning skips the usual confirmation.
Imports System.IO.Compression
Imports AncestralSources.Lanlevo_Sources_Functions
Imports System.ComponentModel
Imports AncestralSources.GlobalProgress

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables etc for AS form"
    ''' <summary>
    ''' Display options read at the start of each IndividualsListsDisplay run and passed to
    ''' NameSurnameForenamesDOBorID, so each rebuild uses the current settings for every listbox
    ''' entry's text.
    ''' </summary>
    Private OptIDOnly As Boolean
    Private OptDateAndID As Boolean
    Private OptCustomID As Boolean
    ''' <summary>Backing list for the individual listbox.</summary>
    Public sortedindibacking As List(Of ModListboxFunctions.strucListbox)
    ''' <summary>Sorted type collection for individual listbox</summary>
    Public sortedindividuals As BindingList(Of ModListboxFunctions.strucListbox)
#End Region

    ''' <summary>
    ''' Remembers the selected source ID, refills DDLSources for CurrentEntryType, then lays out the
    ''' form according to the entry type's Method option. In template mode the dropdown is locked on
    ''' its second entry and the title is editable. Otherwise the earlier source is reselected by
    ''' ID, the first entry is used when there was none, and the title is read-only. Reloading only
    ''' decides whether a vanished source is reported. The method returns at once when GL is
    ''' Nothing.
    ''' </summary>
    Public Sub SourceListDisplay(Optional ByVal Reloading As Boolean = False)
        'Loads the source listbox with all sources that match the selected entry type.

        If GL Is Nothing Then Exit Sub

        Dim SourceID As Long
        ' -2 marks that nothing was selected and is kept apart from the -1 that ComboBoxFindID
        ' returns for an ID it cannot find, so only a real earlier choice is looked up again.
        If DDLSources.SelectedItem Is Nothing Then
            SourceID = -2
        Else
            SourceID = CType(DDLSources.SelectedItem, ModListboxFunctions.strucListbox).Value
        End If
        ' The ID was captured before this refill so the earlier choice can be found again among
        ' the new items.
        AddSourcesToComboBox(DDLSources, GL, CurrentEntryType, True)

        If Opt.GetIntegerValue("Method", CurrentEntryType) = ESourceTitleMethod.eMethodTemplate Then
            'citation list
            lnkSourceTemplate2.Visible = False
            lnkSourceTemplate2.Enabled = False
            ' Type "10" never shows the template link. Every other type shows it only when
            ' templated sources are enabled and GL.VersionFHMajor is at least 7, and the dropdown
            ' is hidden whenever that link is shown.
            If CurrentEntryType = "10" Then
                'source
                lnkSourceTemplate.Visible = False
                lnkSourceTemplate.Enabled = False
                DDLSources.Visible = True
            Else
                If Opt.GetBooleanValue("TemplatedSources", "00") And GL.VersionFHMajor >= 7 Then
                    'Templated sources only supported in GEDCOM 7 files
                    lnkSourceTemplate.Visible = True
                    lnkSourceTemplate.Enabled = True
                    DDLSources.Visible = False
                Else
                    lnkSourceTemplate.Visible = False
                    lnkSourceTemplate.Enabled = False
                    DDLSources.Visible = True
                End If
            End If

            ' In this mode the user cannot pick a source: the dropdown is fixed on index 1
            ' whatever was selected before, and the title box stays editable.
            DDLSources.Enabled = False
            DDLSources.SelectedIndex = 1
            TxtTitle.ReadOnly = False

            UpdateSourceTitleDecision()
        Else
            'reference
            If lnkSourceTemplate.Visible Then
                lnkSourceTemplate.Visible = False
                lnkSourceTemplate.Enabled = False
                DDLSources.Visible = True
            End If
            If Opt.GetBooleanValue("TemplatedSources", "00") And GL.VersionFHMajor >= 7 Then
                'Templated sources only supported in GEDCOM 7 files
                lnkSourceTemplate2.Visible = True
                lnkSourceTemplate2.Enabled = True
            Else
                lnkSourceTemplate2.Visible = False
                lnkSourceTemplate2.Enabled = False
            End If
            DDLSources.Enabled = True
            ' Restores the earlier choice by ID rather than by index, because positions can shift
            ' after the refill. Example: source 42 was at index 3 and is now at index 5, so index
            ' 5 is selected. If it has gone, a reload reports this and falls back to index 0,
            ' while outside a reload the selection is left as the refill left it.
            If SourceID > -2 Then
                Dim NewSourceIndex As Long = ComboBoxFindID(DDLSources, SourceID)
                If NewSourceIndex = -1 Then
                    If Reloading Then
                        ASMessageBox("Following the reload the chosen source with ID " & Trim(Str(SourceID)) & " no longer exists. You will need to choose another source", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                        DDLSources.SelectedIndex = 0
                    End If
                Else
                    DDLSources.SelectedIndex = NewSourceIndex
                End If
            Else
                DDLSources.SelectedIndex = 0
            End If
            TxtTitle.ReadOnly = True

            UpdateSourceTitleDecision()

        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the individual listbox from GL.individuals. It makes one entry per key, with
    ''' display text and the key as value, sorts the entries by text and binds them. The right-hand
    ''' panel is disabled while this runs. During a reload it also resets pending new records and
    ''' restores and checks the earlier selection; otherwise a command-line individual ID, when
    ''' given, is selected.
    ''' </summary>
    Private Sub IndividualsListsDisplay()

        Dim sw As Stopwatch = Stopwatch.StartNew

        SpltMain.Panel2.Enabled = False
        ' The order comes from sorting the backing list, so the listbox's own sorting is turned
        ' off before the list is bound.
        lstAllIndividuals.Sorted = False

        ' Captured before the rebuild so a reload can put the same individual back after binding.
        Dim OriginalSelectedIndividual As Long = SelectedIndividual

        If Reloading Then
            'reset the AddedtoTree flags for the new records as the reloaded data cannot be added again!
            If CheckUnlinkedRecordsExist() Then
                ' Each record is copied out, its flag cleared and the copy stored back by index,
                ' so the change reaches the list even when the element is a value type.
                ' CopyUnlinkedRecordsToTree then runs with every AddedToTree flag cleared.
                For i As Integer = 0 To NewRecordsToAdd.Count - 1
                    Dim record As strucNewRecordsToAdd = NewRecordsToAdd(i)
                    record.AddedToTree = False
                    NewRecordsToAdd(i) = record
                Next
                CopyUnlinkedRecordsToTree()
            Else
                'new records have been removed following the change to the database with the reload
                'so ensure that the New Record next ID value gets reset
                NewRecordsToAdd.Clear()
                NewRecordsToAddNextID = 1
            End If
        End If

        OptIDOnly = Opt.GetBooleanValue("ID Only", "00")
        OptDateAndID = Opt.GetBooleanValue("Date and ID", "00")
        OptCustomID = Opt.GetBooleanValue("Custom ID", "00")

        ' A fresh backing list is made each time. The BindingList wraps it, so every Add below
        ' lands in sortedindibacking and both fields refer to the same items. The Clear acts on a
        ' list that was just created and is still empty.
        sortedindibacking = New List(Of ModListboxFunctions.strucListbox)
        sortedindividuals = New BindingList(Of ModListboxFunctions.strucListbox)(sortedindibacking)

        sortedindividuals.Clear()

        Dim Indi As Long
        ' Data holds the display text built with the three options, and Value holds the key, which
        ' ListboxFindValue later matches to find an individual's row.
        For Each Indi In GL.individuals.Keys

            Dim strucL As ModListboxFunctions.strucListbox
            strucL.Data = GL.NameSurnameForenamesDOBorID(Indi, OptIDOnly, OptDateAndID, OptCustomID)
            strucL.Value = Indi
            sortedindividuals.Add(strucL)

        Next

        ' Sorts the wrapped list directly, which raises no BindingList change notices. This works
        ' only because the list is bound afterwards, so the listbox reads the items already in
        ' sorted order. String.CompareTo is culture-aware: text beginning "Adams" comes before
        ' text beginning "Baker".
        sortedindibacking.Sort(Function(X As ModListboxFunctions.strucListbox, Y As ModListboxFunctions.strucListbox) X.Data.CompareTo(Y.Data))

        lstAllIndividuals.DataSource = sortedindividuals

        ' Only a reload restores the earlier selection. CheckSelectedIndividualExists then falls
        ' back to FocusIndividual, or clears the selection if neither record remains.
        If Reloading Then
            SelectedIndividual = OriginalSelectedIndividual
            CheckSelectedIndividualExists()
        End If


        SpltMain.Panel2.Enabled = True

        ' Runs after rebinding because the button state depends on the listbox selection, which
        ' may have changed.
        EnableDisableSelectIndividualButton()

        ' The individual from the command line is applied on every rebuild except a reload,
        ' which keeps the restored selection; -1 means none was given.
        Dim NewSelectedIndividual As Long = CommandLineArguments.IndividualID

        If NewSelectedIndividual > -1 AndAlso Not Reloading Then

            lstAllIndividuals.SelectedIndex = ModListboxFunctions.ListboxFindValue(lstAllIndividuals, NewSelectedIndividual)

        End If

    End Sub

    ''' <summary>
    ''' Sets the Select Individual button and the current-individual menu items together, always to
    ''' the same value. Census ("01") needs a listbox selection and a current census. Sources ("10")
    ''' are always disabled. Every other type needs a selection and a qualifying tab.
    ''' </summary>
    Public Sub EnableDisableSelectIndividualButton()

        'enable Select Individual button if chosen entry type is census and individual or spouse listed and there's an individual selected

        If CurrentEntryType = "01" Then

            'can link sources to individuals if an individual has been selected and (if the census is being entered in (Method 1) source citation style whether there is a
            'current census selected, which can be when entering a new census as well as when adding the individual details to an existing one of the censuses)
            If lstAllIndividuals.SelectedIndex <> -1 AndAlso CurrentCensus IsNot Nothing Then
                CmdSelectIndividual.Enabled = True
                EnableDisableCurrentIndividualMenuItems(True)
            Else
                CmdSelectIndividual.Enabled = False
                EnableDisableCurrentIndividualMenuItems(False)
            End If

        ElseIf CurrentEntryType = "10" Then
            'sources
            CmdSelectIndividual.Enabled = False
            EnableDisableCurrentIndividualMenuItems(False)
        Else
            If lstAllIndividuals.SelectedIndex <> -1 Then
                ' The main tab always qualifies. The reference tab qualifies only when the
                ' linked-individuals control allows selection, the residence tab only for type
                ' "04" and the parents tab only for "06". Example: type "05" on the residence tab
                ' gives a disabled button even with an individual selected.
                If (TabMainDetails.SelectedTab Is TabMainTab) Or
                   (TabMainDetails.SelectedTab Is TabReference AndAlso ConLinkedIndividuals.IndividualSelectable = True) Or
                   (TabMainDetails.SelectedTab Is TabResidence AndAlso CurrentEntryType = "04") Or
                   (TabMainDetails.SelectedTab Is TabParents AndAlso CurrentEntryType = "06") Then
                    CmdSelectIndividual.Enabled = True
                    EnableDisableCurrentIndividualMenuItems(True)
                Else
                    CmdSelectIndividual.Enabled = False
                    EnableDisableCurrentIndividualMenuItems(False)
                End If
            Else
                CmdSelectIndividual.Enabled = False
                EnableDisableCurrentIndividualMenuItems(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the message, and when ShowProgress is set also shows the progress bar reset to 0.
    ''' Refresh repaints at once so the text appears before the caller's work begins.
    ''' </summary>
    Public Sub StatusStart(ByVal statustxt As String, Optional ByVal ShowProgress As Boolean = True)
        'Sets up the status bar

        LabStatusMain.Text = statustxt
        LabStatusMain.Visible = True

        If ShowProgress Then
            ProgStatusMain.Visible = True
            ProgStatusMain.Value = 0
        End If
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Values outside 0 to 100 are ignored rather than passed to the progress bar.
    ''' Application.DoEvents runs only on multiples of 5, so calling with each value from 0 to 100
    ''' pumps messages 21 times. While it runs, other queued input for the form can be handled.
    ''' </summary>
    Public Sub StatusUpdate(ByVal ProgVal As Integer)
        'Updates the progress bar

        If ProgVal <= 100 And ProgVal >= 0 Then
            ProgStatusMain.Value = ProgVal
            If ProgVal Mod 5 = 0 Then Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Repaints both before and after hiding the label and bar, so the final progress is drawn and
    ''' then removed without waiting for an idle repaint.
    ''' </summary>
    Public Sub StatusEnd()
        Me.Refresh()

        LabStatusMain.Visible = False
        ProgStatusMain.Visible = False

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Loads the file named by the Default File option. With no default set, the current entry-type
    ''' panel is shown directly. A named file that does not exist only produces a message, and no
    ''' panel is shown in that case.
    ''' </summary>
    Private Sub OpenDefaultFile()

        Dim DefaultFile As String = Opt.GetStringValue("Default File", "00")
        If DefaultFile <> "" Then
            If FileIO.FileSystem.FileExists(DefaultFile) Then
                LoadFileAndSetupScreen(DefaultFile, False)
            Else
                ASMessageBox("The default file '" & DefaultFile & "' does not exist and therefore can not be loaded", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            End If
        Else
            DisplayCurrentEntryTypePanel()
        End If

    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        'Don't save changes to a closing file as we will be offering the opportunity to save it or not above in the ConfirmCloseFileOrChangeEntryType sub.

        If Me.DesignMode Then Exit Sub

        ' Hidden before any of the exits below, so the tree view is hidden even when the close is
        ' cancelled.
        HideTreeView()

        ' After a settings restore the form closes without confirmation and without saving its
        ' size or the options.
        If ShutDownFollowingSettingRestore Then Exit Sub

        ' While ClosingFromReload is True, OrElse never calls ConfirmCloseFileOrChangeEntryType,
        ' so a close from the reload warning skips the question. Either way the form size and
        ' options are saved and the close proceeds. Options are resolved only when a file path is
        ' set.
        If ClosingFromReload OrElse ConfirmCloseFileOrChangeEntryType(True, 1) Then
            Opt.SaveFormSize(Me, True, True)
            If CurrentGEDCOMFilePath <> "" Then Opt.ResolveOptionsFollowingClose()
            Opt.SaveOptions()
            Exit Sub
        End If

        ' Reached only when the user declined to close, so the flag is cleared and the close
        ' cancelled.
        ClosingFromReload = False

        e.Cancel = True

    End Sub

    ''' <summary>
    ''' Ctrl with 1 to 4 selects the tab at that position when the tab control is visible and has
    ''' that many pages. When the first tab cannot be chosen, Ctrl+1 instead focuses the place field
    ''' for types "01", "08" and "07". Ctrl+F focuses the name search box and Ctrl+T the census
    ''' date, each only when that control is usable. F1 calls the help toolbar handler with no event
    ''' arguments.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            tsbHelp_Click(sender, Nothing)
        ElseIf e.Control And (e.KeyCode = Keys.D1 Or e.KeyCode = Keys.NumPad1) Then
            If TabMainDetails.Visible And TabMainDetails.TabPages.Count >= 1 Then
                TabMainDetails.SelectedIndex = 0
            ElseIf CurrentEntryType = "01" Or CurrentEntryType = "08" Or CurrentEntryType = "07" Then
                ConPlaceAddress.TxtPlace.Focus()
            End If
        ElseIf e.Control And (e.KeyCode = Keys.D2 Or e.KeyCode = Keys.NumPad2) Then
            If TabMainDetails.Visible And TabMainDetails.TabPages.Count >= 2 Then TabMainDetails.SelectedIndex = 1
        ElseIf e.Control And (e.KeyCode = Keys.D3 Or e.KeyCode = Keys.NumPad3) Then
            If TabMainDetails.Visible And TabMainDetails.TabPages.Count >= 3 Then TabMainDetails.SelectedIndex = 2
        ElseIf e.Control And (e.KeyCode = Keys.D4 Or e.KeyCode = Keys.NumPad4) Then
            If TabMainDetails.Visible And TabMainDetails.TabPages.Count >= 4 Then TabMainDetails.SelectedIndex = 3
        ElseIf e.Control And e.KeyCode = Keys.F Then
            If txtFindName.Visible And txtFindName.Enabled Then txtFindName.Focus()
        ElseIf e.Control And e.KeyCode = Keys.T Then
            If CurrentEntryType = "01" And txtcensusdate.Enabled And PanCensusDate.Enabled Then txtcensusdate.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Runs only when a file is open and no reload or save is in progress. A newer change date on
    ''' disk triggers the reload, and the stored date is updated afterwards so the same change is
    ''' not detected again. The current titles are first kept in PreviousLongTitle and
    ''' PreviousShortTitle.
    ''' </summary>
    Private Sub CheckForReload()
        'Checks to see if the loaded file has been changed outside of Family Historian

        If CurrentGEDCOMFilePath <> "" AndAlso Not Reloading And Not Saving Then

            Dim FileReloadDate As Date = GetFileChangeDate(CurrentGEDCOMFilePath)

            If FileReloadDate > CurrentGEDCOMFileChangeDate Then
                ReloadHasOccurred = True
                PreviousLongTitle = CurrentLongTitle
                PreviousShortTitle = CurrentShortTitle
                ImageViewerOnTopCheckBefore()
                ReloadFollowingFileChange()
                ImageViewerOnTopCheckAfter()
                CurrentGEDCOMFileChangeDate = FileReloadDate
            End If
        End If
    End Sub

    ''' <summary>
    ''' When ShowWarning is set, the warning offers Close AS, which must be confirmed a second time
    ''' to close the form. With ShowWarning False the reload starts straight away. Reloading stays
    ''' set for the whole run. The current path is loaded again, and when GL is available afterwards
    ''' the source list and images are refreshed, the current type's entries are checked and titles
    ''' typed before the reload are restored.
    ''' </summary>
    Public Sub ReloadFollowingFileChange(Optional ByVal ShowWarning As Boolean = True)
        ' Warns the user that the file has been reloaded outside of Family Historian and gives them options to deal with this.

        ClosingFromReload = False

        ' Display warning message
        If ShowWarning Then

            Dim MsgText As String = "The GEDCOM family history file has been changed outside of Ancestral Sources and will be reloaded."
            ' The extra line is added only for type "10" when at least one image is loaded.
            If CurrentEntryType = "10" And ASImages.ImageCount > 0 Then
                MsgText &= vbNewLine & vbNewLine & "Following the reload you will need to add images to the currently selected source again."
            End If
            MsgText &= vbNewLine & vbNewLine & "If you have finished using Ancestral Sources then click the Close AS button."

            ' A minimised form is first restored to MainFormState so the dialog appears over a
            ' visible window.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = MainFormState
                Me.Focus()
            End If

            ImageViewerOnTopCheckBefore()
            Dim frmMessageBox As New frmMessageBoxGeneric
            ChangeStartUpPositionIfNecessary(frmMessageBox, Me)
            frmMessageBox.Owner = Me
            frmMessageBox.ShowDialog(MsgText, "", 1, "Close AS", "&OK", "", False)
            Dim result As frmMessageBoxGeneric.strucMessageBoxGenericResult = frmMessageBox.ReturnResult
            frmMessageBox.Dispose()

            If result.ButtonPressed = 0 Then 'Close AS

                If ASMessageBox("Are you sure you want to close AS? Any data entered that has not been saved will be lost.", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Me) = DialogResult.OK Then

                    ' Set before Me.Close so the closing handler lets the form close without
                    ' asking again. If the flag is still True when Close returns, the method ends
                    ' without reloading; otherwise the reload continues.
                    ClosingFromReload = True

                    Me.Close()

                    'If closing as reload cancelled then exit sub
                    If ClosingFromReload Then Exit Sub
                End If
            End If

            ImageViewerOnTopCheckAfter()
        End If

        'Reload file

        Dim LongTitlePresent As Boolean = False
        Dim ShortTitlePresent As Boolean = False
        Dim LongTitle As String = ""
        Dim ShortTitle As String = ""

        'record any unsaved titles that have been entered before the reload
        If TitleLongWarning = False Then
            LongTitlePresent = True
            LongTitle = CurrentLongTitle
        End If
        If TitleShortWarning = False Then
            ShortTitlePresent = True
            ShortTitle = CurrentShortTitle
        End If

        ' Reset at the end even when GL is Nothing. IndividualsListsDisplay and CheckForReload
        ' read this flag, and it is passed to SourceListDisplay so that a vanished source is
        ' reported.
        Reloading = True

        ' The tree is cleared and no individual is set for display, so it cannot keep showing
        ' records from before the reload.
        conTreeView.ClearTree(True)
        conTreeView.DisplayIndividual = -1
        HideTreeView()

        DisableMainScreen()
        LoadFileAndSetupScreen(CurrentGEDCOMFilePath, False)
        If GL IsNot Nothing Then
            'GL is nothing in fled reload threads from another instance of AS reloading at the same moment 
            EnableMainScreen()
            ' Source editing ("10") skips the source list and image refresh and is handled only by
            ' CheckSourceEditEntriesFollowingReload below.
            If CurrentEntryType <> "10" Then
                'not Sources
                SourceListDisplay(Reloading)

                ASImages.CheckImagesFollowingReload()
                DisplayImages()
            End If

            ' Each listed entry type gets its own check; types not listed, such as "07" and "08",
            ' get none here.
            Select Case CurrentEntryType
                Case "01"
                    CheckCensusEntriesFollowingReload()
                Case "10"
                    CheckSourceEditEntriesFollowingReload()
                Case "02", "06"
                    CheckBaptismBirthEntriesFollowingReload(CurrentEntryType)
                Case "03"
                    CheckMarriageEntriesFollowingReload()
                Case "04", "05"
                    CheckDeathBurialEntriesFollowingReload(CurrentEntryType)
            End Select

            ' Each restored title is written into TxtTitle only if TitleLong shows that this title
            ' is the one on display.
            If LongTitlePresent Then
                'at least some text has been entered for the long title before the reload so try and restore it
                CurrentLongTitle = LongTitle
                TitleLongWarning = False
                If TitleLong Then TxtTitle.Text = CurrentLongTitle
            End If

            If ShortTitlePresent Then
                'at least some text has been entered for the short title before the reload so try and restore it
                CurrentShortTitle = ShortTitle
                TitleShortWarning = False
                If Not TitleLong Then TxtTitle.Text = CurrentShortTitle
            End If
        End If

        Reloading = False

    End Sub

    ''' <summary>
    ''' Applies the same rule to each of four name controls. An ID with a recorded original value
    ''' takes the NewValue of the first new individual record with the same OriginalValue. An ID
    ''' without an original value is kept only if GL still finds that individual. Any other ID is
    ''' reset, even one still in the file whose original value matches no record. Example: father ID
    ''' 57 with no original value, and no record 57 after the reload, is reset. The informant is
    ''' checked only for type "04".
    ''' </summary>
    Private Sub CheckDeathBurialEntriesFollowingReload(ByVal CurrentEntryType As String)
        Dim NewIndividual As Boolean
        For i As Integer = 1 To 4
            Select Case i
                Case 1
                    With ConIndividualNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then NewIndividual = True
                        End If
                        ' An ID of -1 is never reset, so empty controls are left untouched.
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
                Case 2
                    With ConFatherNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then NewIndividual = True
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
                Case 3
                    With ConMotherNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then NewIndividual = True
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
                Case 4
                    With ConSpouseNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then NewIndividual = True
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
            End Select
        Next i

        If CurrentEntryType = "04" Then ConInformant.CheckEntryFollowingReload()
        ' The linked individuals are checked last, after the named controls.
        ConLinkedIndividuals.CheckEntriesFollowingReload(True)

    End Sub

    Private Sub CheckMarriageEntriesFollowingReload()
        'for the groom, bride and their parents where the ID exists and the name has been entered,
        'check that the new menu item added to link the name on the census to an individual record
        'still exists, including the details entered in the record and if it doesn't then remove the link
        'if the ID exists but no name has been entered then check that the ID still exists and if not reset the ID
        Dim NewIndividual As Boolean
        ' Uses the same matching as the death and burial check over six controls. In addition,
        ' when an ID without an original value is still in the file, IDUpdated(True) is called
        ' unless NameChanged is set.
        For i As Integer = 1 To 6
            Select Case i
                Case 1
                    With ConIndividualNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    ' Only this control compares before assigning, so IndividualID
                                    ' is not set again when the remapped ID is unchanged.
                                    If .IndividualID <> record.NewValue Then .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then
                                NewIndividual = True
                                If Not .NameChanged Then .IDUpdated(True)
                            End If
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
                Case 2
                    With ConFatherNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then
                                NewIndividual = True
                                If Not .NameChanged Then .IDUpdated(True)
                            End If
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
                Case 3
                    With ConMotherNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then
                                NewIndividual = True
                                If Not .NameChanged Then .IDUpdated(True)
                            End If
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
                Case 4
                    With ConSpouseNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then
                                NewIndividual = True
                                If Not .NameChanged Then .IDUpdated(True)
                            End If
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
                Case 5
                    With ConSpouseFatherNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then
                                NewIndividual = True
                                If Not .NameChanged Then .IDUpdated(True)
                            End If
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
                Case 6
                    With ConSpouseMotherNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then
                                NewIndividual = True
                                If Not .NameChanged Then .IDUpdated(True)
                            End If
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
            End Select
        Next i

        ConLinkedIndividuals.CheckEntriesFollowingReload(True)

    End Sub

    Private Sub CheckBaptismBirthEntriesFollowingReload(ByVal CurrentEntryType As String)
        ' Uses the same matching as the death and burial check over the individual, father and
        ' mother. Both "02" and "06" come here, but the informant is checked only for "06".
        Dim NewIndividual As Boolean
        'for the chil/baptised, father and mother where the ID exists and the name has been entered,
        'check that the new menu item added to link the name on the census to an individual record
        'still exists, including the details entered in the record and if it doesn't then remove the link
        'if the ID exists but no name has been entered then check that the ID still exists and if not reset the ID
        For i As Integer = 1 To 3
            Select Case i
                Case 1
                    With ConIndividualNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then NewIndividual = True
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
                Case 2
                    With ConFatherNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then NewIndividual = True
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
                Case 3
                    With ConMotherNameID
                        NewIndividual = False
                        If .IndividualID > -1 And .OriginalValue <> "" Then
                            For Each record In NewRecordsToAdd
                                If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                                   record.OriginalValue = .OriginalValue Then
                                    .IndividualID = record.NewValue
                                    NewIndividual = True
                                    Exit For
                                End If
                            Next
                        ElseIf .IndividualID > -1 Then
                            ' Check whether ID still present in file
                            If GL.FindNodeByID(.IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then NewIndividual = True
                        End If
                        If .IndividualID > -1 And Not NewIndividual Then .ResetValue(True)
                    End With
            End Select
        Next i

        If CurrentEntryType = "06" Then ConInformant.CheckEntryFollowingReload()
        ConLinkedIndividuals.CheckEntriesFollowingReload(True)

    End Sub

    ''' <summary>
    ''' Walks CensusIndividuals with a manual index because rows can be removed during the loop. On
    ''' removal n shrinks and i stays put, so the row that shifts into place is checked next.
    ''' Example: with rows 0 to 2 and row 1 removed, n becomes 1 and index 1 now holds the former
    ''' row 2.
    ''' </summary>
    Private Sub CheckCensusEntriesFollowingReload()

        ' Cycle through the rows of the grid
        Dim Ticked As Boolean
        Dim n As Integer = CensusIndividuals.Count - 1
        Dim i As Integer = 0
        Dim CensusIndi As CensusIndividual
        Do While i <= n

            CensusIndi = CType(CensusIndividuals(i), CensusIndividual)

            With CensusIndi

                Ticked = False

                ' Check the census individuals added and extract the new corresponding linked individual id
                If .NewIndividual = True Then

                    ' Every new record with the same OriginalValue is checked without stopping, so
                    ' the last match supplies the ID. With no match the row is removed. A row with
                    ' ID -1 is always kept, and any other ID is kept only if GL still finds it.
                    For Each record In NewRecordsToAdd
                        If record.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso
                           record.OriginalValue = .OriginalValue Then
                            .ID = record.NewValue
                            Ticked = True
                        End If
                    Next
                ElseIf .ID = -1 Then
                    ' No individual entry so keep census ticked
                    Ticked = True
                ElseIf GL.FindNodeByID(.ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then
                    ' Check whether ID still present in file
                    Ticked = True ' If so keep ticked
                End If

                If Not Ticked Then
                    ' Reference has been removed so no links to an individual.
                    ' The census info must have been removed from the file and consequently the grid individual needs to be removed
                    CensusGridRemoveRow(i)
                    n -= 1
                Else
                    ' The entry is stored back at its index so the changed ID is kept even when
                    ' CensusIndividual is a value type.
                    CensusIndividuals(i) = CensusIndi
                    i += 1
                End If
            End With
        Loop

    End Sub

    Private Sub CheckSelectedIndividualExists()
        ' Check that the individual currently selected still exists
        ' and if it doesn't then choose individual currently being focused on or
        ' if that doesn't exist either then clear selected individual

        If SelectedIndividual <> -1 Then
            ' Example: selected individual 12 has gone and focus 30 exists, so 30 is selected. If
            ' 30 has also gone, or focus is -1, the selection is cleared. When the selected
            ' individual still exists, a vanished focus is reset to -1 and the selected row is
            ' found again in the rebuilt list. A selection of -1 is left alone.
            If GL.FindNodeByID(SelectedIndividual, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) Is Nothing Then
                If FocusIndividual = -1 OrElse GL.FindNodeByID(FocusIndividual, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) Is Nothing Then
                    ClearSelectedIndividual(True)
                Else
                    lstAllIndividuals.SelectedIndex = ModListboxFunctions.ListboxFindValue(lstAllIndividuals, FocusIndividual)
                End If
            Else
                If FocusIndividual <> -1 AndAlso GL.FindNodeByID(FocusIndividual, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) Is Nothing Then
                    FocusIndividual = -1
                End If
                lstAllIndividuals.SelectedIndex = ModListboxFunctions.ListboxFindValue(lstAllIndividuals, SelectedIndividual)
            End If
        End If
    End Sub


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The source dropdown that SourceListDisplay refills. Its items are strucListbox entries whose
    ''' Value is the source ID that ComboBoxFindID searches for.
    ''' </summary>
    Friend WithEvents DDLSources As clsExtendedComboBox
#End Region

End Class
