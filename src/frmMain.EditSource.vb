Imports System.IO.Compression
Imports System.ComponentModel
Imports System.Math
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables private to this Form"

    ' Various option variables used on this Form to speed up code execution
#End Region
#Region "General Form Items"

#Region "Variables to be used when looping through the various forms"
#End Region

    ' Screen title tracking

    Private Sub ddlEditSourceType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlEditSourceType.SelectedIndexChanged

        ' This is called when the source type is changed in the Citation source form. It cascades the selection to the source list selection

        Dim SelText As String

        SelText = GetCurrentSourceType(ddlEditSourceType)
        '...delete the source edit information
        SourceEditInformation.Clear()

        ' The method of doing this is to change the ddlEditSourceList list to contain just list of sources for the new source type
        ' If the new source type is the first option of "Please select source type" 
        ' Then disable the ddlEditSourceList combo box

        ' Remove images from the screen if there are any
        If Not IsNothing(ImageForm) Then
            ' The checks run in this order so that Close is never called on a disposed form.
            If Not ImageForm.IsDisposed Then
                If ImageForm.Visible Then
                    ImageForm.Close()
                End If
            End If
        End If
        ' The images are redisplayed only when there were images, so an empty viewer is not
        ' redrawn.
        If ASImages.ImageCount > 0 Then
            ASImages.ClearImages()
            DisplayImages()
        End If
        ' "-1" is what GetCurrentSourceType returns for the placeholder entry. With it, the list,
        ' the no-images option and the filter are all disabled.
        If SelText = "-1" Then
            ddlEditSourceList.Enabled = False
            chkEditSourceNoImages.Enabled = False
            cmdFilter.Enabled = False
        Else
            ' First work out the edit type by finding the key word of the source type.
            DisplayLabEditFilter(SelText)
            ' Fill the source list with those sources that match the source type, and put those in the combo box called ddlEditSourceList
            AddSourcesToComboBox(ddlEditSourceList, GL, SelText, False)

            ' Always ensure that something is selected when this is populated
            If ddlEditSourceList.Items.Count = 2 Then
                ' We know the first option is list sources, so there are no sources
                ddlEditSourceList.SelectedIndex = 1
            Else
                ' Assigning SelectedIndex here can raise ddlEditSourceList_SelectedIndexChanged,
                ' which clears images and loads the chosen source's citations and text.
                ddlEditSourceList.SelectedIndex = 0
            End If

            ddlEditSourceList.Enabled = True
            cmdFilter.Enabled = True
            ' Clear the list of citations shown
            lvwEditCitations.Items.Clear()
            ' Method 2 turns on the filter panel and hides the no-images option. Any other method
            ' does the reverse.
            If Opt.GetIntegerValue("Method", SelText) = 2 Then
                ' The current source has an unknown number of citations, so enable it. Do NOT verify that there are actually citations in there ... if the source selected has no citations then it will show none. This is intended.
                PanEditFilter.Enabled = True
                ' We do NOT show the "Edit Source follows image name" at this point since that is only supported for 1 citation per image where we know the image name
                chkEditSourceNoImages.Enabled = False
                chkEditSourceNoImages.Visible = False
            Else
                PanEditFilter.Enabled = False
                ' If the type is 1 citation per image pane, then we allow no images to be viewed
                chkEditSourceNoImages.Enabled = True
                chkEditSourceNoImages.Visible = True
                ' This restores the saved state under the same "00" key that the check box handler
                ' writes. If the value differs from the current state, it raises
                ' chkEditSourceNoImages_CheckedChanged, which refills the source list.
                chkEditSourceNoImages.Checked = Opt.GetBooleanValue("EditSourceNoImages", "00")
            End If

        End If

    End Sub

    Private Sub ddlEditSourceList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlEditSourceList.SelectedIndexChanged

        ' If the list is switched to a source, fire the display list function after having first looked up the source from the index number of the combo box that is selected
        ' This is now fired from here as the fire from ddlEditSourceType will not fire the refresh if it is the same name but of a different type

        Dim SourceID As Long
        Dim TempList As List(Of clsGEDCOMTree.EditSourceCitation)

        ' Find the display text and display notes for the selected source
        Dim SourceText As String = ""
        Dim SourceNote As String = ""
        Dim BlobText As Boolean = False
        Dim BlobNote As Boolean = False

        ' Get the currently selected source ID from the drop down load list combo box
        SourceID = ReturnSelectedSourceID(ddlEditSourceList)
        ' Remove any images from the screen if there are any.... for all source types
        If ASImages.ImageCount > 0 Then
            ASImages.ClearImages()
            DisplayImages()
        End If

        ' If there is a source - clear all current images - can't have images and a source selected at the same time
        If Not IsNothing(ImageForm) Then
            If Not ImageForm.IsDisposed Then
                If ImageForm.Visible Then
                    ImageForm.Close()
                End If
            End If
        End If

        ' A SourceID of 0 or less means no real source is selected, so the text and note boxes are
        ' blanked instead.
        If SourceID > 0 Then
            ' Display all of the citations for a source that is being edited
            TempList = GL.ReturnCitationsForSource(SourceID)
            ' With zero citations the list is cleared here instead of being redrawn.
            If TempList.Count > 0 Then
                DisplayCitations(TempList, True)
            Else
                lvwEditCitations.Items.Clear()
            End If

            ' Fill the source text box 
            GL.GetSourceTextAndNote(SourceID, SourceText, SourceNote, BlobText, BlobNote)
            SetSourceText(SourceText, BlobText)
            SetSourceNote(SourceNote, BlobNote)
            ' This is cleared only after the text and note are loaded, so anything recorded while
            ' setting them is dropped.
            SourceEditInformation.Clear()
        Else
            SetSourceText("", False)
            SetSourceNote("", False)
        End If

    End Sub

    Private Sub ddlEditFilterWhereInSource_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlEditFilterWhereInSource.SelectedIndexChanged,
                                                                                                                            ddlEditFilterPlace.SelectedIndexChanged,
                                                                                                                            ddlEditFilterDate.SelectedIndexChanged

        ' All three filter combo boxes share this handler, so any change reapplies the whole
        ' filter.
        ApplyFilter()
    End Sub

    Private Sub chkEditSourceNoImages_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEditSourceNoImages.CheckedChanged
        '...Refresh the list of sources in the combo box to reflect the ones with no images
        Dim SelText As String
        SelText = GetCurrentSourceType(ddlEditSourceType)
        ' The list is refilled for the current type, with the check box's new state affecting
        ' which sources appear.
        AddSourcesToComboBox(ddlEditSourceList, GL, SelText, False)

        ' Always ensure that something is selected when this is populated
        If ddlEditSourceList.Items.Count = 2 Then
            ddlEditSourceList.SelectedIndex = 1
        Else
            ddlEditSourceList.SelectedIndex = 0
        End If
        ' The check box is enabled only when a real source type is chosen, so enabling the list
        ' here never exposes it for the placeholder type.
        ddlEditSourceList.Enabled = True

        ' Remember the setting
        Opt.SetBooleanValue("EditSourceNoImages", chkEditSourceNoImages.Checked, "00", True, True)

    End Sub

    Private Sub lnkNameChange_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkNameChange.LinkClicked

        'Just to fire the name change click event
        If SelectedIndividual = -1 Then Exit Sub
        Dim OutpFormDialog As DialogResult

        ' "10" is the entry type for linking images to existing sources, as the message states.
        If CurrentEntryType = "10" Then
            ASMessageBox("You can't change names when linking images to existing sources", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        ' This is reset before the dialog so that a True afterwards can only come from a reload
        ' during it. In that case the list update below is skipped.
        ReloadHasOccurred = False

        ' Change the surname for this individual
        Dim TempForm = New frmNameChange
        ChangeStartUpPositionIfNecessary(TempForm, Me)

        ImageViewerOnTopCheckBefore()
        OutpFormDialog = TempForm.ShowDialog(SelectedIndividual)
        TempForm.Dispose()
        ImageViewerOnTopCheckAfter()

        If ReloadHasOccurred = False And OutpFormDialog = System.Windows.Forms.DialogResult.OK Then
            ' Copy all unlinked records to the opened GEDCOM Tree (if a GEDCOM Tree exists)
            CopyUnlinkedRecordsToTree()

            ' check the ID options for the listbox
            OptIDOnly = Opt.GetBooleanValue("ID Only", "00")
            OptDateAndID = Opt.GetBooleanValue("Date and ID", "00")
            OptCustomID = Opt.GetBooleanValue("Custom ID", "00")
            ' The ID is copied before the list changes, because removing the selected row moves
            ' the list selection and the ID is still needed below.
            Dim tmpSelInd As Long = SelectedIndividual
            ' The list box index is used directly on sortedindividuals, so this relies on the list
            ' rows and the binding list staying in the same order. The entry is removed and added
            ' again so the new name takes its sorted place.
            sortedindividuals.RemoveAt(lstAllIndividuals.SelectedIndex)
            AddIndividualToListbox(lstAllIndividuals, tmpSelInd, OptIDOnly, GL, OptDateAndID, OptCustomID)
            ' The row is found again by ID rather than by the old index, since the renamed entry
            ' can sort to a different position.
            lstAllIndividuals.SelectedIndex = ListboxFindValue(lstAllIndividuals, tmpSelInd)

            ' Update the individuals held by the current source if required
            Select Case CurrentEntryType
                Case "01"
                    If CurrentCensus IsNot Nothing Then
                        Call CensusIndividualChangeName(tmpSelInd, CurrentCensus)

                        ' Set the screen title
                        UpdateSourceTitle(CurrentEntryType, PreviousLongTitle, TitleLongWarning, PreviousShortTitle, TitleShortWarning)
                    End If

                ' All of these entry types go through BMDFunctions, which may not exist yet.
                Case "02", "03", "04", "05", "06"

                    ' Update the BMD data if required
                    If Not IsNothing(BMDFunctions) Then
                        Call BMDFunctions.BMDIndividualChangeName(tmpSelInd)
                    End If

                Case "07", "08"
                    If conProbateMI.Individuals.Count > 0 Then
                        conProbateMI.IndividualChangeName(tmpSelInd)
                    End If

                Case Else
                    ' Not a source related to a specific individual, so do nothing
            End Select

            ' The tree node is renamed for every entry type, including those the Select ignores.
            conTreeView.RenameIndividualNode(tmpSelInd)
        End If

    End Sub

    Private Sub BackupExportOptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupExportOptionsToolStripMenuItem.Click

        ' This is paired with ImageViewerVisibleCheckAfter around the dialog. Keep both calls
        ' together.
        ImageViewerVisibleCheckBefore()
        ' Save the log off / close out screen size and position before backing up
        Opt.SaveFormSize(Me, True, False)
        ' open the dialog
        Opt.BackupASOptions()
        ImageViewerVisibleCheckAfter()

    End Sub

    Private Sub RestoreImportOptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreImportOptionsToolStripMenuItem.Click

        ImageViewerVisibleCheckBefore()

        ' This is reset before the restore, so only the restore itself can ask for the shutdown
        ' below.
        ShutDownFollowingSettingRestore = False
        ' open the dialog
        Opt.RestoreASOptions()

        ImageViewerVisibleCheckAfter()
        ' If the options has asked a shutdown is required, then close the main form
        If ShutDownFollowingSettingRestore Then Me.Close()

    End Sub

    Private Sub lvwEditCitations_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwEditCitations.ColumnClick

        ' The heading of the first column acts as a select all / deselect all option when the checkboxes are visible
        If e.Column = 0 Then
            If lvwEditCitations.CheckBoxes Then
                ' This is the edit listview - user clicked on the first column header
                With lvwEditCitations
                    ' Find the current action.
                    Dim NewSetting As Boolean = False
                    ' The header text is the only record of the toggle state. Renaming the column
                    ' elsewhere without the "[Select All]" ending would make every click select
                    ' all.
                    If .Columns(0).Text.EndsWith("[Select All]") Then
                        .Columns(0).Text = "Type [Deselect All]"
                        NewSetting = True
                    Else
                        .Columns(0).Text = "Type [Select All]"
                        NewSetting = False
                    End If
                    ' Implement the new action via a for loop.
                    Dim lvw As ListViewItem
                    For Each lvw In .Items
                        ' Each change raises ItemChecked once per row.
                        lvw.Checked = NewSetting
                    Next
                End With
            End If
        End If

    End Sub

    Private Sub MenClearResetCurrentEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenClearResetCurrentEntry.Click

        ' Reset the main code so that all records being input are blank and ready for the next record
        If ASMessageBox("Are you sure you want to clear the current entry? All changes made will be lost.", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2, Nothing) = System.Windows.Forms.DialogResult.OK Then
            ' Delete any new records that were in the process of being created, and had to be put to one side to be restarted after a new birth/death/marriage was being created
            DeleteAllNewRecordsToAdd()
            ClearMainScreenAndVariables(False, False)
        End If

    End Sub

    Private Sub menDeleteNewIndividuals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menDeleteNewIndividuals.Click

        ' Opens a form allowing the user to delete specific individuals in the new records to add list
        ShowDialogForm(Of FrmNewIndividualsDelete)(Me, True, True, System.Windows.Forms.DialogResult.Ignore)
        ' The title is refreshed because the dialog may have removed individuals it counts.
        UpdateSourceTitle(CurrentEntryType, PreviousLongTitle, TitleLongWarning, PreviousShortTitle, TitleShortWarning)
        ' The current individual may have been deleted, so need to ensure that the records are valid still
        If lstAllIndividuals.SelectedIndex > -1 Then
            ' Setting -1 first makes the reassignment a real change, so the selection handlers run
            ' again for the still-existing individual.
            Dim SelInd As ModListboxFunctions.strucListbox = lstAllIndividuals.SelectedItem
            If Not GL.FindNodeByID(SelInd.Value, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) Is Nothing Then
                ' Found - set selection
                Dim tmpIndex As Long = lstAllIndividuals.SelectedIndex
                ' First clear the list box
                lstAllIndividuals.SelectedIndex = -1
                lstAllIndividuals.SelectedIndex = tmpIndex
            Else
                ' Not found, does not exist
                lstAllIndividuals.SelectedIndex = -1
            End If
        End If
    End Sub

    Private Sub SpltIndividuals_Panel1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Changes the size of the individuals list box so that it is always within the panel
        lstAllIndividuals.Height = SpltIndividuals.Panel1.Height - lstAllIndividuals.Top
        ' This leaves a 10-pixel margin on the right of the panel.
        lstAllIndividuals.Width = SpltIndividuals.Panel1.Width - lstAllIndividuals.Left - 10

    End Sub

    Private Sub tsbBaptism_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbBaptism.Click, menBaptism.Click

        CurrentEntryTypeChange("02")
    End Sub


    Private Sub TabMainDetails_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabMainDetails.DrawItem

        DrawTabColor(sender, e, ColourSchemeCurrent.ColourForm, ColourSchemeCurrent.ColourText, ColourSchemeCurrent.ColourForm, ColourSchemeCurrent.ColourText, ColourSchemeCurrent.ColourForm)

    End Sub

    Public Sub ConPlaceAddress_KeyPressed() Handles ConPlaceAddress.KeyPressed


        ' Feedback to other address boxes if address pics should auto populate
        If CurrentEntryType = "06" Then
            If Opt.GetBooleanValue("PlaceAddressAutoPopulate", "06") Then
                ' IIf turns each Edited flag into 1 or 0. Copying happens only when the total is
                ' 0, so a manual edit in any one of the three boxes stops updates to all three.
                If IIf(ConIndividualResidence.Edited, 1, 0) + IIf(ConFatherResidence.Edited, 1, 0) + IIf(ConMotherResidence.Edited, 1, 0) = 0 Then
                    ConIndividualResidence.ConPlaceAddress.TxtPlace.Text = ConPlaceAddress.TxtPlace.Text
                    ConIndividualResidence.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConIndividualResidence.ConPlaceAddress.CombAddresses.Text = ConPlaceAddress.CombAddresses.Text
                    ConFatherResidence.ConPlaceAddress.TxtPlace.Text = ConPlaceAddress.TxtPlace.Text
                    ConFatherResidence.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConFatherResidence.ConPlaceAddress.CombAddresses.Text = ConPlaceAddress.CombAddresses.Text
                    ConMotherResidence.ConPlaceAddress.TxtPlace.Text = ConPlaceAddress.TxtPlace.Text
                    ConMotherResidence.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConMotherResidence.ConPlaceAddress.CombAddresses.Text = ConPlaceAddress.CombAddresses.Text
                End If
            End If
        ElseIf CurrentEntryType = "04" Then
            If Opt.GetBooleanValue("PlaceAddressAutoPopulate", "04") Then
                ' Unlike the "06" case, each box here is checked on its own, and a disabled
                ' relative's box is never overwritten.
                If ConIndividualResidence.Edited = False Then
                    ConIndividualResidence.ConPlaceAddress.TxtPlace.Text = ConPlaceAddress.TxtPlace.Text
                    ConIndividualResidence.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConIndividualResidence.ConPlaceAddress.CombAddresses.Text = ConPlaceAddress.CombAddresses.Text
                End If
                If ConFatherResidence.Enabled And ConFatherResidence.Edited = False Then
                    ConFatherResidence.ConPlaceAddress.TxtPlace.Text = ConPlaceAddress.TxtPlace.Text
                    ConFatherResidence.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConFatherResidence.ConPlaceAddress.CombAddresses.Text = ConPlaceAddress.CombAddresses.Text
                End If
                If ConMotherResidence.Enabled And ConMotherResidence.Edited = False Then
                    ConMotherResidence.ConPlaceAddress.TxtPlace.Text = ConPlaceAddress.TxtPlace.Text
                    ConMotherResidence.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConMotherResidence.ConPlaceAddress.CombAddresses.Text = ConPlaceAddress.CombAddresses.Text
                End If
                If ConSpouseResidence.Enabled And ConSpouseResidence.Edited = False Then
                    ConSpouseResidence.ConPlaceAddress.TxtPlace.Text = ConPlaceAddress.TxtPlace.Text
                    ConSpouseResidence.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConSpouseResidence.ConPlaceAddress.CombAddresses.Text = ConPlaceAddress.CombAddresses.Text
                End If
            End If
        End If

    End Sub

    Private Sub ConIndividualFatherMotherBirthPlace_Keypressed(ByVal sender As Object, ByVal e As System.EventArgs) _
                                Handles ConMotherResidence.KeyPressed, ConMotherResidence.ControlLostFocus,
                                        ConFatherResidence.KeyPressed, ConFatherResidence.ControlLostFocus,
                                        ConIndividualResidence.KeyPressed, ConIndividualResidence.ControlLostFocus
        If CurrentEntryType = "02" Or CurrentEntryType = "06" Then
            ' The sender's own edit counts toward this total, so up to one edited box still allows
            ' copying. For example, typing in the father residence with the others untouched gives
            ' a count of 1 and copies to the rest. Once a second box is edited the count is 2 and
            ' nothing is copied.
            If IIf(ConIndividualResidence.Edited, 1, 0) + IIf(ConFatherResidence.Edited, 1, 0) + IIf(ConMotherResidence.Edited, 1, 0) + IIf(ConIndividualBirthPlace.Edited, 1, 0) <= 1 Then
                ' There are no other birth places in the order Individual, father or mother that have been edited
                ' so feedback to other places

                ' Individual
                If sender IsNot ConIndividualBirthPlace And ConIndividualBirthPlace.Edited = False Then
                    ' Every event wired to this handler comes from an ASIndividualBirthPlace,
                    ' which this cast depends on.
                    ConIndividualBirthPlace.ConPlaceAddress.TxtPlace.Text = CType(sender, ASIndividualBirthPlace).ConPlaceAddress.TxtPlace.Text
                    ConIndividualBirthPlace.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConIndividualBirthPlace.ConPlaceAddress.CombAddresses.Text = CType(sender, ASIndividualBirthPlace).ConPlaceAddress.CombAddresses.Text
                End If
                ' Individual Residence
                If sender IsNot ConIndividualResidence And ConIndividualResidence.Edited = False Then
                    ConIndividualResidence.ConPlaceAddress.TxtPlace.Text = CType(sender, ASIndividualBirthPlace).ConPlaceAddress.TxtPlace.Text
                    ConIndividualResidence.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConIndividualResidence.ConPlaceAddress.CombAddresses.Text = CType(sender, ASIndividualBirthPlace).ConPlaceAddress.CombAddresses.Text
                End If
                'Father
                If sender IsNot ConFatherResidence And ConFatherResidence.Edited = False Then
                    ConFatherResidence.ConPlaceAddress.TxtPlace.Text = CType(sender, ASIndividualBirthPlace).ConPlaceAddress.TxtPlace.Text
                    ConFatherResidence.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConFatherResidence.ConPlaceAddress.CombAddresses.Text = CType(sender, ASIndividualBirthPlace).ConPlaceAddress.CombAddresses.Text
                End If
                'Mother
                If sender IsNot ConMotherResidence And ConMotherResidence.Edited = False Then
                    ConMotherResidence.ConPlaceAddress.TxtPlace.Text = CType(sender, ASIndividualBirthPlace).ConPlaceAddress.TxtPlace.Text
                    ConMotherResidence.ConPlaceAddress.NeedToUpdateAddressList = True
                    ConMotherResidence.ConPlaceAddress.CombAddresses.Text = CType(sender, ASIndividualBirthPlace).ConPlaceAddress.CombAddresses.Text
                End If
            End If
        End If
    End Sub

    Private Sub ConFatherMotherNameID_CheckedChanged(ByVal sender As Object) Handles ConFatherNameID.CheckedChanged, ConMotherNameID.CheckedChanged,
                                                                                     ConSpouseFatherNameID.CheckedChanged, ConSpouseMotherNameID.CheckedChanged, ConSpouseNameID.CheckedChanged

        Dim CheckedFatherMother As ASIndividualNameID = sender

        ' Work out which residence and occupation sections to enable / disable
        Dim ResidenceControl As ASIndividualBirthPlace = Nothing
        Dim OccupationControl As ASOccupationControl = Nothing
        Dim BirthPlaceControl As ASIndividualBirthPlace = Nothing
        Dim AgeEvent As ASAgeBirthDay = Nothing
        ' Spouse father and spouse mother have no residence control, so ResidenceControl stays
        ' Nothing for them and is guarded below. The other three controls are set for every wired
        ' sender.
        If CheckedFatherMother Is ConFatherNameID Then
            ResidenceControl = ConFatherResidence
            OccupationControl = ConFatherOccupation
            BirthPlaceControl = conFatherBirthPlace
            AgeEvent = conFatherAgeBirthDay
            ' Only for entry type "06" does a father or mother change need the birth registration
            ' display updated.
            If CurrentEntryType = "06" Then conBirthRegistrationPerson.UpdateDisplay()
        ElseIf CheckedFatherMother Is ConMotherNameID Then
            ResidenceControl = ConMotherResidence
            OccupationControl = ConMotherOccupation
            BirthPlaceControl = ConMotherBirthPlace
            AgeEvent = ConMotherAgeBirthDay
            If CurrentEntryType = "06" Then conBirthRegistrationPerson.UpdateDisplay()
        ElseIf CheckedFatherMother Is ConSpouseFatherNameID Then
            OccupationControl = ConSpouseFatherOccupation
            BirthPlaceControl = conSpouseFatherBirthPlace
            AgeEvent = ConSpouseFatherAgeBirthDay
        ElseIf CheckedFatherMother Is ConSpouseMotherNameID Then
            OccupationControl = ConSpouseMotherOccupation
            BirthPlaceControl = conSpouseMotherBirthPlace
            AgeEvent = ConSpouseMotherAgeBirthDay
        ElseIf CheckedFatherMother Is ConSpouseNameID Then
            OccupationControl = ConSpouseOccupation
            BirthPlaceControl = ConSpouseBirthPlace
            AgeEvent = ConSpouseAgeBirthDay
            ResidenceControl = ConSpouseResidence
        End If

        ' When checked, CheckEnabled is set before Checked. When unchecked, Checked is cleared
        ' before CheckEnabled is turned off.
        If CheckedFatherMother.Checked Then
            If ResidenceControl IsNot Nothing Then
                ResidenceControl.CheckEnabled = True
                ResidenceControl.Checked = True
                ResidenceControl.Enabled = True
            End If
            OccupationControl.Enabled = True
            BirthPlaceControl.Enabled = True
            BirthPlaceControl.Checked = True
            AgeEvent.Enabled = True
        Else
            If ResidenceControl IsNot Nothing Then
                ResidenceControl.Checked = False
                ResidenceControl.CheckEnabled = False
                ResidenceControl.Enabled = False
            End If
            ' The birth place keeps its Checked state and is only disabled.
            OccupationControl.Enabled = False
            BirthPlaceControl.Enabled = False
            AgeEvent.Enabled = False
        End If

    End Sub


    Private Sub menAutoTextTemplateEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menAutoTextTemplateEditor.Click

        ShowDialogForm(Of frmAutoTextTemplate)(Me, True, True, System.Windows.Forms.DialogResult.Ignore)
        ' Auto-text menus and text are rebuilt because the editor may have changed the templates.
        AutoTextContextFill()
        AutoUpdateAutoText()
    End Sub

    ' Update the relationship keywords for and source localities if required when the tab control is selected
    Private Sub TabMainDetails_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabMainDetails.SelectedIndexChanged

        ' Every SuspendLayout must be matched by the ResumeLayout below.
        TabMainDetails.SuspendLayout()
        ' Doing all refreshes required on tab changed, even if no changes are needed for tidyness

        ' Select the correct individual if this is a baptism source
        EnableDisableSelectIndividualButton()

        ' This causes problems for the residence, so only do the spouse(s)
        If TabMainDetails.SelectedTab Is TabReference Then
            ' Only the reference tab is refreshed here.
            ConLinkedIndividuals.UpdateDescriptionAndNoteKeywords(ConLinkedIndividuals.CurrentInd, False)
        End If

        TabMainDetails.ResumeLayout()

        ' The arguments are forward, tab stops only, nested and wrap, so focus lands on the first
        ' tab-stop control of the page.
        TabMainDetails.SelectedTab.Focus()

        ' Force the focus out to first control on the page
        TabMainDetails.SelectedTab.SelectNextControl(TabMainDetails.SelectedTab, True, True, True, True)

    End Sub


#End Region

End Class
