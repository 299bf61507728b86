' Adds new individuals related to the selected person, shows and opens the entry's images, saves
' the current entry, and opens or closes files for the main form. The add links record the
' relationship and the selected ID in NewIndividual, make sure a spouse or child anchor has a
' gender of M or F, and then pass to CallFrmNewIndividual. CallFrmNewIndividual runs the dialog,
' takes the first ID that CopyUnlinkedRecordsToTree returns, adds it to the list and tree, and
' fills in missing parents for "03" entries. menSave_Click runs its checks in order, and any
' refusal or Cancel ends the save. It then sends the entry to the saver for CurrentEntryType,
' keeps state for the next entry on success, and may close or minimise the form afterwards.
Partial Public Class frmMain
    Inherits Form



    Private Sub LnkAddSpouse_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkAddSpouse.LinkClicked
        ' -1 means no individual is selected, so the link does nothing.
        If SelectedIndividual <> -1 Then
            NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelSpouse
            NewIndividual.connectedIndividualID = SelectedIndividual
            ' The new spouse's role depends on this person's gender, so anything other than "M" or
            ' "F" has to be settled before the new individual form opens.
            Dim Gender As String = GL.GetIndividualGender(NewIndividual.connectedIndividualID)

            If Gender <> "M" And Gender <> "F" Then
                ' Asks for the missing gender. Pending records are then copied to the tree and the
                ' gender is read again, because the tree is the only place it is checked.
                ShowDialogForm(Of frmNewIndividualGender)(Nothing, True, True, DialogResult.Ignore)

                CopyUnlinkedRecordsToTree()

                Gender = GL.GetIndividualGender(NewIndividual.connectedIndividualID)

                ' If the gender is still unknown, for example because the user ignored the dialog,
                ' the add is abandoned without any message.
                If Gender <> "M" And Gender <> "F" Then
                    Exit Sub
                End If
            End If

            CallFrmNewIndividual()
        End If
    End Sub

    Private Sub lnkAddSibling_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAddSibling.LinkClicked
        ' Unlike spouse and child, a sibling needs no known gender, so the dialog opens straight
        ' away.
        If SelectedIndividual <> -1 Then
            NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelSibling
            NewIndividual.connectedIndividualID = SelectedIndividual
            CallFrmNewIndividual()
        End If
    End Sub

    Private Sub LnkAddChild_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkAddChild.LinkClicked
        If SelectedIndividual <> -1 Then
            NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelChild
            NewIndividual.connectedIndividualID = SelectedIndividual

            Dim Gender As String = GL.GetIndividualGender(NewIndividual.connectedIndividualID)

            ' A child is attached through this parent, so the same gender check as for a spouse is
            ' made before any dialog opens.
            If Gender <> "M" And Gender <> "F" Then
                ShowDialogForm(Of frmNewIndividualGender)(Nothing, True, True, DialogResult.Ignore)

                CopyUnlinkedRecordsToTree()

                Gender = GL.GetIndividualGender(NewIndividual.connectedIndividualID)

                If Gender <> "M" And Gender <> "F" Then
                    Exit Sub
                End If
            End If

            CallFrmNewIndividual()
        End If
    End Sub

    Private Sub CallFrmNewIndividual()
        ' "10" is the source-edit entry type. New individuals can't be attached to it, so the
        ' request is refused before the dialog opens.
        If CurrentEntryType = "10" Then
            ASMessageBox("You can't add any new individuals to existing entries", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)

            Exit Sub
        End If

        Dim AddIndividualToEntry As Boolean = False

        Dim frmNewIndividualForm As New FrmNewIndividual

        ChangeStartUpPositionIfNecessary(frmNewIndividualForm, Me)

        ' The before and after image viewer calls surround the modal dialog, and they must stay
        ' paired.
        ImageViewerOnTopCheckBefore()

        frmNewIndividualForm.ShowDialog()

        ' The checkbox is read while the form still exists, because it is disposed on the next
        ' line.
        AddIndividualToEntry = frmNewIndividualForm.chkAddToEntry.Checked

        frmNewIndividualForm.Dispose()

        ImageViewerOnTopCheckAfter()

        ' The dialog's records are copied to the tree here. An empty list means nothing was
        ' created, for example after a cancel, and all later steps are skipped.
        Dim CreatedIndividual As List(Of Long) = CopyUnlinkedRecordsToTree()

        If CreatedIndividual.Count > 0 Then
            AddIndividualToListbox(lstAllIndividuals, CreatedIndividual(0), OptIDOnly, GL, OptDateAndID, OptCustomID)

            ' The new person is selected in the list first, so that the census Select button acts
            ' on that person.
            lstAllIndividuals.SelectedIndex = ListboxFindValue(lstAllIndividuals, CreatedIndividual(0))

            ' The person is only added to the entry automatically if the user ticked the box and
            ' the entry is a census ("01").
            If AddIndividualToEntry And CurrentEntryType = "01" Then
                CmdSelectIndividual.PerformClick()
            End If

            UpdateParentsFollowingNewIndividual()

            conTreeView.AddNewIndividualIfParentOrSpouseInTree(CreatedIndividual(0))
        End If
    End Sub

    Private Sub UpdateParentsFollowingNewIndividual()
        ' Only entry type "03" holds father and mother fields, for both the main person and the
        ' spouse, so only that type is updated.
        If CurrentEntryType = "03" Then
            ChangeParentFollowingNewIndividual(ConIndividualNameID, ConFatherNameID, ConMotherNameID)
            ChangeParentFollowingNewIndividual(ConSpouseNameID, ConSpouseFatherNameID, ConSpouseMotherNameID)
        End If
    End Sub

    Private Sub ChangeParentFollowingNewIndividual(ByVal Ind As ASIndividualNameID, ByVal Fath As ASIndividualNameID, ByVal Moth As ASIndividualNameID)
        ' Acts only when the individual is known and at least one parent field is -1. The tree's
        ' parent families are then tried from most to least specific.
        If Ind.IndividualID <> -1 And (Fath.IndividualID = -1 Or Moth.IndividualID = -1) Then
            Dim Parents As List(Of clsGEDCOMTree.FamilyParentStruc) = GL.GetIndividualFamilyParents(Ind.IndividualID)
            Dim SamePair As Boolean = False

            ' First pass: if some family already has exactly the shown pair, in either order,
            ' nothing is changed. For example, Fath 5 and Moth -1 match a family of (5, -1).
            For Each Parent As clsGEDCOMTree.FamilyParentStruc In Parents
                If (Parent.Parent1 = Fath.IndividualID And Parent.Parent2 = Moth.IndividualID) Or (Parent.Parent2 = Fath.IndividualID And Parent.Parent1 = Moth.IndividualID) Then
                    SamePair = True
                    Exit For
                End If
            Next

            If SamePair = False Then
                ' Second pass: a family holding the one known parent together with a real partner
                ' supplies the missing one. For example, Fath 5, Moth -1 and a family of (5, 9)
                ' give Moth 9. Only the first match is used.
                For Each Parent As clsGEDCOMTree.FamilyParentStruc In Parents
                    If Parent.Parent1 = Fath.IndividualID And Parent.Parent1 <> -1 And Parent.Parent2 > -1 And Moth.IndividualID = -1 Then
                        SamePair = True
                        Moth.IndividualID = Parent.Parent2
                        Exit For
                    ElseIf Parent.Parent1 = Moth.IndividualID And Parent.Parent1 <> -1 And Parent.Parent2 > -1 And Fath.IndividualID = -1 Then
                        SamePair = True
                        Fath.IndividualID = Parent.Parent2
                        Exit For
                    ElseIf Parent.Parent2 = Fath.IndividualID And Parent.Parent2 <> -1 And Parent.Parent1 > -1 And Moth.IndividualID = -1 Then
                        SamePair = True
                        Moth.IndividualID = Parent.Parent1
                        Exit For
                    ElseIf Parent.Parent2 = Moth.IndividualID And Parent.Parent2 <> -1 And Parent.Parent1 > -1 And Fath.IndividualID = -1 Then
                        SamePair = True
                        Fath.IndividualID = Parent.Parent1
                        Exit For
                    End If
                Next

                ' Third pass, when neither parent is known: each family gives its first real
                ' parent, placed by whether that parent's type is husband. Later families
                ' overwrite earlier ones, so families (3 husband, 4) and (7 wife, -1) give Fath 3
                ' and Moth 7.
                If SamePair = False And Fath.IndividualID = -1 And Moth.IndividualID = -1 Then
                    For Each Parent As clsGEDCOMTree.FamilyParentStruc In Parents
                        If Parent.Parent1 > -1 Then
                            If Parent.Parent1Type = clsGEDCOMTree.enumFamilyIndividualType.fiHusband Then
                                Fath.IndividualID = Parent.Parent1
                            Else
                                Moth.IndividualID = Parent.Parent1
                            End If
                        ElseIf Parent.Parent2 > -1 Then
                            If Parent.Parent2Type = clsGEDCOMTree.enumFamilyIndividualType.fiHusband Then
                                Fath.IndividualID = Parent.Parent2
                            Else
                                Moth.IndividualID = Parent.Parent2
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    Public Sub DisplayImages()
        Dim ImageView As clsImages.MainFormThumbNailViewer = ASImages.GetMainFormThumbnailView()

        If ImageView.TotalImages = 0 Then
            LabImageCount.Text = "No images selected"
        ElseIf ImageView.TotalImages = 1 Then
            LabImageCount.Text = "1 image selected"
        Else
            ' Str puts a leading space before positive numbers, so Trim is needed. For example, 3
            ' becomes " 3" and then "3 images selected".
            LabImageCount.Text = Trim(Str(ImageView.TotalImages)) & " images selected"
        End If

        ' Only two thumbnail boxes exist. Each is shown only when the count reaches its position,
        ' so with one image PicImage2 is hidden.
        If ImageView.TotalImages >= 1 Then
            PicImage1.Visible = True
            PicImage1.Image = UpdateImageForCurrentDpi(ImageView.Image1, Me)
        Else
            PicImage1.Visible = False
        End If
        If ImageView.TotalImages >= 2 Then
            PicImage2.Visible = True
            PicImage2.Image = UpdateImageForCurrentDpi(ImageView.Image2, Me)
        Else
            PicImage2.Visible = False
        End If
    End Sub

    Public Sub LnkImages_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkImages.LinkClicked
        ' A census entry saved with method 2 and Method2AddImages set to 0 is configured not to
        ' link images, so the viewer is refused.
        If CurrentEntryType = "01" AndAlso Opt.GetIntegerValue("Method", "01") = 2 AndAlso Opt.GetIntegerValue("Method2AddImages", "01") = 0 Then
            ASMessageBox("The options you have chosen specify that you do not link images to census entries. If you wish to link images then you will need to change this option.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        If CurrentEntryType = "10" Then
            ' For a source edit, images can only be chosen once the source being edited is
            ' identified. The message ends with ErrorDescription.
            CheckForSourceEditInformation()
            If SourceEditInformation.Identified = False Then
                ASMessageBox("You can't choose images as " & SourceEditInformation.ErrorDescription, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If
        End If

        ' Only one viewer is kept. A new one is made if none exists or the old one was closed;
        ' otherwise the existing one is restored and focused.
        If IsNothing(ImageForm) OrElse ImageForm.IsDisposed Then
            ' -1 marks that the viewer was opened from the link and not from a thumbnail, which
            ' set 1 or 2.
            ImageFormSelectionType = -1
            ImageForm = New frmImageViewer
            ChangeStartUpPositionIfNecessary(ImageForm, Me)
            ImageForm.Show()
        Else
            If ImageForm.WindowState = FormWindowState.Minimized Then
                ' A minimised viewer goes back to the saved ImageViewerState, not to a fixed
                ' state.
                ImageForm.WindowState = ImageViewerState
            End If
            ImageForm.Focus()
        End If
    End Sub

    Private Sub PicImage1_Click(sender As Object, e As EventArgs) Handles PicImage2.Click, PicImage1.Click
        ' One handler serves both thumbnails. The sender decides which image the viewer should
        ' select.
        If sender Is PicImage1 Then
            ImageFormSelectionType = 1
        Else
            ImageFormSelectionType = 2
        End If

        Try
            If IsNothing(ImageForm) OrElse ImageForm.IsDisposed Then
                ImageForm = New frmImageViewer
                ChangeStartUpPositionIfNecessary(ImageForm, Me)
                ImageForm.Show()
            Else
                If ImageForm.WindowState = FormWindowState.Minimized Then
                    ImageForm.WindowState = ImageViewerState
                End If
                ImageForm.Focus()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Both the menu item and the toolbar button run this save. Any check that fails or is
    ''' cancelled below exits before anything is written.
    ''' </summary>
    Private Sub menSave_Click(sender As Object, e As EventArgs) Handles menSave.Click, tsbSaveFile.Click
        Dim SavedOK As Boolean = False

        'First Hide Treeview if currently shown
        HideTreeView()

        If lnkText.Focused = False Then
            Try
                lnkText.Focus()
            Catch
            End Try
        End If

        ' A source value of -2 means no source has been chosen yet, so the save is refused.
        If DirectCast(DDLSources.SelectedItem, strucListbox).Value = -2 Then
            ASMessageBox("You need to select a source from the list at the top of the screen before saving.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)

            Exit Sub
        End If

        ' These title warning flags are reset before the save so that no earlier attempt leaves
        ' them set.
        TitleLongWarning = False
        TitleShortWarning = False

        ' An open image viewer is always closed before saving. If it holds unsaved edits the user
        ' is asked first, and Cancel stops the save.
        If IsNothing(ImageForm) = False AndAlso ImageForm.IsDisposed = False Then
            If ImageForm.Visible = True Then
                If ImageForm.EditedDetails Then
                    If ASMessageBox("You haven't saved the image being viewed. Are you sure you want to continue without saving the image?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                        Exit Sub
                    End If
                    ImageForm.EditedDetails = False
                    ImageForm.Close()
                Else
                    ImageForm.Close()
                End If
            Else
                ImageForm.Close()
            End If
        End If

        ' The warning about an unclicked Fit applies only to a census in RTF mode with FH major
        ' version 7 or later, while the Fit button is visible and the WarnIfNoFit option is on.
        If (CurrentEntryType = "01" And GL.VersionFHMajor >= 7 And RTFModeOn And FitClicked = False And cmdFit.Visible And Opt.GetBooleanValue("WarnIfNoFit", "01")) Then
            If ASMessageBox("You haven't clicked the 'Fit' button - are you sure the census columns are formatted correctly?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing) = DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        'End of clicking fit warning.

        'Check whether all information has been entered into templated sources
        If CurrentEntryType <> "10" Then
            ' Templated sources must have their template data saved, and the template editor is
            ' reopened when it isn't. Source edits ("10") skip this check.
            If Opt.GetBooleanValue("TemplatedSources", "00") And GL.VersionFHMajor >= 7 Then
                If IsNothing(SourceTemplateToAdd) OrElse SourceTemplateToAdd.DataSaved = False Then
                    ASMessageBox("You haven't saved any information into the fields of the source template. You need to do this before you can save the entry ", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    lnkSourceTemplate_LinkClicked(Nothing, Nothing)
                    Exit Sub
                Else
                    Dim ShowWarning As Boolean = (Opt.GetIntegerValue("TemplatedSourcesWarn", "00") = 0)

                    ' The argument tells AllFieldsSaved whether the chosen source already exists
                    ' (value 0 or more). The warning can be turned off by a non-zero
                    ' TemplatedSourcesWarn.
                    If ShowWarning And AllFieldsSaved(DirectCast(DDLSources.SelectedItem, strucListbox).Value >= 0) = False Then
                        If ASMessageBox("You haven't entered data into ALL fields in the source template. Are you sure you want to save without entering data into all fields of the source template?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing) = DialogResult.Cancel Then
                            lnkSourceTemplate_LinkClicked(Nothing, Nothing)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        ' Keywords and auto-text are refreshed before the savers run, so that the saved entry
        ' contains them.
        If IsNothing(ConLinkedIndividuals) = False Then
            ConLinkedIndividuals.UpdateSavedDecriptionAndNoteKeywords()
        End If

        AutoUpdateAutoText()

        Select Case CurrentEntryType
            ' Generic entry types share the BMDFunctions validate-then-save path. Saving stays
            ' True only while the save runs.
            Case "02", "03", "05", "04", "06"
                Saving = True

                'Validate and then save generic entry.
                If BMDFunctions.ValidateEntry(CurrentEntryType) Then
                    If BMDFunctions.SaveEntry(CurrentEntryType, RTFModeOn) Then
                        'then save entry is okay
                        SavedOK = True
                        Opt.IncrementSaveCount()

                        'Check whether the Previous SourceID needs to be set.
                        If Opt.GetIntegerValue("Method", CurrentEntryType) = 2 Then
                            ' With method 2, the saved source ID is kept for reuse. A blank or
                            ' non-numeric label gives -1. This is read before
                            ' ClearAndDisableMainScreenAndEntryVariables runs.
                            If LabSourceID.Text.Length > 0 AndAlso IsNumeric(LabSourceID.Text) Then
                                PreviousSourceID = Val(LabSourceID.Text)
                            Else
                                PreviousSourceID = -1
                            End If
                        End If

                        'Display form retaining information after save with method 2.
                        DisplayRetainForm()

                        ClearAndDisableMainScreenAndEntryVariables(False, False)
                    End If
                End If

                Saving = False
            Case "01"
                'Save census entry.
                If Not GrdCensus Is Nothing AndAlso Not GrdCensus.CurrentCell Is Nothing Then
                    ' The current cell is deselected before the grid is checked and saved.
                    GrdCensus.CurrentCell.Selected = False
                End If

                ' A census needs a current census and at least one grid row before it can be
                ' saved.
                If CurrentCensus Is Nothing OrElse GrdCensus Is Nothing OrElse GrdCensus.Rows.Count = 0 Then
                    ASMessageBox("Before saving you must first create your census entry", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                Else
                    Saving = True

                    If SaveCensusDataToTree(RTFModeOn) Then
                        SavedOK = True
                        Opt.IncrementSaveCount()

                        'Check whether the Previous SourceID needs to be set.
                        If Opt.GetIntegerValue("Method", "01") = 2 Then
                            If LabSourceID.Text.Length > 0 AndAlso IsNumeric(LabSourceID.Text) Then
                                PreviousSourceID = Val(LabSourceID.Text)
                            Else
                                PreviousSourceID = -1
                            End If
                        End If
                        'Set Previous Census Variable
                        PreviousCensus = CurrentCensus

                        DisplayRetainForm()

                        'Now clear screen for census.
                        ClearAndDisableMainScreenAndEntryVariables(False, False)
                    End If

                    Saving = False
                End If
            Case "10"
                'Save edited source.
                Saving = True

                ' A source edit sets neither PreviousSourceID nor a retain form. Only success
                ' clears the screen.
                If SaveSourceEditDataToTree() Then
                    SavedOK = True
                    Opt.IncrementSaveCount()

                    ClearAndDisableMainScreenAndEntryVariables(False, False)
                End If

                Saving = False
            Case "08", "07"
                Saving = True

                ' Probate and MI entries ("07", "08") use the conProbateMI validate-then-save path
                ' in the same way as the generic types.
                If conProbateMI.ValidateEntry(CurrentEntryType) Then
                    If conProbateMI.SaveEntry(CurrentEntryType, RTFModeOn) Then
                        SavedOK = True
                        Opt.IncrementSaveCount()

                        'Check whether the Previous SourceID needs to be set.
                        If Opt.GetIntegerValue("Method", CurrentEntryType) = 2 Then
                            If LabSourceID.Text.Length > 0 AndAlso IsNumeric(LabSourceID.Text) Then
                                PreviousSourceID = Val(LabSourceID.Text)
                            Else
                                PreviousSourceID = -1
                            End If
                        End If

                        DisplayRetainForm()

                        ClearAndDisableMainScreenAndEntryVariables(False, False)
                    End If
                End If

                Saving = False
            Case Else
                ASMessageBox("Serious Error: This is an unsupported source type. Please report this to the Ancestral Sources developer.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        End Select

        ' Activation is run again whatever the outcome, and closing or minimising is considered
        ' only after a successful save.
        Call frmMain_Activated(Nothing, Nothing)

        If SavedOK Then
            CloseAfterSaveCheck()
        End If
    End Sub

    Private Sub CloseAfterSaveCheck()
        ' The command-line flag or CloseOnExit 1 closes the form, 2 minimises it, and any other
        ' value leaves it open.
        If CommandLineArguments.CloseAfterSave OrElse Opt.GetIntegerValue("CloseOnExit", "00") = 1 Then
            Close()
        ElseIf Opt.GetIntegerValue("CloseOnExit", "00") = 2 Then
            WindowState = FormWindowState.Minimized
        End If
    End Sub

    Private Sub MenuStripTop_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStripTop.ItemClicked
        ' Clicking any top menu item ends the grid edit in progress, so a value still being typed
        ' in a cell is taken before commands such as Save read the grid.
        GrdCensus.EndEdit()
    End Sub

    Private Sub MenOpenFile_Click(sender As Object, e As EventArgs) Handles MenOpenFile.Click
        'First Hide Treeview if currently shown
        HideTreeView()

        ' An empty name means no file was chosen. The user must still agree to close the current
        ' file before the new one is loaded.
        Dim strFileName As String = FileChoose(False)

        If strFileName <> "" Then
            Dim PermissionOkay As Boolean = ConfirmCloseFileOrChangeEntryType(True, 1)

            If PermissionOkay Then LoadFileAndSetupScreen(strFileName, PermissionOkay)
        End If
    End Sub

    Private Sub StatMain_Paint(sender As Object, e As PaintEventArgs) Handles StatMain.Paint
        Dim br As New System.Drawing.Drawing2D.LinearGradientBrush(StatMain.ClientRectangle, Color.White, Color.Gray, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
        br.Dispose()
    End Sub

    Private Sub CloseFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles menCloseFile.Click
        ' The current entry is only cleared after the user confirms closing the file.
        Dim PermissionOkay As Boolean = ConfirmCloseFileOrChangeEntryType(True, 1)

        If PermissionOkay Then ClearAndDisableMainScreenAndEntryVariables(True, False)
    End Sub
End Class
