' Drives the family-tree control on the main form: it registers the individuals already on the
' current entry with the tree, places the tree in one of three splitter panels chosen by the
' "TreeLocation" option, and passes individuals ticked in the tree back into the census grid or
' the probate control. Tree events go to the same link-click handlers the form's own links use, so
' adding relatives from the tree follows the same path as the links. Name search over the sorted
' individual list, menu shortcuts that fire links only when they are visible and enabled, and the
' close or minimise after save options also live here. The DPI-change handler rescales menu fonts
' and rolls back a source-text edit made less than five seconds earlier.
Option Explicit On

Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Enum EnumClipboard
        Cut
        Copy
        Paste
        Delete
    End Enum

    ''' <summary>
    ''' The values match the Win32 scroll bar identifiers, so they can be passed unchanged to scroll
    ''' bar API calls.
    ''' </summary>
    Private Enum ScrollBarDirection
        SB_HORZ = 0
        SB_VERT = 1
        SB_CTL = 2
        SB_BOTH = 3
    End Enum

    ''' <summary>
    ''' These four fields are a snapshot taken before a source-text edit. They are read by the
    ''' DPI-change handler below to undo an edit made less than five seconds before the DPI change.
    ''' </summary>
    Private SourceTextEditedTime As Date
    Private SourceTextEditedPreviousAutoStatus As Boolean
    Private SourceTextEditedPreviousText As String
    Private SourceTextEditedPreviousValue As Boolean

