' Checks the entry on the main form and then writes it into the GEDCOM tree and file.
' ValidateGeneric runs hard checks and optional warnings in a fixed order; each failed check or
' cancelled warning focuses the relevant control and returns False, so nothing is saved. SaveEntry
' first swaps the tokens @INDM1@, @INDFT@ and @INDMT@ in the source text, note and titles for the
' in-memory IndividualID, FatherID and MotherID. It then saves images and source data, builds the
' citation from per-entry-type options, adds events to the tree and writes the file, reloading or
' clearing the screen if the write fails. Smaller helpers build family list-box rows, match key
' individuals, turn witness roles into local notes and trim NewRecordsToAdd back to a given
' position.
Imports System.Collections.Generic

Partial Public Class clsBMD

#Region "General Form Functions"
    ''' <summary>
    ''' Appends one row per family to ThisstrucList without clearing it first. Each row's Value is
    ''' the family's zero-based position in thisList, so a selected row maps straight back to its
    ''' family. A parent ID of -1 means that parent is unknown. For example, FamilyID 5 with Parent1
    ''' 12 and Parent2 -1 gives "Family (ID: 5) with parent " followed by the name of individual 12.
    ''' </summary>
    Private Sub GetStrucListBoxFromFamilyList(ByRef thisList As List(Of clsGEDCOMTree.FamilyParentStruc), ByVal OptCustomID As Boolean, ByRef ThisstrucList As List(Of strucListbox))
        ' Copys information from a FamilyParentStruc List to a strucListbox List which is
        ' needed to add information to the Family window list box
        Dim ItemNum As Integer = 0
        Dim Additional As String
        For Each ThisFamily In thisList
            Dim ThisFamilyParentStruc As New strucListbox
            ThisFamilyParentStruc.Value = ItemNum
            With ThisFamily
                ' Both parents unknown, so no name lookup is made and only the family ID is shown.
                If .Parent1 = -1 And .Parent2 = -1 Then
                    ThisFamilyParentStruc.Data = "Family (ID: " & .FamilyID.ToString & ") with unknown parents"
                Else
                    ' Only the second parent is missing, so only the first parent is named.
                    If .Parent2 = -1 Then
                        Additional = GL.NameForenamesSurnameID(.Parent1, OptCustomID)
                        ThisFamilyParentStruc.Data = "Family (ID: " & .FamilyID.ToString & ") with parent " & Additional
                    Else
                        Additional = GL.NameForenamesSurnameID(.Parent1, OptCustomID) & " and " & GL.NameForenamesSurnameID(.Parent2, OptCustomID)
                        ThisFamilyParentStruc.Data = "Family (ID: " & .FamilyID.ToString & ") with parents " & Additional
                    End If
                End If
            End With
            ThisstrucList.Add(ThisFamilyParentStruc)
            ' Keeps Value in step with the row's position in thisList.
            ItemNum = ItemNum + 1
        Next

    End Sub

    ''' <summary>
    ''' Compares against the six IDs held by this class. An ID that is still -1 also matches, so an
    ''' IndID of -1 returns True whenever any of the six is -1.
    ''' </summary>
    Public Function IndividualIsKeyIndividual(ByVal IndID As Long) As Boolean

        ' Returns true if the supplied individual matches any of the key individuals linked by the supplied entry

        If IndID = IndividualID Or IndID = FatherID Or IndID = MotherID Or IndID = SpouseID Or IndID = SpouseFatherID Or IndID = SpouseMotherID Then
            Return True
        End If

        Return False

    End Function

#End Region

