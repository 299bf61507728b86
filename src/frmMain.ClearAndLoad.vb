Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FileClosed also releases the tree, the file and project paths and the source lists.
    ''' SourceChange is passed on so the per-type clears leave the source list display alone, and
    ''' the census clear skips redisplaying previous values.
    ''' </summary>
    Private Sub ClearMainScreenAndVariables(ByVal FileClosed As Boolean, Optional ByVal SourceChange As Boolean = False)

        'this routine is called:
        '1. when the entry type is changed during entry
        '2. when the source is changed
        '3. when the source is changed as the result of an external drop down selection

        TitleLongWarning = False
        ' Warnings stay off while the fields are emptied and are switched back on at the end of
        ' this routine.
        TitleShortWarning = False

        If GL IsNot Nothing Then
            ' And, not AndAlso, so the option is read even for versions below 7. RTF mode needs
            ' version 7 or later plus UseRTFSourceText; UseRTFByDefault then decides. This block
            ' is repeated in each clear routine and in SetupScreen, so keep the copies in step.
            If GL.VersionFHMajor >= 7 And Opt.GetBooleanValue("UseRTFSourceText", "00") Then
                RTFModeOn = Opt.GetBooleanValue("UseRTFByDefault", "00")
            Else
                RTFModeOn = False
            End If
        Else : RTFModeOn = False
        End If

        If FileClosed Then
            DDLSources.Items.Clear()
            ddlEditSourceList.Items.Clear()
            lnkSourceTemplate.Enabled = False
            lnkSourceTemplate2.Enabled = False
            txtcensusdate.Text = ""
            menDefaultFile.Enabled = False
            menSave.Enabled = False
            menProjectComputerReferences.Enabled = False
            GL = Nothing
            Opt.ResolveOptionsFollowingClose()
            CurrentGEDCOMFilePath = ""
            CurrentGEDCOMMediaParentPath = ""
            CurrentIsProject = False
            ProjectOptionsFilePath = ""
            DisplayfrmMainTitle()
            If sortedindividuals IsNot Nothing Then sortedindividuals.Clear()
            txtFindID.Text = ""

            ' Reset here, before the repository check below, so closing a file does not keep a
            ' repository across sources.
            RepositoryRetainAcrossSource = -1

        End If

        ClearSelectedIndividual(True)

        ResetNewRecordsToAdd()

        ASImages.ClearImages()
        DisplayImages()

        If Not IsNothing(ImageForm) AndAlso Not (ImageForm.IsDisposed) Then
            If ImageForm.Visible Then ImageForm.Close()
        End If

        If ASLog IsNot Nothing Then ASLog.Clear()

        ' Both Or branches reduce to "not retaining, or retaining with RepositoryID -1". Even then
        ' the list is kept while RepositoryRetainAcrossSource is not -1.
        If (Not RetainedSettings.RetainSettings _
                Or (RetainedSettings.RetainSettings And RetainedSettings.RepositoryID = -1)) AndAlso RepositoryRetainAcrossSource = -1 Then RepositoryToAdd.Clear()

        ' The actual data is reset before the reference is dropped.
        If SourceTemplateToAdd IsNot Nothing Then : SourceTemplateToAdd.ResetActualData() : SourceTemplateToAdd = Nothing : End If

        'clear the individual name tree - note that there is a property switch to stay where it is
        conTreeView.ClearTree(True)
        ' -1 means no individual is displayed.
        conTreeView.DisplayIndividual = -1

        SetupSourceTitle()

        LabImageCount.Text = ""

        SetSourceText("", False)
        SourceTextEdited = False

        chkAuto.Checked = False
        chkAuto.Visible = False

        SetSourceNote("", False)

        rtfNote.TextPlain = ""
        rtfSource.TextPlain = ""

        txtSourceNote.Text = ""
        txtSourceText.Text = ""
        ' chkAuto is already unchecked and hidden, so the handler sees the unchecked state; it is
        ' called with Nothing for sender and args and must accept that.
        chkAuto_CheckedChanged(Nothing, Nothing) 'this is called to refresh the display of the note and text if it is an autotext source

        If Not RetainedSettings.RetainSettings Or (RetainedSettings.RetainSettings And RetainedSettings.Place = "") Then : ConPlaceAddress.TxtPlace.Text = "" : ConPlaceAddress.CombAddresses.Items.Clear() : Else : ConPlaceAddress.ExternalDisplayAddressList()
        End If
        'human addresses
        If Not RetainedSettings.RetainSettings Or (RetainedSettings.RetainSettings And RetainedSettings.Address = "") Then : ConPlaceAddress.CombAddresses.Text = ""
        Else : ConPlaceAddress.CombAddresses.Text = RetainedSettings.Address
        End If

        'clear the other info text
        If Not RetainedSettings.RetainSettings Or (RetainedSettings.RetainSettings And RetainedSettings.OtherInfo = "") Then ConRefIDOther.Other = ""

        'clear the reference text
        If Not RetainedSettings.RetainSettings Or (RetainedSettings.RetainSettings And RetainedSettings.RefID = "") Then ConRefIDOther.Reference = ""

        'clear the index text
        ConRefIDOther.Index = ""

        'redisplay the default census type 
        If CurrentEntryType <> "10" Then
            ' The shown type is saved as the default before the next line reads the default back,
            ' so with TypeRetain on the type survives the clear; with it off the type reverts to
            ' the stored default. Entry type "10" is skipped.
            If ConRefIDOther.TypeVisible And Opt.GetBooleanValue("TypeRetain", CurrentEntryType) Then _
                    Opt.SetStringValue("DefaultType", ConRefIDOther.Type, CurrentEntryType, True, True)
            If ConRefIDOther.TypeVisible Then ConRefIDOther.Type = Opt.GetStringValue("DefaultType", CurrentEntryType)
        End If

        ValidateFailed = False

        LstBoxDisplayOnly = False
        HideFather = False
        HideMother = False
        HideSpouse = False

        ' Run after the Hide flags are reset so the parents tab is laid out with nothing hidden.
        TabParents_Resize(Nothing, Nothing)

        'clear the previous and current titles to remove old data
        'this is done so that if the title is the default and the census date is changed before the individual is changed
        'that the title default is correctly changed

        PreviousLongTitle = ""
        PreviousShortTitle = ""

        CurrentLongTitle = ""
        CurrentShortTitle = ""

        'make sure the screen displays into long title mode - the default
        If Not TitleLong Then lnkTitleLabel_LinkClicked(Nothing, Nothing)

        'update the menu to show the latest files
        UpdateRecentFiles()
        'only clear the source entry panel

        Select Case CurrentEntryType
            ' Any entry type code not listed here clears no entry panel.
            Case "01"

                'disable census entry type screen
                ClearCensusEntry(SourceChange)

                'only reset the previous values if correctly switching entry types
                If Not SourceChange Then RedisplayPreviousValues()

            Case "10"

                'disable the edit source list panel if it is one of the Edit types
                'this section clears and sets variables to zero and disables
                ClearEditSourceEntry()

            Case "02", "03", "04", "05", "06"

                'clear the bmd entry screen
                ClearBMDEntry(SourceChange)

            Case "08", "07"

                'clear the probate screen
                ClearProbateMIEntry(SourceChange)
        End Select

        'reset to allow any warnings to be enablled
        TitleLongWarning = True
        ' Must stay after the Select Case, because ClearBMDEntry and ClearProbateMIEntry end with
        ' the warnings switched off.
        TitleShortWarning = True
    End Sub

    Private Sub ClearCensusEntry(Optional ByVal SourceChange As Boolean = False) 'could set this to call the census clear routine but the risk is that the census entry panel will be hidden already due to a entry change
        'remove the time triggered detection button that warns that the title has not changed
        TitleLongWarning = False
        TitleShortWarning = False

        If GL IsNot Nothing Then
            If GL.VersionFHMajor >= 7 And Opt.GetBooleanValue("UseRTFSourceText", "00") Then
                RTFModeOn = Opt.GetBooleanValue("UseRTFByDefault", "00")
            Else
                RTFModeOn = False
            End If
        Else : RTFModeOn = False
        End If

        GrdCensus.Rows.Clear()
        GrdCensus.Columns.Clear()

        CurrentCensus = Nothing

        GrdCensusRowSelected = -1

        CensusKeyPerson = -1

        ' Called after CensusKeyPerson is reset so the toolbar button shows no key person.
        DisplayKeyPersonToolBarButton()

        ' Previous dropdown selections go back to their empty values along with the lists cleared
        ' next.
        PrevDDLCensusYear = "" : PrevDDLCountryIndex = -1 : PrevDDLRecordTypeIndex = -1

        ddlRecordType.Items.Clear() : DDLCensusCountries.Items.Clear() : DDLCensusYear.Items.Clear()
        txtcensusdate.Text = ""
        ' Runs after the date text is emptied so the panel reflects the blank date.
        DisplayCensusDatePanel()
        TxtTitle.Text = ""
        CurrentLongTitle = "" : CurrentShortTitle = ""
        PreviousLongTitle = "" : PreviousShortTitle = ""

        CensusIndividuals.Clear()

        ' Runs after the titles are emptied so the decision is made on blank titles.
        UpdateSourceTitleDecision()

        TitleLongWarning = True
        TitleShortWarning = True

        ' On a source change the source list display is left as it is.
        If Not SourceChange Then SourceListDisplay(False)

        FitClicked = False
    End Sub

    Private Sub ClearBMDEntry(ByVal SourceChange As Boolean)
        'remove the time triggered detection button that warns that the title has not changed
        TitleLongWarning = False
        TitleShortWarning = False

        'use RTF mode if available and if required
        If GL IsNot Nothing Then
            If GL.VersionFHMajor >= 7 And Opt.GetBooleanValue("UseRTFSourceText", "00") Then
                RTFModeOn = Opt.GetBooleanValue("UseRTFByDefault", "00")
            Else
                RTFModeOn = False
            End If
        Else : RTFModeOn = False
        End If

        ConIndividualNameID.Clear(True) : ConSpouseNameID.Clear(True) : ConSpouseFatherNameID.Clear(True) : ConSpouseMotherNameID.Clear(True)


        ' The event date survives only when settings are retained and a date is stored.
        If Not RetainedSettings.RetainSettings Or (RetainedSettings.RetainSettings AndAlso RetainedSettings.DateVal = "") Then : ConEventDate.Clear()
        End If

        ConIndividualAgeBirthDay.Clear() : ConSpouseAgeBirthDay.Clear()
        ConIndividualOccupation.Clear() : ConSpouseOccupation.Clear()

        'retain father
        If Not RetainedSettings.RetainSettings Or (RetainedSettings.RetainSettings AndAlso RetainedSettings.FatherID = -1) Then ConFatherNameID.Clear(True) Else ConFatherNameID.IndividualID = RetainedSettings.FatherID
        'retain mother
        If Not RetainedSettings.RetainSettings Or (RetainedSettings.RetainSettings AndAlso RetainedSettings.MotherID = -1) Then ConMotherNameID.Clear(True) Else ConMotherNameID.IndividualID = RetainedSettings.MotherID


        conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.None

        ' The informant field is disabled only for entry type "06".
        If CurrentEntryType = "06" Then : ConInformant.Enabled = False : Else : ConInformant.Enabled = True : End If


        ConFatherOccupation.Clear() : ConMotherOccupation.Clear()
        ConSpouseFatherOccupation.Clear() : ConSpouseMotherOccupation.Clear()

        ConIndividualBirthPlace.Clear()

        ConIndividualResidence.Clear() : ConFatherResidence.Clear()
        ConMotherResidence.Clear() : ConSpouseResidence.Clear()
        ConIndividualMarriageStatus.Clear() : ConSpouseMarriageStatus.Clear()
        ConRegistrationOrDeathDate.Clear()

        ConInformant.Clear()

        ConCauseofDeath.Clear()
        ConIndividualDeathPlace.Clear()

        ClearParentBirthDateAgePlace()

        ConSpouseBirthPlace.Clear() : ConSpouseAgeBirthDay.Clear()

        conBirthRegistrationPerson.clear()

        conMarriageDate.Clear() : conMarriagePlace.Clear() : conMarriagePlace.CheckEnabled = True

        'retain marriage type
        If Not RetainedSettings.RetainSettings Or (RetainedSettings.RetainSettings AndAlso RetainedSettings.MarriageType = "") Then ConMarriageType.Clear()

        If Not RetainedSettings.RetainSettings Or (RetainedSettings.RetainSettings AndAlso RetainedSettings.Minister = "") Then ConMinister.Clear()

        ' For "03" both names get ResetValue(True) on top of the Clear(True) above.
        If CurrentEntryType = "03" Then

            ConIndividualNameID.ResetValue(True)
            ConSpouseNameID.ResetValue(True)

        End If

        'retain the individual marital status
        If RetainedSettings.RetainSettings AndAlso RetainedSettings.IndividualMaritalStatus <> "" Then ConIndividualMarriageStatus.CmbMarriageStatus.Text = RetainedSettings.IndividualMaritalStatus

        'retain the spouse marital status
        If RetainedSettings.RetainSettings AndAlso RetainedSettings.SpouseMaritalStatus <> "" Then ConSpouseMarriageStatus.CmbMarriageStatus.Text = RetainedSettings.SpouseMaritalStatus

        ' These restores must stay after the Clear calls above, which would otherwise wipe the
        ' retained marital status and religion.
        If RetainedSettings.RetainSettings AndAlso RetainedSettings.IndividualReligion <> "" Then ConIndividualMarriageStatus.TxtReligion.Text = RetainedSettings.IndividualReligion

        If RetainedSettings.RetainSettings AndAlso RetainedSettings.SpouseReligion <> "" Then ConSpouseMarriageStatus.TxtReligion.Text = RetainedSettings.SpouseReligion

        ' Scroll the parents tab back to the top for the next entry.
        TabParents.AutoScrollPosition = New Point(0, 0)

        BMDFunctions.Clear()

        'clear any associated spouses or linked individual
        ConLinkedIndividuals.Clear(True)

        'remove the longentry
        TxtTitle.Text = ""

        'remove the long and short titles since they may still have the individual tags in them
        CurrentLongTitle = "" : CurrentShortTitle = ""

        ' Return to the main tab so the next entry starts there.
        TabMainDetails.SelectedTab = TabMainTab

        PreviousLongTitle = ""
        PreviousShortTitle = ""

        UpdateSourceTitleDecision()

        'set these two variables to ensure proper enabling if the object is displayed again and the "my default is done through the chkDefault click routine
        TitleLongWarning = False
        ' Ends with warnings off; ClearMainScreenAndVariables switches them on again afterwards,
        ' but a direct caller must do that itself.
        TitleShortWarning = False

        'clear the old source list in order to account for multiple censuses in a row
        If Not SourceChange Then SourceListDisplay(False)
    End Sub

    Private Sub ClearProbateMIEntry(ByVal SourceChange As Boolean)
        'remove the time triggered detection button that warns that the title has not changed
        TitleLongWarning = False
        TitleShortWarning = False

        'use RTF mode if available and if required
        If GL IsNot Nothing Then
            If GL.VersionFHMajor >= 7 And Opt.GetBooleanValue("UseRTFSourceText", "00") Then
                RTFModeOn = Opt.GetBooleanValue("UseRTFByDefault", "00")
            Else
                RTFModeOn = False
            End If
        Else : RTFModeOn = False
        End If

        conProbateMI.Clear()

        'remove the longentry: Need to do this in a custom clear since the clear routines in clear titles which automatically clear the textbox and then re-enters the text
        TxtTitle.Text = ""

        'remove the long and short titles since they may still have the individual tags in them
        CurrentLongTitle = "" : CurrentShortTitle = ""
        PreviousLongTitle = "" : PreviousShortTitle = ""

        UpdateSourceTitleDecision()

        'set these two variables to ensure proper enabling if the object is displayed again and the "my default is done through the chkDefault click routine
        TitleLongWarning = False
        TitleShortWarning = False

        'clear the old source list in order to account for multiple censuses in a row
        If Not SourceChange Then SourceListDisplay(False)
    End Sub

    Private Sub ClearParentBirthDateAgePlace()
        conFatherBirthPlace.Clear() : conFatherAgeBirthDay.Clear() : ConFatherResidence.Clear()
        ConMotherBirthPlace.Clear() : ConMotherAgeBirthDay.Clear() : ConMotherResidence.Clear()
        conSpouseFatherBirthPlace.Clear() : ConSpouseFatherAgeBirthDay.Clear()
        conSpouseMotherBirthPlace.Clear() : ConSpouseMotherAgeBirthDay.Clear()
    End Sub

    Private Sub ClearEditSourceEntry()

        'remove all items from the source edit list
        lvwEditCitations.Items.Clear()
        'remove all items from the SourceEditInformation
        SourceEditInformation.Clear()
        'set the source edit combobox to trigger regeneration
        ddlEditSourceList.SelectedIndex = -1
        'disable the source edit combo box
        ddlEditSourceList.Enabled = False

        'remove all items from the filter list - note this is done in the cmdfilter removal section
        ddlEditFilterWhereInSource.Items.Clear() : ddlEditFilterDate.Items.Clear() : ddlEditFilterPlace.Items.Clear() : txtEditFilter.Text = ""


        'reset the filter comboboxs and remove any listing
        If GL IsNot Nothing Then
            ' The change handler is run by hand only when a type past the first is selected.
            ' Without a tree, index 0 is chosen only when the list has items, since setting it on
            ' an empty list would throw.
            If ddlEditSourceType.SelectedIndex > 0 Then ddlEditSourceType_SelectedIndexChanged(Nothing, Nothing)
            'cause the filter command to run - it is set to disabled so this should not cause any problem. And this will set the filter list and deactivate the filters to remove methods
            cmdFilter_Click(Nothing, Nothing)
        Else : If ddlEditSourceType.Items.Count > 0 Then ddlEditSourceType.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' With ClearFocusIndividual False the focus individual is kept while the selection and its
    ''' detail lists are emptied.
    ''' </summary>
    Private Sub ClearSelectedIndividual(Optional ByVal ClearFocusIndividual As Boolean = True)
        'no individual selected
        SelectedIndividual = -1
        'no focus individual in this context
        If ClearFocusIndividual Then FocusIndividual = -1

        'remove any selected item from the individual list box - note that this is usually called when there is no selected item anyway
        If lstAllIndividuals.SelectedIndex <> -1 Then lstAllIndividuals.SelectedIndex = -1

        'remove the existing individual from the individual box
        labIndNameTitleFont.Text = ""
        labIndBirthDate.Text = ""
        LabIndDeathDate.Text = ""
        lstCensusBMDHistory.Items.Clear()
        lstChildren.Items.Clear()
        lstSpouses.Items.Clear()
        lstParents.Items.Clear()
        LstSiblings.Items.Clear()

        'set the focus individual check box to unchecked
        ChkFocusIndividual.Checked = False

        'disable the child selection
        CmdSelectIndividual.Enabled = False
        cmdTreeView.Enabled = False

        'disable the contextual options since there is no individual with which to work
        EnableDisableCurrentIndividualMenuItems(False)

        'disable the individual title and dates - they will not be displayed
        PanCensusBMD.Visible = False
        LabIndBirthTitle.Visible = False
        LabIndDeathTitle.Visible = False

        'clear any entry in the search box
        txtFindName.Text = ""

        HideTreeView()
    End Sub

    Private Sub EnableDisableCurrentIndividualMenuItems(ByVal Value As Boolean)
        'enable or disable the contextual options that work with the current individual
        menAddCurrentIndividualToTheEntry.Enabled = Value
        menAddNewSpouse.Enabled = Value
        menAddNewParent.Enabled = Value
        menAddNewSibling.Enabled = Value
        menAddNewChild.Enabled = Value
    End Sub

    Private Sub LoadFileAndSetupScreen(ByVal newfilename As String, ByVal closefile As Boolean)
        'closes and clears any previous file data
        If closefile Then ClearAndDisableMainScreenAndEntryVariables(True, False)

        CurrentGEDCOMFilePath = newfilename
        ' String1 holds the media parent path, Boolean1 the project flag and String2 the project
        ' folder.
        Dim retval As strucReturnMultiValue = FileCheckIfProject(CurrentGEDCOMFilePath)
        CurrentGEDCOMMediaParentPath = retval.String1
        CurrentIsProject = retval.Boolean1
        If CurrentIsProject Then
            ' Example: String2 "C:\Proj" gives "C:\Proj\Plugin Data\Ancestral
            ' Sources.appdata\ASProjectOptions.xml".
            ProjectOptionsFilePath = retval.String2 & "\Plugin Data\Ancestral Sources.appdata\ASProjectOptions.xml"
            menCloseFile.Text = "&Close Project"
        Else
            ProjectOptionsFilePath = ""
            menCloseFile.Text = "&Close GEDCOM file"
        End If
        CurrentGEDCOMFileChangeDate = GetFileChangeDate(CurrentGEDCOMFilePath)

        'now that the file name and the change date have been gathered, check if it is the default file to ensure the correct menus are checked
        If LCase(CurrentGEDCOMFilePath) = LCase(Opt.GetStringValue("Default File", "00")) Then
            'check if it is already set
            If Not menDefaultFile.Checked Then
                ' The comparison above ignores case; the option is written only when the menu was
                ' not already checked, storing the path in its current casing.
                menDefaultFile.Checked = True
                Opt.SetStringValue("Default File", CurrentGEDCOMFilePath, "00", True, True)
            End If
        ElseIf menDefaultFile.Checked Then
            menDefaultFile.Checked = False
        End If

        'clear the new records list if it is not a file reload
        If Not Reloading Then ResetNewRecordsToAdd()

        ' A fresh tree object is created for every load and reload.
        GL = Nothing
        GL = New clsGEDCOMTree

        Dim loadTimer = Stopwatch.StartNew

        'if the file is read ok
        If GL.ReadFile(CurrentGEDCOMFilePath) Then

            ' Reset only after a successful read so the last source and census of the old file are
            ' not offered for the new one.
            PreviousSourceID = -1
            PreviousCensus = Nothing

            'redo the preference templates
            LinkSourceTemplateASRecords()

            ' Runs after the templates are linked to the new tree; SetupScreen runs only when
            ' ReadFile succeeds.
            SetupScreen()

        Else : ClearAndDisableMainScreenAndEntryVariables(True, False)
        End If

        'enable or disable the source conversion option
        If GL IsNot Nothing AndAlso GL.VersionFHMajor >= 7 Then : menSourceConvert.Enabled = True : Else : menSourceConvert.Enabled = False
        End If

        loadTimer.Stop()
    End Sub

    Private Sub DisableMainScreen()

        ' Both panels are disabled here, but EnableMainScreen re-enables only Panel1.
        SpltMain.Panel1.Enabled = False
        SpltMain.Panel2.Enabled = False

        menSourceTemplateEditor.Enabled = False

        menFlagBatchAdd.Enabled = False

        menFlags.Enabled = False

        menAddressMerge.Enabled = False

        menSourceConvert.Enabled = False

        menSave.Enabled = False


        menDefaultFile.Enabled = False
        menCloseFile.Enabled = False

        'disable the new individuals
        menAddNewUnrelatedIndividualToolStripMenuItem.Enabled = False
        tsbSaveFile.Enabled = False
        tsbAddUnrelatedIndividual.Enabled = False
        tsbAddJustNameRow.Enabled = False

        menAddNewRow.Enabled = False

        'only available when a project has been loaded
        menProjectComputerReferences.Enabled = False

        If menSourceConvert.Visible Then menSourceConvert.Enabled = False

        tstMainToolbarEnabledDisable(False)

        menView.Enabled = False 'disable show write-in list option
    End Sub

    Private Sub EnableMainScreen()

        SetupSourceTitle()

        ' Only Panel1 is enabled; Panel2 stays as DisableMainScreen left it.
        SpltMain.Panel1.Enabled = True

        menSave.Enabled = True
        menCloseFile.Enabled = True

        menDefaultFile.Enabled = True

        menSourceTemplateEditor.Enabled = True

        menFlagBatchAdd.Enabled = True

        menFlags.Enabled = True

        ' Enabled for every version here; LoadFileAndSetupScreen sets it again by tree version
        ' once SetupScreen returns.
        menSourceConvert.Enabled = True

        ' GL is used without a check, so this must only run after a tree has been read. Address
        ' merge is shown only for major version 7 or lower.
        If GL.VersionFHMajor <= 7 Then
            menAddressMerge.Enabled = True
            menAddressMerge.Visible = True
        Else
            menAddressMerge.Enabled = False
            menAddressMerge.Visible = False
        End If

        tstMainToolbarEnabledDisable(True)

        menView.Enabled = True 'enable show write-in list option

        menAddNewUnrelatedIndividualToolStripMenuItem.Enabled = True
        tsbSaveFile.Enabled = True
        tsbAddUnrelatedIndividual.Enabled = True
        tsbAddJustNameRow.Enabled = True
        menAddNewRow.Enabled = True

        If menSourceConvert.Visible Then menSourceConvert.Enabled = True

        'only do when loading a new file not reloading 
        If Not Reloading Then
            ' On a reload the note and RTF source text settings are left as the user had them.
            EnableDisableSourceNote()

            EnableDisableRTFSourceText(True)
        End If

        EnableDisableReferenceAndOtherInfo()

        'enable if relevant
        tsbParentBirthButtonShowHide()

        ' Called with Nothing to bring the default-file menu in line after enabling.
        DefaultFileToolStripMenuItem_CheckedChanged(Nothing, Nothing)

        'Raise an edit mode option in the Tools menu
        menSourceTemplateEditor.Visible = True

    End Sub

    Private Sub tstMainToolbarEnabledDisable(ByVal EnableToolbar As Boolean)
        For Each tst As ToolStripItem In tstMainToolbar.Items
            ' And binds tighter than Or, so the open and help buttons are never touched, and the
            ' probate button is skipped only while ProbateAvailable is False, keeping whatever
            ' state it already had.
            If Not (tst Is tsbOpenFile Or tst Is tsbHelp Or tst Is tsbProbate And ProbateAvailable = False) Then tst.Enabled = EnableToolbar
        Next
    End Sub

    Private Sub tsbParentBirthButtonShowHide()

        ' The expansion switch is hidden for "01", "10", "08" and "07" and shown for every other
        ' type.
        If CurrentEntryType = "01" Or CurrentEntryType = "10" Or CurrentEntryType = "08" Or CurrentEntryType = "07" Then

            tsbExpansionSep.Visible = False
            tsbExpansionSwitch.Visible = False

        Else

            tsbExpansionSep.Visible = True
            tsbExpansionSwitch.Visible = True

        End If

        tsbParentBirthButtonDisplay()
    End Sub

    Private Sub tsbParentBirthButtonDisplay()

        ' With BirthPlaceParentSupport on, the fields are shown, so the button offers to hide
        ' them. Entry type "03" mentions parents only; other types mention parents and spouse.
        If BirthPlaceParentSupport Then
            tsbExpansionSwitch.Image = My.Resources.ASResources.contract
            If CurrentEntryType = "03" Then
                tsbExpansionSwitch.ToolTipText = "Hide parent birthplace, age and date of birth fields."
            Else
                tsbExpansionSwitch.ToolTipText = "Hide parent/spouse birthplace, age and date of birth fields."
            End If

        Else
            tsbExpansionSwitch.Image = My.Resources.ASResources.expand
            If CurrentEntryType = "03" Then
                tsbExpansionSwitch.ToolTipText = "Show parent birthplace, age and date of birth fields."
            Else
                tsbExpansionSwitch.ToolTipText = "Show parent/spouse birthplace, age and date of birth fields."

            End If
        End If

    End Sub

    Private Sub SetupScreen()

        Dim setupTimer = Stopwatch.StartNew
        'reset the log file
        ASLog = Nothing
        ' A new log replaces the old one on every setup, reloads included.
        ASLog = New clsLog

        'If the file is just being setup for the first time?
        If Not Reloading Then

            ' Options are resolved and RTF mode set only on a first load; a reload keeps the
            ' current state.
            Opt.ResolveOptionsFollowingOpen()
            'set the rich text option as specified in the options
            If GL IsNot Nothing Then
                If GL.VersionFHMajor >= 7 And Opt.GetBooleanValue("UseRTFSourceText", "00") Then
                    RTFModeOn = Opt.GetBooleanValue("UseRTFByDefault", "00")
                Else
                    RTFModeOn = False
                End If
            Else : RTFModeOn = False
            End If
        End If

        ' Warnings stay off while the individual lists and entry panel are built.
        TitleLongWarning = False
        TitleShortWarning = False

        IndividualsListsDisplay()

        'if not reloading the file then set the default entry type right away as it is only done at the start up of the program otherwise
        If Not Reloading Then
            ' The entry panel is set up only on a first load.
            DisplayCurrentEntryTypePanel()
        End If

        TitleLongWarning = True
        TitleShortWarning = True

        EnableMainScreen()

        'display the file name in the title bar
        DisplayfrmMainTitle()
        'update the menu to show the previous files
        UpdateRecentFiles()

        setupTimer.Stop()

    End Sub
End Class