#Region "Locate Individuals"
    ''' <summary>
    ''' Makes the currently selected individual the focus individual before the tree is shown.
    ''' </summary>
    Private Sub cmdTreeView_Click(sender As Object, e As EventArgs) Handles cmdTreeView.Click
        ChkFocusIndividual.Checked = True
        FocusIndividual = SelectedIndividual
        ShowTreeView()
    End Sub

    Private Sub ShowTreeView()
        ' The tree is rebuilt only when the selected individual differs from the one it already
        ' displays. Otherwise the existing tree is kept and only its list of added individuals is
        ' reset before it is refilled below.
        Dim reshowTree As Boolean = (SelectedIndividual <> conTreeView.DisplayIndividual)
        If reshowTree Then
            conTreeView.ClearTree(False)
        Else
            conTreeView.IndividualsAddedClear()
        End If


        ' Registers every individual already on the entry so the tree knows about them. Entry type
        ' "01" uses each census row, "07" and "08" use the probate control's list, and all other
        ' types use the fixed name fields plus the associated individuals.
        If CurrentEntryType = "01" Then
            For Each Census As CensusIndividual In CensusIndividuals
                conTreeView.IndividualsAddedUpdate(Census.ID)
            Next
        ElseIf CurrentEntryType = "08" Or CurrentEntryType = "07" Then
            For Each Individual In conProbateMI.Individuals
                conTreeView.IndividualsAddedUpdate(Individual.IndividualID)
            Next
        Else
            conTreeView.IndividualsAddedUpdate(ConIndividualNameID.IndividualID)
            conTreeView.IndividualsAddedUpdate(ConFatherNameID.IndividualID)
            conTreeView.IndividualsAddedUpdate(ConMotherNameID.IndividualID)
            conTreeView.IndividualsAddedUpdate(ConSpouseFatherNameID.IndividualID)
            conTreeView.IndividualsAddedUpdate(ConSpouseMotherNameID.IndividualID)
            conTreeView.IndividualsAddedUpdate(ConInformant.conInformantName.IndividualID)

            For Each AssocIndivid As ASLinkedIndividuals.AssocIndivid In ConLinkedIndividuals.lstAssociated.Items
                ' An ID of -1 marks an associated row with no linked individual, so that row is
                ' skipped.
                If AssocIndivid.IndID <> -1 Then
                    conTreeView.IndividualsAddedUpdate(AssocIndivid.IndID)
                End If
            Next
        End If

        If reshowTree Then
            ' Multi-select is switched on only for the entry types that AddChosenClicked can take
            ' several individuals for.
            conTreeView.AllowMultiSelect = CurrentEntryType = "01" Or CurrentEntryType = "08" Or CurrentEntryType = "07"
            conTreeView.DisplayIndividual = SelectedIndividual
            conTreeView.DisplayIndividualTree()
        End If

        ' A value of 0 selects SpltMain.Panel1, 1 selects SpltMainLeft.Panel1 and 2 selects
        ' SpltMainLeft.Panel2. Any other value leaves the parent as it is. The tree is reparented
        ' and resized only when its parent actually changes.
        Select Case Opt.GetIntegerValue("TreeLocation", "00")
            'first find where the TreeView currently belongs
            Case 0
                If conTreeView.Parent IsNot SpltMain.Panel1 Then
                    conTreeView.Parent = SpltMain.Panel1
                    ResizeTreeView()
                End If
            Case 1
                If conTreeView.Parent IsNot SpltMainLeft.Panel1 Then
                    conTreeView.Parent = SpltMainLeft.Panel1
                    ResizeTreeView()
                End If
            Case 2
                If conTreeView.Parent IsNot SpltMainLeft.Panel2 Then
                    conTreeView.Parent = SpltMainLeft.Panel2
                    ResizeTreeView()
                End If
        End Select

        ' Raises the tree above any other control sharing the same panel so it is not hidden
        ' behind them.
        conTreeView.BringToFront()

        conTreeView.Visible = True
        conTreeView.ExpandRoot()
    End Sub

    Private Sub HideTreeView()
        ' Clearing the ticks means the next ShowTreeView starts with nothing chosen.
        conTreeView.ClearCheckedNodes()
        conTreeView.Visible = False

        Dim NextLocation As Integer = Opt.GetIntegerValue("TreeLocation", "00") + 1
    End Sub

    ''' <summary>
    ''' Maps each add-relative request from the tree to the matching link handler on the form,
    ''' passing Nothing for both sender and event arguments.
    ''' </summary>
    Private Sub conTreeView_IndividualAdded(IndividualAdded As ASTreeView.IndividualAddedType) Handles conTreeView.IndividualAdded
        Select Case IndividualAdded
            Case ASTreeView.IndividualAddedType.Parent
                LnkAddParent_LinkClicked(Nothing, Nothing)
            Case ASTreeView.IndividualAddedType.Spouse
                LnkAddSpouse_LinkClicked(Nothing, Nothing)
            Case ASTreeView.IndividualAddedType.Sibling
                lnkAddSibling_LinkClicked(Nothing, Nothing)
            Case ASTreeView.IndividualAddedType.Child
                LnkAddChild_LinkClicked(Nothing, Nothing)
        End Select
    End Sub

    Private Sub conTreeView_ChangeNameClicked() Handles conTreeView.ChangeNameClicked
        lnkNameChange_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub conTreeView_HideTreeClicked() Handles conTreeView.HideTreeClicked
        HideTreeView()
    End Sub

    ''' <summary>
    ''' Keeps the tree filling its panel when a splitter panel changes size.
    ''' </summary>
    Private Sub SpltMainPanels_SizeChanged(sender As Object, e As EventArgs)
        ResizeTreeView()
    End Sub

    Private Sub ResizeTreeView()
        If conTreeView.Parent Is SpltMain.Panel1 Then
            conTreeView.Width = SpltMain.Panel1.Width
            conTreeView.Height = SpltMain.Panel1.Height
        ElseIf conTreeView.Parent Is SpltMainLeft.Panel1 Then
            conTreeView.Width = SpltMainLeft.Panel1.Width
            conTreeView.Height = SpltMainLeft.Panel1.Height
        Else
            conTreeView.Width = SpltMainLeft.Panel2.Width
            conTreeView.Height = SpltMainLeft.Panel2.Height
        End If
    End Sub

    Private Sub conTreeView_AddChosenClicked() Handles conTreeView.AddChosenClicked
        ' The ticked IDs are copied into a separate list before the census or probate controls are
        ' updated.
        Dim Individuals As New List(Of Long)

        For Each pair In conTreeView.IndividualsChecked.Values
            Individuals.Add(pair)
        Next

        If CurrentEntryType = "01" Then
            For Each ind In Individuals
                SelectIndividualCensus(ind, CurrentCensus)
                ' The row-count check runs after every addition. It fires whenever the grid holds
                ' exactly one row at that point, for example after the first addition to an empty
                ' grid, making row 0 the key person and refreshing the source title decision.
                If GrdCensus.RowCount = 1 Then
                    CensusKeyPerson = 0
                    UpdateSourceTitleDecision()
                End If
            Next

            If GrdCensus.RowCount > 0 Then
                ' Puts the cursor on the first editable cell of the last row, so the user can
                ' start typing there.
                For Each thiscell As DataGridViewCell In GrdCensus.Rows(GrdCensus.RowCount - 1).Cells
                    If Not thiscell.ReadOnly Then
                        GrdCensus.CurrentCell = thiscell
                        GrdCensus.Focus()
                        Exit For
                    End If
                Next
            End If

            RefocusIfNecessary()
            HideTreeView()
        ElseIf CurrentEntryType = "08" Or CurrentEntryType = "07" Then
            For Each ind In Individuals
                conProbateMI.AddIndividual(ind)
            Next

            RefocusIfNecessary()
            HideTreeView()
        End If
    End Sub

    Private Sub CmdSelectIndividual_EnabledChanged(sender As Object, e As EventArgs) Handles CmdSelectIndividual.EnabledChanged
        ' The tree button is enabled only when CmdSelectIndividual is enabled and lstChildren has
        ' at least one item. In every other case it is disabled.
        If lstChildren.Items.Count > 0 And CmdSelectIndividual.Enabled Then
            cmdTreeView.Enabled = True
        Else
            cmdTreeView.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' On close, changes are saved through SaveorLoadSourceTemplateXML, unless the shutdown follows
    ''' a settings restore.
    ''' </summary>
    Private Sub frmMain_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        'automatically save changes to individuals etc (so they are not lost if the program is shut without the menu being selected)
        If Not ShutDownFollowingSettingRestore Then
            SaveorLoadSourceTemplateXML(True, False, "")
        End If
    End Sub

    Private Sub txtFindName_TextChanged(sender As Object, e As EventArgs) Handles txtFindName.TextChanged
        ' Does nothing while GL is Nothing.
        If GL Is Nothing Then Exit Sub

        If txtFindName.Text <> "" Then
            'when searching, limits progress to values that begin with the letter chosen

            Dim CurrentLetter As Long = 0
            Dim SearchText As String = txtFindName.Text.ToUpper
            ' Scans sortedindividuals in order and selects the first entry whose uppercase text
            ' starts with the search text. Entries are also tested with ", " collapsed to ",". For
            ' example, typing "smith,j" gives "SMITH,J": "SMITH, JOHN" fails the first test but
            ' "SMITH,JOHN" passes the second. If nothing matches, the selection is left unchanged.
            While CurrentLetter <= sortedindividuals.Count - 1
                Dim strToFind As String = sortedindividuals.Item(CType(CurrentLetter, Integer)).ToString.ToUpper
                If strToFind.StartsWith(SearchText) = True OrElse strToFind.Replace(", ", ",").ToUpper.StartsWith(SearchText) = True Then
                    SmoothSelectAllIndividuals(CurrentLetter)
                    Exit Sub
                End If
                CurrentLetter = CurrentLetter + 1
            End While
        Else
            'set the listbox back to the current individual
            If FocusIndividual <> -1 Then
                ' With the search box empty, the list returns to the focus individual. When there
                ' is none, the selection is set to 0 and then -1, leaving nothing selected.
                lstAllIndividuals.SelectedIndex = CInt(ListboxFindValue(lstAllIndividuals, FocusIndividual))
            Else
                lstAllIndividuals.SelectedIndex = 0
                lstAllIndividuals.SelectedIndex = -1
            End If
        End If
    End Sub
