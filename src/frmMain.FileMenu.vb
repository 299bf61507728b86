' Handles the main form's File menu: opening recent files and projects, choosing the default file,
' customising, editing lists, viewing logs, adding an unrelated individual and exiting, and it
' also builds the window title. Before any load replaces the current work,
' ConfirmCloseFileOrChangeEntryType checks the current entry's controls for typed or edited data
' and asks the user to confirm. Loading goes ahead only when that function returns True. File
' paths come from string options read through Opt under keys such as "Recent1" or
' "RecentProject1", with "00" as the second argument. The handlers share form-wide state such as
' CurrentGEDCOMFilePath, CurrentEntryType, NewIndividual and ReturnedProjectGEDCOMFile.
Option Explicit On
Imports System.Reflection

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the caller may go ahead, and False only when the user answers Cancel to
    ''' the warning. When CloseFile is True the question speaks of closing the file. Otherwise
    ''' ToolType picks the action named in it: 0 means changing the source document type, 1 (the
    ''' default) means census convert and 2 means address merge. The question is shown only when
    ''' something would be lost, so a blank entry returns True without any prompt.
    ''' </summary>
    Private Function ConfirmCloseFileOrChangeEntryType(CloseFile As Boolean, Optional ToolType As Integer = 1) As Boolean

        Dim Result As String = True
        Dim CancelChange As Boolean = False
        Dim Bits = ""
        ' With no file open, nothing is checked and the function returns True at once.
        If CurrentGEDCOMFilePath <> "" Then
            ' Only want to flag this up if something has happened
            Select Case CurrentEntryType
                ' Each case sets CancelChange when a control of that entry type holds text,
                ' selected images, a selected repository or an edit flag, and sets Bits to the
                ' matching question ending. AndAlso binds tighter than Or, so each null check
                ' guards only its own ImageCount or RowCount test, and Or still evaluates every
                ' other operand. An entry type with no matching case leaves Bits empty and
                ' CancelChange False.
                Case "01" ' Census
                    ' For a census, grid rows, images, a repository or an edited place address
                    ' count as data, and after those only the Other part of the reference is
                    ' checked, not Reference as in the other entry types.
                    If GrdCensus IsNot Nothing AndAlso GrdCensus.RowCount > 0 Or ASImages IsNot Nothing AndAlso ASImages.ImageCount > 0 Or
                   RepositoryToAdd.SelectedRepository Or ConPlaceAddress.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConRefIDOther.Other <> "" Then
                        CancelChange = True
                    End If
                    Bits = ", discarding this current census entry?"
                ' Baptism, marriage, death, burial and birth follow the same order: visible names
                ' and dates first, then reference fields, then the HasBeenEdited flags of the
                ' person, relative, occupation, residence, place and minister controls that each
                ' event type uses.
                Case "02" ' baptism
                    If ConIndividualNameID.TxtName.Text <> "" Or ConEventDate.DateText <> "" Or
                   ConFatherNameID.TxtName.Text <> "" Or ConMotherNameID.TxtName.Text <> "" Or
                   ASImages IsNot Nothing AndAlso ASImages.ImageCount > 0 Or
                   RepositoryToAdd.SelectedRepository Or ConPlaceAddress.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConRefIDOther.Other <> "" Or ConRefIDOther.Reference <> "" Then
                        CancelChange = True
                    ElseIf ConIndividualNameID.HasBeenEdited Or ConFatherNameID.HasBeenEdited Or ConMotherNameID.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualAgeBirthDay.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConFatherOccupation.HasBeenEdited Or ConMotherOccupation.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualResidence.HasBeenEdited Or ConFatherResidence.HasBeenEdited Or
                       ConMotherResidence.HasBeenEdited Or ConIndividualBirthPlace.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConMinister.HasBeenEdited Or ConLinkedIndividuals.HasBeenEdited Then
                        CancelChange = True
                    End If
                    Bits = ", discarding this current baptism entry?"
                Case "03" ' marriage
                    If ConIndividualNameID.TxtName.Text <> "" Or ConSpouseNameID.TxtName.Text <> "" Or
                   ConEventDate.DateText <> "" Or ASImages IsNot Nothing AndAlso ASImages.ImageCount > 0 Or
                   RepositoryToAdd.SelectedRepository Or ConPlaceAddress.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConRefIDOther.Other <> "" Or ConRefIDOther.Reference <> "" Then
                        CancelChange = True
                    ElseIf ConIndividualNameID.HasBeenEdited Or ConFatherNameID.HasBeenEdited Or ConMotherNameID.HasBeenEdited Or
                       ConSpouseNameID.HasBeenEdited Or ConSpouseFatherNameID.HasBeenEdited Or ConSpouseMotherNameID.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualAgeBirthDay.HasBeenEdited Or ConSpouseAgeBirthDay.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualOccupation.HasBeenEdited Or ConSpouseOccupation.HasBeenEdited Or
                   ConFatherOccupation.HasBeenEdited Or ConMotherOccupation.HasBeenEdited Or
                   ConSpouseFatherOccupation.HasBeenEdited Or ConSpouseMotherOccupation.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualResidence.HasBeenEdited Or
                       ConSpouseResidence.HasBeenEdited Or ConSpouseBirthPlace.HasBeenEdited Or
                       ConIndividualBirthPlace.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConMinister.HasBeenEdited Or ConLinkedIndividuals.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConMarriageType.HasBeenEdited Or ConIndividualMarriageStatus.HasBeenEdited Or
                           ConSpouseMarriageStatus.HasBeenEdited Then
                        CancelChange = True
                    End If
                    Bits = ", discarding this current marriage entry?"
                Case "04" ' death
                    If ConIndividualNameID.TxtName.Text <> "" Or ConEventDate.DateText <> "" Or ConRegistrationOrDeathDate.DateText <> "" Or
                    ASImages IsNot Nothing AndAlso ASImages.ImageCount > 0 Or RepositoryToAdd.SelectedRepository Or
                   ConPlaceAddress.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConRefIDOther.Other <> "" Or ConRefIDOther.Reference <> "" Then
                        CancelChange = True
                    ElseIf ConIndividualNameID.HasBeenEdited Or ConFatherNameID.HasBeenEdited Or ConMotherNameID.HasBeenEdited Or ConSpouseNameID.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualAgeBirthDay.HasBeenEdited Or ConCauseofDeath.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualOccupation.HasBeenEdited Or ConSpouseOccupation.HasBeenEdited Or
                   ConFatherOccupation.HasBeenEdited Or ConMotherOccupation.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualResidence.HasBeenEdited Or ConFatherResidence.HasBeenEdited Or
                       ConMotherResidence.HasBeenEdited Or ConSpouseResidence.HasBeenEdited Or ConIndividualBirthPlace.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConMinister.HasBeenEdited Or ConLinkedIndividuals.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConInformant.HasBeenEdited Then
                        CancelChange = True
                    End If
                    Bits = ", discarding this current death entry?"
                Case "05" ' burial
                    If ConIndividualNameID.TxtName.Text <> "" Or ConEventDate.DateText <> "" Or ConRegistrationOrDeathDate.DateText <> "" Or
                    ASImages IsNot Nothing AndAlso ASImages.ImageCount > 0 Or RepositoryToAdd.SelectedRepository Or
                   ConPlaceAddress.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConRefIDOther.Other <> "" Or ConRefIDOther.Reference <> "" Then
                        CancelChange = True
                    ElseIf ConIndividualNameID.HasBeenEdited Or ConFatherNameID.HasBeenEdited Or ConMotherNameID.HasBeenEdited Or ConSpouseNameID.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualAgeBirthDay.HasBeenEdited Or ConCauseofDeath.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualOccupation.HasBeenEdited Or ConSpouseOccupation.HasBeenEdited Or
                       ConFatherOccupation.HasBeenEdited Or ConMotherOccupation.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualResidence.HasBeenEdited Or ConFatherResidence.HasBeenEdited Or
                       ConMotherResidence.HasBeenEdited Or ConSpouseResidence.HasBeenEdited Or
                       ConIndividualBirthPlace.HasBeenEdited Or ConIndividualDeathPlace.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConMinister.HasBeenEdited Or ConLinkedIndividuals.HasBeenEdited Then
                        CancelChange = True
                    End If
                    Bits = ", discarding this current burial/cremation entry?"
                ' A mixed entry counts as unsaved work only when images are selected. The ending
                ' is plural above one image: an ImageCount of 3 gives ", without linking the
                ' selected images?", while 1 gives "image?".
                Case "10" ' Mixed
                    If ASImages IsNot Nothing AndAlso ASImages.ImageCount > 0 Then
                        CancelChange = True
                    End If
                    Bits = ", without linking the selected image" & IIf(ASImages IsNot Nothing AndAlso ASImages.ImageCount > 1, "s", "") & "?"
                Case "06" ' birth
                    If ConIndividualNameID.TxtName.Text <> "" Or ConEventDate.DateText <> "" Or ConFatherNameID.TxtName.Text <> "" Or
                    ConMotherNameID.TxtName.Text <> "" Or ASImages IsNot Nothing AndAlso ASImages.ImageCount > 0 Or
                   RepositoryToAdd.SelectedRepository Or ConPlaceAddress.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConRefIDOther.Other <> "" Or ConRefIDOther.Reference <> "" Then
                        CancelChange = True
                    ElseIf ConIndividualNameID.HasBeenEdited Or ConFatherNameID.HasBeenEdited Or ConMotherNameID.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualAgeBirthDay.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConFatherOccupation.HasBeenEdited Or ConMotherOccupation.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConIndividualResidence.HasBeenEdited Or ConFatherResidence.HasBeenEdited Or ConMotherResidence.HasBeenEdited Or
                       ConIndividualBirthPlace.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConMinister.HasBeenEdited Or ConLinkedIndividuals.HasBeenEdited Then
                        CancelChange = True
                    End If
                    Bits = ", discarding this current birth entry?"
                ' Monumental inscriptions are checked for images, repository, place address and
                ' reference fields, and then for any individual already added to conProbateMI.
                Case "08" ' Monumental Inscriptions
                    If ASImages IsNot Nothing AndAlso ASImages.ImageCount > 0 Or RepositoryToAdd.SelectedRepository Or ConPlaceAddress.HasBeenEdited Then
                        CancelChange = True
                    ElseIf ConRefIDOther.Other <> "" Or ConRefIDOther.Reference <> "" Then
                        CancelChange = True
                    ElseIf conProbateMI.Individuals.Count > 0 Then
                        CancelChange = True
                    End If
                    Bits = ", discarding this current monumental inscription entry?"
                ' Wills and probate use the same checks as monumental inscriptions, except that
                ' the place address is not consulted.
                Case "07" ' Wills and Probate
                    If ASImages IsNot Nothing AndAlso ASImages.ImageCount > 0 Or
                        RepositoryToAdd.SelectedRepository Then
                        CancelChange = True
                    ElseIf ConRefIDOther.Other <> "" Or ConRefIDOther.Reference <> "" Then
                        CancelChange = True
                    ElseIf conProbateMI.Individuals.Count > 0 Then
                        CancelChange = True
                    End If
                    Bits = ", discarding this current will/probate entry?"
            End Select

            'Also ask when the entry has created new individuals
            If CancelChange = False And NewRecordsToAdd IsNot Nothing Then
                ' Reached only when the entry itself had nothing to lose. A single RecIndividual
                ' record among NewRecordsToAdd is enough to ask, and this message replaces the
                ' entry-type ending set above.
                Dim FoundIndividual As Boolean = False
                For Each NewRecord In NewRecordsToAdd
                    If NewRecord.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual Then
                        FoundIndividual = True
                        Exit For
                    End If
                Next
                If FoundIndividual Then
                    Bits = ", discarding the new individual(s) you created?"
                    CancelChange = True
                End If
            End If

            ' The question is built as prefix plus ending. For example, closing a file while the
            ' census grid has rows gives "Are you sure you want to close the file, discarding this
            ' current census entry?".
            If CancelChange Then
                If CloseFile Then
                    Bits = "Are you sure you want to close the file" & Bits
                Else
                    If ToolType = 0 Then
                        Bits = "Are you sure you want to change the source document type" & Bits
                    ElseIf ToolType = 1 Then
                        Bits = "Are you sure you want to use the census convert facility" & Bits
                    ElseIf ToolType = 2 Then
                        Bits = "Are you sure you want to use the address merge facility" & Bits
                    End If
                End If
                ' Button2 (Cancel) is the default button, so pressing Enter keeps the current
                ' work. Only Cancel turns the result False; OK leaves it True.
                If ASMessageBox(Bits, "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question,
                                MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                    Result = False
                End If
            End If
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Builds the window title from the application name, the product version and the processor
    ''' build text, then appends the open file's name.
    ''' </summary>
    Private Sub DisplayfrmMainTitle()

        ' The shared version value is refreshed on every call, before the title is composed from
        ' it.
        AncestralSourcesGlobals.AncestralSourcesVersion = GetApplicationProductVersion()
        Text = "Ancestral Sources v" & AncestralSourcesGlobals.AncestralSourcesVersion & " " & Lanlevo_Sources_Functions.GetArmIntelVersion()
        If AncestralSourcesGlobals.CurrentGEDCOMFilePath <> "" Then
            ' The file name is appended only when a path is set and that file still exists on
            ' disk, so a vanished file leaves the bare title.
            If FileIO.FileSystem.FileExists(AncestralSourcesGlobals.CurrentGEDCOMFilePath) Then
                Dim Shortname As String = FileIO.FileSystem.GetName(AncestralSourcesGlobals.CurrentGEDCOMFilePath)
                ' For a project, the ".GED" ending is matched case-insensitively and its four
                ' characters are dropped, so "Smith.ged" becomes "Project: Smith". A plain file
                ' keeps its full name.
                If AncestralSourcesGlobals.CurrentIsProject AndAlso Shortname.ToUpper.EndsWith(".GED") Then
                    Shortname = "Project: " & Shortname.Substring(0, Shortname.Length - 4)
                End If
                Text = Text & ": " & Shortname
            End If
        End If

    End Sub

#Region "Handles File Menu Items"

    ''' <summary>
    ''' Keeps the menu text in step with the Checked state, using "File" or "Project" wording
    ''' depending on CurrentIsProject.
    ''' </summary>
    Private Sub DefaultFileToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs) Handles menDefaultFile.CheckedChanged

        If menDefaultFile.Checked Then ' this is reversed here
            If Not CurrentIsProject Then
                menDefaultFile.Text = "Current File Is Default"
            Else
                menDefaultFile.Text = "Current Project Is Default"
            End If
        Else
            If Not CurrentIsProject Then
                menDefaultFile.Text = "Make Current File Default"
            Else
                menDefaultFile.Text = "Make Current Project Default"
            End If
        End If

    End Sub

    ''' <summary>
    ''' When unchecked and the stored "Default File" matches the current path ignoring case, the
    ''' default is cleared. When checked and the stored value differs, the current path is stored.
    ''' With no file open, nothing changes.
    ''' </summary>
    Private Sub DefaultFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles menDefaultFile.Click

        ' this is reversed
        If menDefaultFile.Checked = False Then
            If AncestralSourcesGlobals.CurrentGEDCOMFilePath <> "" Then
                If LCase(AncestralSourcesGlobals.Opt.GetStringValue("Default File", "00")) = LCase(AncestralSourcesGlobals.CurrentGEDCOMFilePath) Then
                    AncestralSourcesGlobals.Opt.SetStringValue("Default File", "", "00", True, True)
                    Exit Sub ' nothing else to do
                End If
            End If
        Else
            If AncestralSourcesGlobals.CurrentGEDCOMFilePath <> "" Then
                If LCase(AncestralSourcesGlobals.Opt.GetStringValue("Default File", "00")) <> LCase(AncestralSourcesGlobals.CurrentGEDCOMFilePath) Then
                    AncestralSourcesGlobals.Opt.SetStringValue("Default File", AncestralSourcesGlobals.CurrentGEDCOMFilePath, "00", True, True)
                    Exit Sub ' nothing else to do
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all eight recent items. The sender's Name maps to a slot from 1 to 8,
    ''' where slots 1 to 4 are files and 5 to 8 are projects.
    ''' </summary>
    Private Sub RecentFilesToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles menRecentFiles1.Click, menRecentFiles2.Click,
                menRecentFiles3.Click, menRecentFiles4.Click, menRecentProjects1.Click, menRecentProjects2.Click, menRecentProjects3.Click, menRecentProjects4.Click

        Dim MostRecent = 1
        Dim File As String
        Dim Name = DirectCast(sender, ToolStripMenuItem).Name
        Select Case Name
            Case "menRecentFiles1"
                MostRecent = 1
            Case "menRecentFiles2"
                MostRecent = 2
            Case "menRecentFiles3"
                MostRecent = 3
            Case "menRecentFiles4"
                MostRecent = 4
            Case "menRecentProjects1"
                MostRecent = 5
            Case "menRecentProjects2"
                MostRecent = 6
            Case "menRecentProjects3"
                MostRecent = 7
            Case "menRecentProjects4"
                MostRecent = 8
        End Select
        If MostRecent <= 4 Then
            ' Str gives a positive number a leading space, and Trim removes it, so slot 3 reads
            ' the option "Recent3".
            File = AncestralSourcesGlobals.Opt.GetStringValue("Recent" & Trim(Str(MostRecent)), "00")
        Else
            ' Project slots are shifted back by four, so menRecentProjects2 becomes slot 6 and
            ' reads "RecentProject2".
            File = AncestralSourcesGlobals.Opt.GetStringValue("RecentProject" & Trim(Str(MostRecent - 4)), "00")
        End If

        ' A missing file only shows a message and leaves the current work untouched. An existing
        ' file is loaded only after the discard check returns True.
        If FileIO.FileSystem.FileExists(File) Then
            Dim Result = ConfirmCloseFileOrChangeEntryType(True)
            If Result Then
                LoadFileAndSetupScreen(File, Result)
            End If
        Else
            If MostRecent <= 4 Then
                ASMessageBox("The selected file does not exist and therefore can not be loaded!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Else
                ASMessageBox("The selected project does not exist and therefore can not be loaded!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            End If
        End If

    End Sub

    Private Sub ExitToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles ExitToolStripMenuItem1.Click

        ' Closing the form this way raises the same closing events as the user closing the window.
        Me.Close()

    End Sub

#End Region

    ''' <summary>
    ''' Lets the user pick a project from a list, then loads its GEDCOM file after the same
    ''' existence and discard checks used for recent files.
    ''' </summary>
    Private Sub MenOpenProject_Click(sender As Object, e As System.EventArgs) Handles MenOpenProject.Click

        ' Choose the project from a list of those held
        ReturnedProjectGEDCOMFile = ""
        ' The shared path is cleared before the dialog is shown, so an empty value afterwards
        ' means there is no project to load rather than one left over from an earlier pick.
        ShowDialogForm(Of frmChooseProject)(Nothing, True, True, DialogResult.Ignore)
        HideTreeView()
        If ReturnedProjectGEDCOMFile <> "" Then
            ' A missing project file only produces a message. Nothing is closed or loaded.
            If FileIO.FileSystem.FileExists(ReturnedProjectGEDCOMFile) Then
                Dim Result = ConfirmCloseFileOrChangeEntryType(True)
                If Result Then
                    LoadFileAndSetupScreen(ReturnedProjectGEDCOMFile, Result)
                End If
            Else
                ASMessageBox("The selected project does not exist and therefore can not be loaded!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the customise dialog and, if it asks for a resize, re-lays out the right-hand panels.
    ''' </summary>
    Private Sub CustomiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CustomiseToolStripMenuItem.Click

        ' The returned form is cast back so that performResize can be read after the dialog
        ' closes, which is why Dispose comes last.
        Dim CustomiseForm As frmCustomise = DirectCast(ShowDialogForm(Of frmCustomise)(Me, False, True, DialogResult.Ignore), frmCustomise)

        If CustomiseForm.performResize Then
            Me.Refresh()
            ' Each panel's resize handler is then called directly with Nothing arguments, so those
            ' handlers must not rely on sender or e.
            ResizeRightPanels()
            ' Simulate resize for all sub panels which we have
            PanCensusMain_Resize(Nothing, Nothing)
            PanProbateMIMain_Resize(Nothing, Nothing)
            PanBMDMain_Resize(Nothing, Nothing)
            PanEditMain_Resize(Nothing, Nothing)
        End If

        ' Disposed here only after its performResize value has been used.
        CustomiseForm.Dispose()

    End Sub

    Private Sub DisplayProperties(ctrl As Control)
        Dim properties As PropertyInfo() = ctrl.GetType().GetProperties()
        Dim sb As New System.Text.StringBuilder()

        For Each prop As PropertyInfo In properties
            ' Check if the property is not an indexed property
            If prop.GetIndexParameters().Length = 0 Then
                Dim value As Object = prop.GetValue(ctrl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' After the lists dialog closes, the marriage status and marriage type lists are reloaded so
    ''' that edits show up at once in the open entry.
    ''' </summary>
    Private Sub EditListsMenuItem_Click(sender As Object, e As EventArgs) Handles EditListsMenuItem.Click

        ShowDialogForm(Of frmLists)(Nothing, True, True, DialogResult.Ignore)
        ConIndividualMarriageStatus.UpdateMarriageStatusList()
        ConSpouseMarriageStatus.UpdateMarriageStatusList()
        ConMarriageType.UpdateMarriageTypeList()
        ' The reference type list is refilled only when it is visible and the entry is not a
        ' will/probate one. Its list name is read from the "TypeListName" option keyed by the
        ' entry type, such as "02".
        If ConRefIDOther.TypeVisible And CurrentEntryType <> "07" Then
            ConRefIDOther.FillTypeList(Opt.GetStringValue("TypeListName", CurrentEntryType))
        End If

    End Sub

    ''' <summary>
    ''' Opens the log file viewer as a dialog. Nothing on the main form changes afterwards.
    ''' </summary>
    Private Sub ViewLogFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewLogFilesToolStripMenuItem.Click

        ShowDialogForm(Of frmLogFileViewer)(Nothing, True, True, DialogResult.Ignore)

    End Sub

    ''' <summary>
    ''' Shared by the menu item and the toolbar button, so both start the new-individual form the
    ''' same way.
    ''' </summary>
    Private Sub AddNewUnrelatedIndividualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles menAddNewUnrelatedIndividualToolStripMenuItem.Click, tsbAddUnrelatedIndividual.Click

        ' Load the new individual form if requested
        HideTreeView()
        ' The shared NewIndividual is filled before CallFrmNewIndividual runs. Although the
        ' relationship is Unrelated, connectedIndividualID still records the currently selected
        ' individual.
        NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelUnrelated
        NewIndividual.connectedIndividualID = SelectedIndividual
        CallFrmNewIndividual()

    End Sub

End Class