#Region "Saving functions"

    ''' <summary>
    ''' Runs its checks in order and stops at the first one that fails, so the user sees at most one
    ''' error and then answers warnings in turn. Empty date and missing source always block the
    ''' save. The other warnings offer OK/Cancel, and all but one default to Cancel. The
    ''' witness-role step can already change the associated-individuals list before a later check
    ''' returns False.
    ''' </summary>
    Private Function ValidateGeneric(ByVal EntryTypeString As String) As Boolean

        ' Returns true if the form contents can be successfully validated and saved.

        If frmMain.ConLinkedIndividuals.IndividualsNeedToBeSaved Then
            ' No message is shown here; the main tab is brought forward so the user can finish the
            ' linked individuals there.
            frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab
            frmMain.ConLinkedIndividuals.Focus()
            Return False
        End If


        ' An empty GEDCOM value cannot be overridden. The message box has only an OK button.
        If frmMain.ConEventDate.DateGedcomValue = "" Then
            ASMessageBox("You must enter a valid date for this " & EntryTypeString & " entry", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab
            frmMain.ConEventDate.Focus()
            Return False
        End If

        ' Blocks the save without changing tabs, unlike the date check.
        If frmMain.LabSourceID.Text = "" Then
            ASMessageBox("You must select a source before this can be saved", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        End If

        ' IndividualID(True) above -1 means an individual is linked. Button2 is the default, so
        ' pressing Enter chooses Cancel and keeps the form open.
        If frmMain.ConIndividualNameID.IndividualID(True) > -1 And Not GL.BornBeforeEvent(frmMain.ConIndividualNameID.IndividualID(True), frmMain.ConEventDate.DateGedcomValue) Then
            If ASMessageBox("This " & EntryTypeString & " date is before the recorded date of birth for " & GL.NameForenamesSurnameID(frmMain.ConIndividualNameID.IndividualID(True), Opt.GetBooleanValue("Custom ID", "00")) & ". Are you sure you want to save this record?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab
                frmMain.ConEventDate.Focus()
                Return False
            End If
        End If

        ' Same birth-date test as above, applied to the linked spouse.
        If frmMain.ConSpouseNameID.IndividualID(True) > -1 And Not GL.BornBeforeEvent(frmMain.ConSpouseNameID.IndividualID(True), frmMain.ConEventDate.DateGedcomValue) Then
            If ASMessageBox("This " & EntryTypeString & " date is before the recorded date of birth for " & GL.NameForenamesSurnameID(frmMain.ConSpouseNameID.IndividualID(True), Opt.GetBooleanValue("Custom ID", "00")) & ". Are you sure you want to save this record?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab
                frmMain.ConEventDate.Focus()
                Return False
            End If
        End If

        ' Warns only when both the place and the address are blank after trimming.
        If frmMain.ConPlaceAddress.TxtPlace.Text.Trim = "" And frmMain.ConPlaceAddress.CombAddresses.Text.Trim = "" Then
            If ASMessageBox("Are you sure you want to save without entering the place or address for this " & EntryTypeString & "?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab
                frmMain.ConPlaceAddress.TxtPlace.Focus()
                Return False
            End If
        End If

        ' The option is read per entry type, so each entry type can switch this warning on or off
        ' separately. Focus goes to the RTF box or the plain text box to match RTFModeOn.
        If Opt.GetBooleanValue("WarnIfNoSourceText", CurrentEntryType) Then
            If frmMain.GetSourceText = "" Then
                If ASMessageBox("Are you sure you want to save without entering source text?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                    If RTFModeOn Then
                        frmMain.rtfSource.Focus()
                    Else
                        frmMain.txtSourceText.Focus()
                    End If
                    Return False
                End If
            End If
        End If

        ' On failure the repository link handler is called directly, which takes the user to where
        ' a repository is entered.
        If Not RepositoryToAdd.CheckRepositoryEntered(CurrentEntryType) Then
            frmMain.lnkRepository_LinkClicked(Me, Nothing)
            Return False
        End If

        ' Applies only when the major version is below 6 and at least one associated individual
        ' uses the witness role. WitnessCheckFH6 controls whether to ask. WitnessConvertFH6 stores
        ' whether Replace was the last remembered choice.
        If GL.VersionFHMajor < 6 And WitnessRoleIncluded() Then
            If Opt.GetBooleanValue("WitnessCheckFH6", "00") Then
                Dim Text As String = "The current settings for 'Associated Individuals' use the witness role introduced in version 6 of Family Historian but your data appears "
                Text &= "to have been created in an earlier version that won't be able to understand this data." & vbCrLf & vbCrLf
                Text &= "Choose OK to save this file, Replace to change the witness roles to local notes, or Cancel to go back and change your settings."
                Dim CheckboxText As String = "Always ask this question before saving witness role data to a file created in Family Historian prior to version 6?"
                ' Buttons are passed as Cancel, Replace, OK, and the code below reads
                ' ButtonPressed 0 as Cancel and 1 as Replace. The default is 2 (OK) unless a
                ' stored Replace choice makes it 1.
                Dim MessageBoxDefault As Integer = 2
                If Opt.GetBooleanValue("WitnessConvertFH6", "00") Then
                    MessageBoxDefault = 1
                End If
                Dim frmMgeneric As New frmMessageBoxGeneric
                ChangeStartUpPositionIfNecessary(frmMgeneric, frmMain)
                frmMgeneric.Owner = frmMain
                Dim value As DialogResult = frmMgeneric.ShowDialog(Text, CheckboxText, MessageBoxDefault, "&Cancel", "&Replace", "&OK", True)
                ' ReturnResult is read before Dispose, so this order must stay as it is.
                Dim result As frmMessageBoxGeneric.strucMessageBoxGenericResult = frmMgeneric.ReturnResult
                frmMgeneric.Dispose()
                ' Closing the dialog and pressing its Cancel button both abandon the save.
                If value = Windows.Forms.DialogResult.Cancel Or result.ButtonPressed = 0 Then
                    Return False
                End If
                ' Once WitnessCheckFH6 is stored as False, later saves skip the question and apply
                ' the stored WitnessConvertFH6 choice below.
                If Not result.CheckBoxTicked Then
                    ' We only need to store the data if the tick box has been disabled
                    Opt.SetBooleanValue("WitnessCheckFH6", False, "00", True, True)
                    ' Stores Replace as the remembered choice so later saves can convert without
                    ' asking.
                    If result.ButtonPressed = 1 Then
                        Opt.SetBooleanValue("WitnessConvertFH6", True, "00", True, True)
                    Else
                        Opt.SetBooleanValue("WitnessConvertFH6", False, "00", True, True)
                    End If
                End If
                ' The current save converts on Replace whether or not the box was ticked.
                If result.ButtonPressed = 1 Then
                    WitnessRoleReplace()
                End If
            ElseIf Opt.GetBooleanValue("WitnessConvertFH6", "00") Then
                ' The question is switched off and Replace was the choice stored with it.
                WitnessRoleReplace()
            End If
        End If

        ' Registration information for births and marriages
        If CurrentEntryType = "04" Or CurrentEntryType = "06" Then
            ' Typed text that did not parse to a GEDCOM date blocks the save, but a completely
            ' blank field is allowed. Example: "31 Feb" with an empty DateGedcomValue fails, while
            ' "" passes on to the optional warning.
            If frmMain.ConRegistrationOrDeathDate.DateGedcomValue = "" And Trim(frmMain.ConRegistrationOrDeathDate.txtEventDate.Text.Trim) <> "" Then
                ASMessageBox("You must enter a valid registration date for this " & EntryTypeString & " entry or leave it blank", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab
                frmMain.ConRegistrationOrDeathDate.Focus()
                Return False
            Else
                If Opt.GetBooleanValue("WarnIfNoRegistrationDate", CurrentEntryType) Then
                    If Trim(frmMain.ConRegistrationOrDeathDate.DateGedcomValue) = "" Then
                        ' Unlike the other warnings this one defaults to Button1, so pressing
                        ' Enter saves anyway.
                        If ASMessageBox("Are you sure you want to save without entering a registration date?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing) = DialogResult.Cancel Then
                            frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab
                            frmMain.ConRegistrationOrDeathDate.Focus()
                            Return False
                        End If
                    End If
                End If
            End If
        End If

        If Opt.GetBooleanValue("WarnIfNoRefID", CurrentEntryType) Then
            If Trim(frmMain.ConRefIDOther.Reference) = "" Then
                If ASMessageBox("Are you sure you want to save without entering a reference ID?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                    ' The reference ID lives on the Reference tab, so that tab is selected before
                    ' focusing it.
                    frmMain.TabMainDetails.SelectedTab = frmMain.TabReference
                    frmMain.ConRefIDOther.FocusReference()
                    Return False
                End If
            End If
        End If

        If Opt.GetBooleanValue("WarnIfNoImages", CurrentEntryType) Then
            If ASImages.ImageCount = 0 Then
                If ASMessageBox("Are you sure you want to save without choosing images to link?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                    ' Opens the images link handler so the user can pick images.
                    frmMain.LnkImages_LinkClicked(Me, Nothing)
                    Return False
                End If
            End If
        End If

        ' Reached only when every check passed or every warning was accepted.
        Return True

    End Function

    ''' <summary>
    ''' Returns True at the first associated individual whose method is the witness role; an empty
    ''' list returns False.
    ''' </summary>
    Private Function WitnessRoleIncluded() As Boolean

        Dim thisAssocInd As ASLinkedIndividuals.AssocIndivid

        For Each thisAssocInd In frmMain.ConLinkedIndividuals.lstAssociated.Items
            If thisAssocInd.Method = clsAssociatedIndividuals.enumAssocMethod.AIWitnessRole Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Each witness-role entry becomes a local note, and the linked person's name is appended to
    ''' its description. Example: "Witness" with IndID 7 becomes "Witness: " plus the forenames and
    ''' surname of individual 7. With no individual (IndID -1) only ":" is appended. Converted
    ''' entries no longer match, so a second call does not append again.
    ''' </summary>
    Private Sub WitnessRoleReplace()

        ' Replaces all Witness Role values with local notes

        Dim thisAssocInd As ASLinkedIndividuals.AssocIndivid

        For Each thisAssocInd In frmMain.ConLinkedIndividuals.lstAssociated.Items
            If thisAssocInd.Method = clsAssociatedIndividuals.enumAssocMethod.AIWitnessRole Then
                thisAssocInd.Method = clsAssociatedIndividuals.enumAssocMethod.AILocalNote
                If thisAssocInd.IndID <> -1 Then
                    thisAssocInd.Description &= ": " & GL.NameForenamesSurname(thisAssocInd.IndID)
                Else
                    thisAssocInd.Description &= ":"
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Keeps indices 0 to RollbackPos.
    ''' </summary>
    Private Sub RollBackNewIndividualRecords(ByVal RollbackPos As Integer)

        ' Removes all the new records added at locations higher than RollbackPos
        Dim ItemPos As Integer

        ' Removes from the end backwards so each RemoveAt leaves the indices still to visit
        ' unchanged. Example: Count 5 and RollbackPos 2 removes items 4 then 3. A RollbackPos of
        ' Count-1 or more removes nothing, and -1 empties the list.
        For ItemPos = NewRecordsToAdd.Count - 1 To RollbackPos + 1 Step -1
            NewRecordsToAdd.RemoveAt(ItemPos)
        Next

    End Sub

    Private Sub FillInRTFLinkedIndividualIDs()

        ' Make sure that all the individual IDs have been added to the hidden rtfBox
        If frmMain.rtfSource IsNot Nothing Then
            ' Replaces the tokens in the raw RTF markup, including every occurrence of each token.
            ' The three tokens are distinct, so the order of the Replace calls does not matter.
            frmMain.rtfSource.TextRTF = frmMain.rtfSource.TextRTF.Replace("@INDM1@", CStr(IndividualID)).Replace("@INDFT@", CStr(FatherID)).Replace("@INDMT@", CStr(MotherID))
        End If

        ' Add the same individual IDs to the note
        If frmMain.rtfNote IsNot Nothing Then
            frmMain.rtfNote.TextRTF = frmMain.rtfNote.TextRTF.Replace("@INDM1@", CStr(IndividualID)).Replace("@INDFT@", CStr(FatherID)).Replace("@INDMT@", CStr(MotherID))
        End If

    End Sub

    Public Function UpdateIndividualIDsInText(ByRef textstr As String) As Boolean

        ' Sets a string to the IDs held in memory for the individuals linked to this entry

        UpdateIndividualIDsInText = False

        ' Testing Contains first keeps the result False when nothing was replaced.
        If textstr.Contains("@INDM1@") Then
            textstr = textstr.Replace("@INDM1@", IndividualID.ToString)
            UpdateIndividualIDsInText = True
        End If

        If textstr.Contains("@INDFT@") Then
            textstr = textstr.Replace("@INDFT@", FatherID.ToString)
            UpdateIndividualIDsInText = True
        End If

        If textstr.Contains("@INDMT@") Then
            textstr = textstr.Replace("@INDMT@", MotherID.ToString)
            UpdateIndividualIDsInText = True
        End If

    End Function

    ''' <summary>
    ''' Pass 0 handles the source text and pass 1 the note, read from the RTF boxes' plain text or
    ''' the plain text boxes according to RTFSource. A control is reassigned only when its text
    ''' actually changed.
    ''' </summary>
    Private Sub UpdateIndividualIDsInSourceTextNoteAndTitle(ByVal RTFSource As Boolean)

        ' Sets the text string, note string and title string to include the IDs held in memory for the records linked to this entry

        Dim textstr As String
        Dim ItemNum As Integer

        For ItemNum = 0 To 1

            If RTFSource Then

                If ItemNum = 0 Then
                    textstr = frmMain.rtfSource.TextPlain
                Else
                    textstr = frmMain.rtfNote.TextPlain
                End If

            Else

                If ItemNum = 0 Then
                    textstr = frmMain.txtSourceText.Text
                Else
                    textstr = frmMain.txtSourceNote.Text
                End If

            End If

            If UpdateIndividualIDsInText(textstr) Then
                If RTFSource Then

                    If ItemNum = 0 Then
                        frmMain.rtfSource.TextPlain = textstr
                    Else
                        frmMain.rtfNote.TextPlain = textstr
                    End If

                Else

                    If ItemNum = 0 Then
                        frmMain.txtSourceText.Text = textstr
                    Else
                        frmMain.txtSourceNote.Text = textstr
                    End If

                End If
            End If

        Next

        textstr = frmMain.TxtTitle.Text
        If UpdateIndividualIDsInText(textstr) = True Then frmMain.TxtTitle.Text = textstr
        ' The long and short titles are passed ByRef, so VB writes the updated strings back to
        ' them.
        UpdateIndividualIDsInText(frmMain.CurrentLongTitle)
        UpdateIndividualIDsInText(frmMain.CurrentShortTitle)

    End Sub

    ''' <summary>
    ''' Substitutes IDs, saves images, backs up the file, then adds source, citation and events to
    ''' the tree and writes the file. Returns True only after a successful write. A failed image
    ''' save or backup returns False before anything is written.
    ''' </summary>
    Public Function SaveEntry(ByVal CurrentEntryType As String, ByVal RTFSource As Boolean) As Boolean

        Dim PreviousSourceID As Long
        Dim Citation As String
        Dim CitationDateStr As String
        Dim CitationDateFormat As String
        Dim FreeformNoteStr As String

        ' Replaces any IDs with the index of that ID in the sources index
        If RTFSource Then FillInRTFLinkedIndividualIDs()

        ' In RTF mode the markup is patched first, then the plain-text pass catches any tokens
        ' left in the visible text and titles.
        UpdateIndividualIDsInSourceTextNoteAndTitle(RTFSource)

        ' This saves the image information to the newimagerecords strucarraylist
        If ASImages.ImageCount > 0 Then
            ' Stops before the backup, so the file on disk is untouched.
            If Not SaveImageInformation(ASImages, CurrentEntryType) Then
                Return False
            End If
        End If

        ' Back up the current file and save the entry
        If BackupFile(CurrentGEDCOMFilePath) Then

            If frmMain.DDLSources.SelectedIndex = 1 Then
                SaveSourceInformation(CurrentEntryType, CLng(Val(frmMain.LabSourceID.Text)), frmMain.CurrentLongTitle, frmMain.CurrentShortTitle, frmMain.GetSourceText, frmMain.GetSourceNote(), frmMain.ConRefIDOther.Reference, ASImages, RTFSource)
            End If

            ' -1 means no shared note was created for this citation.
            PreviousSourceID = -1
            Citation = ""
            CitationDateStr = ""
            CitationDateFormat = ""
            FreeformNoteStr = ""

            ' Set citation date from option settings or from previously entered value
            If Opt.GetIntegerValue("CitationEntryDate", CurrentEntryType) = 1 Then
                CitationDateStr = frmMain.ConEventDate.DateGedcomValue
            ElseIf Opt.GetIntegerValue("CitationEntryDate", CurrentEntryType) = 2 Then
                CitationDateStr = FormatGEDCOMDate(Today, "d MMM yyyy")
            ElseIf Opt.GetIntegerValue("CitationEntryDate", CurrentEntryType) = 3 Then
                CitationDateStr = frmMain.ConRegistrationOrDeathDate.DateGedcomValue
                If CitationDateStr = "" Then CitationDateStr = frmMain.ConEventDate.DateGedcomValue
            End If

            ' Sets up the citation text based on the options
            If Opt.GetIntegerValue("Method", CurrentEntryType) = 2 Then

                ' Method 2 puts the trimmed reference in the citation. Any source text goes either
                ' into a shared note, whose ID travels as PreviousSourceID, or into a freeform
                ' note string, but never into both.
                Citation = Trim(frmMain.ConRefIDOther.Reference)

                If frmMain.GetSourceText <> "" Then

                    If Opt.GetBooleanValue("Method2SharedNote", CurrentEntryType) Then
                        Dim thisNode As clsGEDCOMNode = GL.AddNoteNode(frmMain.GetSourceText, CLng(Val(frmMain.LabSourceID.Text)), Citation, GetAssessment(CurrentEntryType), CitationDateStr, RTFModeOn, Nothing)
                        ' The new note's top-level ID is logged as a note entry so it appears in
                        ' the change log.
                        PreviousSourceID = GL.GetTopLevelIDFromNode(thisNode)
                        ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asNote, PreviousSourceID.ToString.Trim, "", True)
                        FreeformNoteStr = ""
                    Else
                        FreeformNoteStr = frmMain.GetSourceText
                    End If

                End If

            ElseIf Opt.GetBooleanValue("Method1ReferenceInWhereInSource", CurrentEntryType) Then

                ' Method 1 with this option also places the reference in the citation, but leaves
                ' the note fields empty.
                Citation = Trim(frmMain.ConRefIDOther.Reference)

            End If

            ' Both run before the events are saved and before WriteFile, so their changes are
            ' included in the written file.
            CopyUnlinkedRecordsToTree()
            SetNewRecordsToAddChangeDatesAndLogEntry()

            SaveBMDEventsToTree(CurrentEntryType, CLng(Val(frmMain.LabSourceID.Text)), PreviousSourceID, Citation, CitationDateStr, FreeformNoteStr, RTFModeOn)

            ' If something it wrong with the saved version of the file then it must be reloaded
            If Not GL.WriteFile(CurrentGEDCOMFilePath, frmMain) Then
                ' The file is still present, so the tree is reloaded from disk. Its change date is
                ' read before the reload and stored afterwards.
                If FileIO.FileSystem.FileExists(CurrentGEDCOMFilePath) Then
                    Dim FileChangeDate As Date = GetFileChangeDate(CurrentGEDCOMFilePath)
                    frmMain.ReloadFollowingFileChange()
                    CurrentGEDCOMFileChangeDate = FileChangeDate
                Else

                    ' With no file left to reload, the screen and entry variables are cleared.
                    ASMessageBox("The file could not be created and the original file no longer exists. This is a serious error. This entry will be lost.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1, Nothing)
                    frmMain.ClearAndDisableMainScreenAndEntryVariables(True)

                End If

            Else

                ' File successfully saved so log the action
                ASLog.SetMainLogInfo(CurrentEntryType, CurrentGEDCOMFilePath)

                ' The log is written out only after the file was saved.
                ASLog.SaveToXML()

                Return True

            End If

        End If

        ' Reached when the backup failed or the write failed.
        Return False

    End Function

#End Region

End Class