#End Region

#Region "Shortcut Keys Routines"
    Private Sub menRepository_Click(sender As Object, e As EventArgs) Handles menRepository.Click
        ' Each shortcut fires its link only when the link is visible and enabled, so the keyboard
        ' cannot reach an action the screen currently hides.
        If lnkRepository.Visible And lnkRepository.Enabled Then lnkRepository_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub menTemplatedSource_Click(sender As Object, e As EventArgs) Handles menTemplatedSource.Click
        ' Either of the two source template links being visible and enabled is enough to fire the
        ' shortcut.
        If (lnkSourceTemplate.Visible And lnkSourceTemplate.Enabled) Or (lnkSourceTemplate2.Visible And lnkSourceTemplate2.Enabled) Then lnkSourceTemplate_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub menSourceText_Click(sender As Object, e As EventArgs) Handles menSourceText.Click
        If lnkText.Visible And lnkText.Enabled Then lnkText_LinkClicked(Nothing, Nothing)
    End Sub
    Private Sub menSourceNote_Click(sender As Object, e As EventArgs) Handles menSourceNote.Click
        If lnknote.Visible And lnknote.Enabled Then lnknote_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub menFit_Click(sender As Object, e As EventArgs) Handles menFit.Click
        If cmdFit.Visible And cmdFit.Enabled Then cmdFit_Click(Nothing, Nothing)
    End Sub

    Private Sub txtFindName_GotFocus(sender As Object, e As EventArgs) Handles txtFindName.GotFocus
        ' Selects the whole search text on focus, so typing replaces the previous search.
        If txtFindName.Text.Length > 0 Then
            txtFindName.SelectionStart = 0
            txtFindName.SelectionLength = txtFindName.Text.Length
        End If
    End Sub
    Private Sub txtFindID_GotFocus(sender As Object, e As EventArgs) Handles txtFindID.GotFocus
        If txtFindID.Text.Length > 0 Then
            txtFindID.SelectionStart = 0
            txtFindID.SelectionLength = txtFindID.Text.Length
        End If
    End Sub

    Private Sub menCloseAfterSave_Click(sender As Object, e As EventArgs) Handles menCloseAfterSave.Click
        ' CloseOnExit holds 0 for neither option, 1 for close and 2 for minimise. The two menu
        ' items are mutually exclusive: ticking one unticks the other, and unticking the checked
        ' one stores 0.
        If menCloseAfterSave.Checked Then
            Opt.SetIntegerValue("CloseOnExit", 0, "00", True, True)
            menCloseAfterSave.Checked = False
        Else
            Opt.SetIntegerValue("CloseOnExit", 1, "00", True, True)
            menCloseAfterSave.Checked = True
            menMinimiseAfterSave.Checked = False
        End If
    End Sub

    Private Sub menMinimiseAfterSave_Click(sender As Object, e As EventArgs) Handles menMinimiseAfterSave.Click
        If menMinimiseAfterSave.Checked Then
            Opt.SetIntegerValue("CloseOnExit", 0, "00", True, True)
            menMinimiseAfterSave.Checked = False
        Else
            Opt.SetIntegerValue("CloseOnExit", 2, "00", True, True)
            menCloseAfterSave.Checked = False
            menMinimiseAfterSave.Checked = True
        End If
    End Sub

    Private Sub menAddressMerge_Click(sender As Object, e As EventArgs) Handles menAddressMerge.Click
        ' Requires an open GEDCOM file and the user's confirmation. It then clears retained
        ' settings and pending new records and resets the main screen before showing the merge
        ' dialog.
        If CurrentGEDCOMFilePath = "" Then Exit Sub
        If Not ConfirmCloseFileOrChangeEntryType(False, 2) Then Exit Sub

        RetainedSettings.Clear()

        DeleteAllNewRecordsToAdd()
        Me.ClearAndDisableMainScreenAndEntryVariables(False, True)
        ConRefIDOther.Reference = ""
        Me.EnableMainScreen()
        DisplayCurrentEntryTypePanel()
        Lanlevo_Sources_Functions.ShowDialogForm(Of frmAddressMerge)(Me, True, True, DialogResult.Ignore)
    End Sub

    Private Sub frmMain_DpiChanged(sender As Object, e As DpiChangedEventArgs)

        If PreviousMenuScalingApplied <> Me.DeviceDpi Then
            ' The font is scaled by the ratio of the new DPI to the last one applied. For example,
            ' a 9pt font moving from 96 to 144 DPI becomes 9 × 1.5 = 13.5pt. The new DPI is stored
            ' so the next change scales from it.
            Dim NewMenuFont As New Font(Me.Font.FontFamily, CSng(Me.Font.Size * (Me.DeviceDpi / PreviousMenuScalingApplied)), Me.Font.Style, GraphicsUnit.Point, Me.Font.GdiCharSet)
            PreviousMenuScalingApplied = Me.DeviceDpi
            ToolStripContainer1.Font = NewMenuFont
            ToolStripContainer1.ContentPanel.Font = NewMenuFont
            ToolStripContainer1.TopToolStripPanel.Font = NewMenuFont

            MenuStripTop.Font = NewMenuFont
            For Each ThisTopLevelMenu As ToolStripItem In MenuStripTop.Items
                Dim TypedMenu As ToolStripMenuItem = CType(ThisTopLevelMenu, ToolStripMenuItem)
                UpdateToolStripMenuItemFont(TypedMenu, NewMenuFont, False)
            Next

            tstMainToolbar.Font = NewMenuFont
            For Each ThisToolbar In tstMainToolbar.Items
                CType(ThisToolbar, ToolStripItem).Font = NewMenuFont
            Next

            StatMain.Font = NewMenuFont
            For Each ThisToolbar In StatMain.Items
                CType(ThisToolbar, ToolStripItem).Font = NewMenuFont
            Next

            ContextMenuIndividualSelect.Font = NewMenuFont
            For Each ThisTopLevelMenu As ToolStripItem In ContextMenuIndividualSelect.Items
                Dim TypedMenu As ToolStripMenuItem = CType(ThisTopLevelMenu, ToolStripMenuItem)
                UpdateToolStripMenuItemFont(TypedMenu, NewMenuFont, False)
            Next

            ContextMenuAutoText.Font = NewMenuFont
            For Each ThisTopLevelMenu As ToolStripItem In ContextMenuAutoText.Items
                Dim TypedMenu As ToolStripMenuItem = CType(ThisTopLevelMenu, ToolStripMenuItem)
                UpdateToolStripMenuItemFont(TypedMenu, NewMenuFont, False)
            Next

            ContextMenuGrdCensus.Font = NewMenuFont
            For Each ThisTopLevelMenu As ToolStripItem In ContextMenuGrdCensus.Items
                Dim TypedMenu As ToolStripMenuItem = CType(ThisTopLevelMenu, ToolStripMenuItem)
                UpdateToolStripMenuItemFont(TypedMenu, NewMenuFont, False)
            Next
        End If

        ' The rollback happens only when the edit is under five seconds old, measured in whole
        ' seconds by DateDiff. It restores the previous SourceTextEdited value.
        If SourceTextEdited Then
            'only reset if the event has only just occurred - prevents unnecessary actioning
            If DateDiff(DateInterval.Second,
                        SourceTextEditedTime,
                        Now) < 5 Then
                SourceTextEdited = SourceTextEditedPreviousValue
                ' If auto text was on before the edit, it is re-enabled and regenerated. Otherwise
                ' the saved RTF is written back, with IgnoreRTFUpdate raised around the
                ' assignment.
                If SourceTextEditedPreviousAutoStatus Then
                    chkAuto.Enabled = True
                    chkAuto.Checked = True
                    AutoUpdateAutoText()
                Else
                    rtfSource.IgnoreRTFUpdate = True
                    rtfSource.TextRTF = SourceTextEditedPreviousText
                    rtfSource.IgnoreRTFUpdate = False
                    rtfNote.IgnoreRTFUpdate = True
                    rtfNote.IgnoreRTFUpdate = False
                End If
            End If
        End If
    End Sub

    Private Sub menDebugInformation_Click(sender As Object, e As EventArgs) Handles menDebugInformation.Click
        ' The debug dialog is shown with no owner form, while the beta dialog below uses this form
        ' as its owner.
        Lanlevo_Sources_Functions.ShowDialogForm(Of frmDebug)(Nothing, True, True, DialogResult.Ignore)
    End Sub
    Private Sub menBeta_Click(sender As Object, e As EventArgs) Handles menBeta.Click
        Lanlevo_Sources_Functions.ShowDialogForm(Of frmBeta)(Me, True, True, DialogResult.Ignore)
    End Sub
#End Region

End Class
