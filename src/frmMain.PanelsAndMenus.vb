Option Explicit On

Imports System.ComponentModel
Imports System.IO

Partial Public Class frmMain
  Inherits Form

  ''' <summary>
  ''' Order matters here. PanImages is placed under PanCensusDate, and PanCensusDate then copies its
  ''' left and width. PanSource is sized up to PanImages, and each later block stacks under the one
  ''' placed before it.
  ''' </summary>
  Public Sub PanCensusMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanCensusMain.Resize

    PanCensusDate.Top = 3
    SetControlLocationRightAligned(PanCensusDate, 4)

    If PanCensusMain.Contains(PanImages) Then
      SetControlLocationToBelowOtherControl(PanImages, PanCensusDate, 2)
      SetControlLocationRightAligned(PanImages, 4)
    End If

    ' PanCensusDate always takes PanImages' left and width, so both share one column on the right.
    PanCensusDate.Left = PanImages.Left
    PanCensusDate.Width = PanImages.Width

    If PanCensusMain.Contains(PanSource) Then
      PanSource.Left = 4
      PanSource.Top = 3
      SetControlSizeToRightBeforeOtherControl(PanSource, PanImages, 7)
    End If

    If PanCensusMain.Contains(ConPlaceAddress) Then
      ConPlaceAddress.Left = PanSource.Left
      ConPlaceAddress.Width = PanSource.Width
      SetControlLocationToBelowOtherControl(ConPlaceAddress, PanSource, 3)
      ' Called directly because a control's Resize only fires when its size changes, and a move
      ' alone would leave its contents where they were.
      ConPlaceAddress.ASPlaceAddressControl_Resize(Nothing, Nothing)
    End If

    If PanCensusMain.Contains(ConRefIDOther) Then
      ConRefIDOther.Left = PanSource.Left
      ConRefIDOther.Width = PanSource.Width
      ' Stacks under ConPlaceAddress, so that block must already be positioned.
      SetControlLocationToBelowOtherControl(ConRefIDOther, ConPlaceAddress, 3)
      ConRefIDOther.ASRefIDOther_Resize(Nothing, Nothing)
    End If

  End Sub

  ''' <summary>
  ''' PanImages is positioned first because PanEditSource is sized up to its left edge.
  ''' </summary>
  Public Sub PanEditMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanEditMain.Resize

    If PanEditMain.Contains(PanImages) Then
      PanImages.Top = 3
      SetControlLocationRightAligned(PanImages, 7)
    End If

    PanEditSource.Top = 3
    PanEditSource.Left = 4
    SetControlSizeToRightBeforeOtherControl(PanEditSource, PanImages, 7)

    SetControlLocationToBelowOtherControl(PanEditFilter, PanEditSource, 2)
    ' The filter panel ends 10 pixels past the place drop-down.
    PanEditFilter.Width = ddlEditFilterPlace.Left + ddlEditFilterPlace.Width + 10

    PanEditFactsList.Left = 4
    SetControlLocationToBelowOtherControl(PanEditFactsList, PanEditFilter, 2)
    SetControlSizeToRight(PanEditFactsList, 4)
    SetControlSizeToBottom(PanEditFactsList, 2)

    ' cmdFilter is placed before txtEditFilter, because the text box stretches up to the button's
    ' left edge.
    SetControlLocationRightAligned(cmdFilter, 7)
    SetControlLocationToRightOfOtherControl(txtEditFilter, LabEditFilterCaption, 2)
    SetControlSizeToRightBeforeOtherControl(txtEditFilter, cmdFilter, 2)
    SetControlSizeToRight(ddlEditSourceList, 7)

    SetControlSizeToRight(LabEditFilter, 7)
    SetControlSizeToBottom(LabEditFilter, 2)

  End Sub

  Public Sub PanBMDMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanBMDMain.Resize
    ' Save the currently visible tab page.
    Dim ViewedTab As Integer = TabMainDetails.SelectedIndex

    ' Layout is suspended while several controls move, then applied once when ResumeLayout(True)
    ' runs.
    PanBMDMain.SuspendLayout()

    If PanBMDMain.Controls.Contains(PanImages) Then
      PanImages.Top = 3
      SetControlLocationRightAligned(PanImages, 7)
    End If

    If PanBMDMain.Controls.Contains(PanSource) Then
      PanSource.Top = 3
      PanSource.Left = 4
      SetControlSizeToRightBeforeOtherControl(PanSource, PanImages, 7)
    End If

    TabMainDetails.Left = 0
    TabMainDetails.Width = PanBMDMain.Width
    ' Top is set before the height so the tab control fills the space left beneath PanSource.
    SetControlLocationToBelowOtherControl(TabMainDetails, PanSource, 2)
    SetControlSizeToBottom(TabMainDetails, 0)

    PanBMDMain.ResumeLayout(True)

    ' Ensure the interactive controls are properly redrawn.
    If ViewedTab >= 0 AndAlso ViewedTab < TabMainDetails.TabPages.Count Then
      ' Set to the first tab page.
      TabMainDetails.SelectedIndex = 0
      ' Then back to the previously visible tab page.
      TabMainDetails.SelectedIndex = ViewedTab
    End If
    ' This prevents the occasional need to resize the form before Residence details are drawn correctly.
    TabMainDetails.Refresh()
  End Sub

  Public Sub PanProbateMIMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanProbateMIMain.Resize

    If PanProbateMIMain.Controls.Contains(PanImages) Then
      PanImages.Top = 3
      SetControlLocationRightAligned(PanImages, 7)
    End If

    If PanProbateMIMain.Controls.Contains(PanSource) Then
      PanSource.Top = 3
      PanSource.Left = 4
      ' Worked example: a 900 pixel panel with 250 pixel wide images gives 900 - (19 + 250) = 631.
      PanSource.Width = PanProbateMIMain.Width - (19 + PanImages.Width)
    End If

    ' The address block appears only for entry type "08". For other types ConRefIDOther sits
    ' directly under PanSource.
    If CurrentEntryType = "08" Then
      If PanProbateMIMain.Contains(ConPlaceAddress) Then
        ConPlaceAddress.Left = PanSource.Left
        ConPlaceAddress.Width = PanSource.Width
        ConPlaceAddress.Top = PanSource.Top + PanSource.Height + 2
        ConPlaceAddress.ASPlaceAddressControl_Resize(Nothing, Nothing)
      End If
    End If

    If PanProbateMIMain.Contains(ConRefIDOther) Then
      ConRefIDOther.Left = PanSource.Left
      ConRefIDOther.Width = PanSource.Width
      If CurrentEntryType = "08" Then
        ConRefIDOther.Top = ConPlaceAddress.Top + ConPlaceAddress.Height + 2
      Else
        ConRefIDOther.Top = PanSource.Top + PanSource.Height + 2
      End If
      ConRefIDOther.ASRefIDOther_Resize(Nothing, Nothing)

      ' conProbateMI is laid out only when ConRefIDOther is present, because its top is taken from
      ' that control.
      conProbateMI.Top = ConRefIDOther.Top + ConRefIDOther.Height + 2
      conProbateMI.Left = 4
      SetControlSizeToRight(conProbateMI, 0)
      SetControlSizeToBottom(conProbateMI, 0)
      conProbateMI.ASProbateMI_Resize(Nothing, Nothing)
    End If

  End Sub

  Private Sub PanSource_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles PanSource.Resize
    ' Coded for frmMain, referencing Source controls, but also applicable to the edit form and source template.
    SetControlSizeToRight(DDLSources, 6)

    SetControlSizeToRight(TxtTitle, 3)
    SetControlLocationRightAligned(lnkSourceTemplate2, 3)

    LabRepository.Width = PanSource.Width - (LabRepository.Left + 3)
    SetControlSizeToRight(lnkRepository, 3)

    ' Only refreshes the repository text when a source is selected. The list uses -1 for no
    ' selection.
    If DDLSources.SelectedIndex > -1 Then DisplayRepository()
  End Sub

  Public Sub lnkRepository_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkRepository.LinkClicked
    Dim SourceString As strucListbox = DDLSources.SelectedItem
    Dim CallingForm As New frmRepository

    ' Owner and position are set before the dialog opens. The image viewer checks run before and
    ' after it.
    ChangeStartUpPositionIfNecessary(CallingForm, Me)
    CallingForm.Owner = Me

    ImageViewerVisibleCheckBefore()

    CallingForm.ShowDialog(SourceString.Value)

    ImageViewerVisibleCheckAfter()

    ' The dialog form is disposed once it returns and is not reused.
    CallingForm.Dispose()

    ' Restore the repository link in case it has been changed. (It might need to be restored if an image has been added from AutoSave.ForceClose.)
    DisplayRepository()

    AutoUpdateAutoText()
  End Sub

  Private Sub tsbMarriage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMarriage.Click, menMarriage.Click
    CurrentEntryTypeChange("03")
  End Sub

  Private Sub ConBirthRegistrationPerson_ValueChanged() Handles conBirthRegistrationPerson.ValueChanged
    ' The informant can only be edited when the registering person is Other. Any other choice
    ' disables it.
    If conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.Other Then
      ConInformant.Enabled = True
    Else
      ConInformant.Enabled = False
    End If
    AutoUpdateAutoText()
  End Sub

  Private Sub txtSourceText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSourceText.TextChanged
    ' Ensure that each carriage Return in the text is not simply a line feed - this is only necessary if RTF mode has been manually disabled.
    ' It avoids situations where, on SaveEditing, an outdated version of the text may be compared with the displayed version.
    ' This can result in spurious questions on whether to save the source text.
    ' This is a very low probability occurrence, and only matters/occurs when RTF mode is off.
    SourceTextEdited = True
    ' Each bare line feed gets a carriage return inserted before it. For example "a" LF "b"
    ' becomes "a" CR LF "b". Index then moves past both the new CR and the LF.
    Dim Index As Integer = 0
    ' Assigning Text raises TextChanged again, so the nested call normalises the new text first.
    ' This loop then carries on against the updated Text. IndexOf at an index equal to the length
    ' returns -1, which ends the loop.
    While Index <= txtSourceText.Text.Length
      Index = txtSourceText.Text.IndexOf(ControlChars.Lf, Index)
      If Index = -1 Then Exit While
      ' A line feed at position 0 has no preceding character, so it always gets a CR.
      If Index = 0 OrElse txtSourceText.Text.Substring(Index - 1, 1) <> vbCr Then
        ' Insert a carriage return. Mono's Return types a bare line feed, and assigning Text puts
        ' the caret at the start, so the caret is put back where the user was typing.
        Dim Caret As Integer = txtSourceText.SelectionStart
        txtSourceText.Text = txtSourceText.Text.Insert(Index, vbCr)
        txtSourceText.SelectionStart = If(Index < Caret, Caret + 1, Caret)
        Index += 1
      End If
      Index += 1
    End While
  End Sub

  Private Sub tsbDeath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeath.Click, menDeath.Click
    CurrentEntryTypeChange("04")
  End Sub

  Private Sub tsbBurial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbBurial.Click, menBurial.Click
    CurrentEntryTypeChange("05")
  End Sub

  Private Sub tsbProbate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbProbate.Click, menProbate.Click
    CurrentEntryTypeChange("07")
  End Sub

  Private Sub tsbMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMI.Click, menMI.Click
    CurrentEntryTypeChange("08")
  End Sub

  Private Sub menProjectComputerReferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menProjectComputerReferences.Click
    ShowDialogForm(Of frmProjectRemoveComputers)(Nothing, True, True, DialogResult.Ignore)
  End Sub

  Private Sub tsbExpansionSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExpansionSwitch.Click, menShowAdditionalFields.Click
    Dim ProceedWithChange As Boolean
    Dim DataLoss As Boolean
    Dim Birthdata As String
    Dim UserResponse As DialogResult
    Dim ActiveTP As TabPage

    HideTreeView()
    ' Declining the warning leaves BirthPlaceParentSupport and all entered data unchanged.
    ProceedWithChange = True
    ' Check for data that may be lost.
    If BirthPlaceParentSupport Then
      DataLoss = False
      ' The message lists each affected person joined by "and". For example, spouse and father
      ' edits give "...entered for the spouse and the individual's father. Are you sure you want
      ' to do this?"
      Birthdata = "Making this change will lose birth or age information you have already entered for"
      ' Marriage ("03") entries have no spouse birth fields, so they are never counted.
      If CurrentEntryType <> "03" And (ConSpouseAgeBirthDay.HasBeenEdited Or ConSpouseBirthPlace.HasBeenEdited) Then
        Birthdata = Birthdata & " the spouse"
        DataLoss = True
      End If
      If conFatherAgeBirthDay.HasBeenEdited Or conFatherBirthPlace.HasBeenEdited Then
        If DataLoss Then Birthdata = Birthdata & " and"
        Birthdata = Birthdata & " the individual's father"
        DataLoss = True
      End If
      If ConMotherAgeBirthDay.HasBeenEdited Or ConMotherBirthPlace.HasBeenEdited Then
        If DataLoss Then Birthdata = Birthdata & " and"
        Birthdata = Birthdata & " the individual's mother"
        DataLoss = True
      End If
      If ConSpouseFatherAgeBirthDay.HasBeenEdited Or conSpouseFatherBirthPlace.HasBeenEdited Then
        If DataLoss Then Birthdata = Birthdata & " and"
        Birthdata = Birthdata & " the spouse's father"
        DataLoss = True
      End If
      If ConSpouseMotherAgeBirthDay.HasBeenEdited Or conSpouseMotherBirthPlace.HasBeenEdited Then
        If DataLoss Then Birthdata = Birthdata & " and"
        Birthdata = Birthdata & " the spouse's mother"
        DataLoss = True
      End If
      If DataLoss Then
        Birthdata = Birthdata & ". Are you sure you want to do this?"
        UserResponse = ASMessageBox(Birthdata, "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2, Nothing)
        If UserResponse <> Windows.Forms.DialogResult.OK Then ProceedWithChange = False
      End If
    End If
    If ProceedWithChange Then
      ' Clear any birth data regardless - BirthPlaceParentSupport is set afterwards.
      If BirthPlaceParentSupport Then
        ClearParentBirthDateAgePlace()
        ' For marriage there is no data to clear.
        If CurrentEntryType <> "03" Then
          ConSpouseAgeBirthDay.Clear()
          ConSpouseBirthPlace.Clear()
        End If
      End If
      BirthPlaceParentSupport = Not BirthPlaceParentSupport
      ' The new setting is stored straight away so later sessions open with it.
      Opt.SetBooleanValue("BirthPlaceParentSupport", BirthPlaceParentSupport, "00", True, True)
      tsbParentBirthButtonDisplay()
      AutoUpdateAutoText()
      ' Temporarily switch to the residence page to adjust the font.
      ' The new height requirement for all tabs is then resized when the tab arrangement changes.
      ActiveTP = TabMainDetails.SelectedTab
      ' The previously selected tab is remembered so it can be restored after the resize calls.
      TabMainDetails.SelectedTab = TabMainTab

      TabResidence_Resize(Nothing, Nothing)
      TabParents_Resize(Nothing, Nothing)

      ' Switch back to the old tab page.
      TabMainDetails.SelectedTab = ActiveTP
    End If

  End Sub

  Private Sub menView_Click(sender As Object, e As EventArgs) Handles menView.Click
    ' The additional fields option is hidden for entry types "01", "10", "08" and "07".
    If CurrentEntryType = "01" Or CurrentEntryType = "10" Or CurrentEntryType = "08" Or CurrentEntryType = "07" Then
      menShowAdditionalFields.Visible = False
      menShowAdditionalFieldsDivider.Visible = False
    Else
      menShowAdditionalFields.Visible = True
      menShowAdditionalFieldsDivider.Visible = True
      If CurrentEntryType = "04" Or CurrentEntryType = "05" Then
        menShowAdditionalFields.Text = "&Show Parent/Spouse Birth Data"
      Else
        menShowAdditionalFields.Text = "&Show Parent Birth Data"
      End If
      If BirthPlaceParentSupport Then
        menShowAdditionalFields.Checked = True
      Else
        menShowAdditionalFields.Checked = False
      End If
    End If
  End Sub

  Private Sub tsbBirth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbBirth.Click, menBirth.Click
    CurrentEntryTypeChange("06")
  End Sub

  Private Sub lnkTitleLabel_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkTitleLabel.LinkClicked
    ' Currently this control is only visible when documents are being used.
    TitleLong = Not TitleLong
    If TitleLong Then
      lnkTitleLabel.Text = "Long Title:"
      aToolTip.SetToolTip(lnkTitleLabel, "Click to view or edit the Short Title")
      TxtTitle.Text = CurrentLongTitle
    Else
      lnkTitleLabel.Text = "Short Title:"
      aToolTip.SetToolTip(lnkTitleLabel, "Click to view or edit the Long Title")
      TxtTitle.Text = CurrentShortTitle
    End If
  End Sub

  Private Sub TxtTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTitle.TextChanged
    If TitleLong Then
      CurrentLongTitle = TxtTitle.Text
    Else
      CurrentShortTitle = TxtTitle.Text
    End If
  End Sub

  Private Sub GrdCensus_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles GrdCensus.ColumnWidthChanged
    ' For the case of the header size mode, this event is only currently triggered by user resizes to columns.
    AutoUpdateAutoText()
  End Sub

  Private Sub cmdFit_Click(sender As Object, e As EventArgs) Handles cmdFit.Click
    ' Adjust column widths to fit the displayed data.
    If GrdCensus.Columns.Count >= 1 Then
      ' Option value 0 includes header text when fitting. Any other value ignores headers.
      If Opt.GetIntegerValue("ColumnSizeMode", "01") = 0 Then
        ' Accurate, but may resize header columns unnecessarily.
        GrdCensus.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
      Else
        ' Does not take the header text length into account, so the column widths will often need to be manually adjusted using this method.
        GrdCensus.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader)
      End If
      ' Both flags are set only when the grid has at least one column.
      CensusGridAutoSized = True
      FitClicked = True
    End If
  End Sub

  Private Sub chkAuto_CheckedChanged(sender As Object, e As EventArgs) Handles chkAuto.CheckedChanged
    If chkAuto.Checked Then
      ' The Fit button shows only for entry type "01", with RTF mode on and Auto checked.
      If CurrentEntryType = "01" And RTFModeOn Then
        cmdFit.Visible = True
      Else
        cmdFit.Visible = False
      End If
    Else
      cmdFit.Visible = False
    End If
  End Sub

  Private Sub menSourceTemplateEditor_Click(sender As Object, e As EventArgs) Handles menSourceTemplateEditor.Click
    SourceTemplateFormCallingForm = Me
    ShowDialogForm(Of frmSourceTemplateEditor)(Me, True, True, DialogResult.Ignore)
  End Sub

  Private Sub lnkSourceTemplate_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkSourceTemplate.LinkClicked, lnkSourceTemplate2.LinkClicked
    ' Open the source template editor.
    ' First set up the current source so when template entry is exited the correct template for
    ' the currently displayed source can be located.
    ImageViewerVisibleCheckBefore()

    Dim SourceString As strucListbox = DDLSources.SelectedItem

    ' Set before the template dialog opens, so the editor knows which form called it.
    SourceTemplateFormCallingForm = Me
    Dim CallingForm As New frmSourceTemplate With {.StartPosition = FormStartPosition.WindowsDefaultLocation}
    CallingForm.ShowDialog(False, SourceString.Value)
    ImageViewerVisibleCheckAfter()
    CallingForm.Dispose()

    ' Restore the repository link in case it has been changed. (It might need to be restored if an image has been added from AutoSave.ForceClose.)
    DisplayRepository()

    AutoUpdateAutoText()
  End Sub

  Private Sub GrdCensus_ColumnDividerDoubleClick(sender As Object, e As DataGridViewColumnDividerDoubleClickEventArgs) Handles GrdCensus.ColumnDividerDoubleClick
    ' Only left button events
    If e.Button = MouseButtons.Left Then
      ' Autofit the column based on its contents.
      If Opt.GetIntegerValue("ColumnSizeMode", "01") = 0 Then
        ' Accurate, but may resize header columns unnecessarily.
        GrdCensus.AutoResizeColumn(e.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
      Else
        ' Does not take the header text length into account, so this method must be used occasionally.
        GrdCensus.AutoResizeColumn(e.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCellsExceptHeader)
      End If
    End If
    ' Handled is set for every mouse button, so the grid's own divider auto-size never runs. Right
    ' or middle double-clicks therefore do nothing.
    e.Handled = True
  End Sub

  Private Sub menFlags_Click(sender As Object, e As EventArgs) Handles menFlags.Click
    ' Entry type "01" opens the flag editor. Every other type opens flag assignment.
    If CurrentEntryType = "01" Then
      ShowDialogForm(Of frmFlags)(Nothing, True, True, DialogResult.Ignore)
    Else
      ShowDialogForm(Of frmFlagAssignment)(Nothing, True, True, DialogResult.Ignore)
    End If
  End Sub

  Private Sub menFlagBatchAdd_Click(sender As Object, e As EventArgs) Handles menFlagBatchAdd.Click
    ShowDialogForm(Of frmFlagBatch)(Nothing, True, True, DialogResult.Ignore)
  End Sub

  Private Sub menSourceConvert_Click(sender As Object, e As EventArgs) Handles menSourceConvert.Click
    ' Conversion needs an open file. VB also treats an empty path as equal to Nothing, so this
    ' exits for both.
    If CurrentGEDCOMFilePath = Nothing Then Exit Sub
    If ConfirmCloseFileOrChangeEntryType(False, 1) Then
      ' The current entry is cleared and the main screen reset before the dialog opens.
      RetainedSettings.Clear()
      DeleteAllNewRecordsToAdd()
      ' Clear the existing entry.
      ClearAndDisableMainScreenAndEntryVariables(False, True)
      ConRefIDOther.Reference = ""
      ' Enable the main screen.
      EnableMainScreen()
      DisplayCurrentEntryTypePanel()

      ' The flag is true only while the conversion dialog is open.
      InSourceConvertForm = True

      ' The default instance is shown, since the note editor, the grid undo and the rich text menu reach it by name.
      ImageViewerVisibleCheckBefore()
      frmSourceConvert.ShowDialog(Me)
      ImageViewerVisibleCheckAfter()
      frmSourceConvert.Dispose()

      InSourceConvertForm = False

      ' If required, reload the file so that the converted sources are seen afresh.
      If SourceConvertFormReloadRequired Then
        ' The file date is read before the reload and stored after it. CurrentGEDCOMFileChangeDate
        ' ends as that earlier reading, replacing anything set during the reload.
        Dim TempFileDate As Date = GetFileChangeDate(CurrentGEDCOMFilePath)
        ReloadFollowingFileChange(True)
        CurrentGEDCOMFileChangeDate = TempFileDate
      End If
    End If

  End Sub

  Private Sub SpltFamily_SizeChanged(sender As Object, e As EventArgs) Handles SpltFamily.SizeChanged
    ResizeRightPanels()
  End Sub

  Private Sub SpltFamily_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SpltFamily.SplitterMoved
    ResizeRightPanels()
  End Sub

  Private Sub ResizeRightPanels()
    CmdSelectIndividual.Top = SplitIndividual.Panel1.Height - (CmdSelectIndividual.Height + 3)
    cmdTreeView.Top = SplitIndividual.Panel1.Height - (cmdTreeView.Height + 3)
    ' Centres the check box vertically on the button. For example, a 30 pixel button and a 20
    ' pixel check box give an offset of 5.
    ChkFocusIndividual.Top = CmdSelectIndividual.Top + (CmdSelectIndividual.Height - ChkFocusIndividual.Height) / 2
    lnkNameChange.Top = CmdSelectIndividual.Top + ((CmdSelectIndividual.Height - lnkNameChange.Height) / 2)

    Dim LeftOffset As Integer = 4
    Dim RightOffset As Integer = LeftOffset

    PanCensusBMD.Left = LeftOffset
    SetControlSizeToRight(PanCensusBMD, RightOffset)
    PanParents.Left = LeftOffset
    SetControlSizeToRight(PanParents, RightOffset)
    PanSpouses.Left = LeftOffset
    SetControlSizeToRight(PanSpouses, RightOffset)
    PanSiblings.Left = LeftOffset
    SetControlSizeToRight(PanSiblings, RightOffset)
    PanChildren.Left = LeftOffset
    SetControlSizeToRight(PanChildren, RightOffset)
    lstCensusBMDHistory.Left = LeftOffset
    SetControlSizeToRight(lstCensusBMDHistory, RightOffset)
    lstParents.Left = LeftOffset
    SetControlSizeToRight(lstParents, RightOffset)
    lstSpouses.Left = LeftOffset
    SetControlSizeToRight(lstSpouses, RightOffset)
    LstSiblings.Left = LeftOffset
    SetControlSizeToRight(LstSiblings, RightOffset)
    lstChildren.Left = LeftOffset
    SetControlSizeToRight(lstChildren, RightOffset)

    ' The census panel ends 2 pixels above CmdSelectIndividual.
    PanCensusBMD.Height = CmdSelectIndividual.Top - PanCensusBMD.Top - 2
    ' Add in 2 to deal with the case where the census group is the only one visible and its bottom must be within 2 pixels of CmdSelectIndividual.
    SetControlSizeToBottom(PanSiblings, 2)
    SetControlSizeToBottom(PanChildren, 2)

    SetControlSizeToBottom(lstCensusBMDHistory, 0)
    SetControlSizeToBottom(lstParents, 0)
    SetControlSizeToBottom(lstSpouses, 0)
    SetControlSizeToBottom(LstSiblings, 0)
    SetControlSizeToBottom(lstChildren, 0)

    SetControlLocationRightAligned(lnkNameChange, 1)
    ' When the Birth Parent Button is not visible the Add Spouse button can expand till the right margin - alter the left accordingly.
    LnkAddSpouse.Left = lnkNameChange.Left
    lnkAddSibling.Left = lnkNameChange.Left
    LnkAddChild.Left = lnkNameChange.Left
    LnkAddParent.Left = lnkNameChange.Left

    ' Ensure all the controls are visible
    SetControlLocationRightAligned(txtFindID, 2)
    ' lblFindID follows txtFindID, and txtFindName stretches up to it, so txtFindID is placed
    ' first.
    lblFindID.Left = txtFindID.Left
    SetControlSizeToRightBeforeOtherControl(txtFindName, txtFindID, 2)
    SetControlSizeToRight(labIndNameTitleFont, 2)

  End Sub

  Private Sub SpltSourceTextNote_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SpltSourceTextNote.SplitterMoved
    ResizeSourceNotePanels()
  End Sub

  Private Sub SpltSourceTextNote_SizeChanged(sender As Object, e As EventArgs) Handles SpltSourceTextNote.SizeChanged
    ResizeSourceNotePanels()
  End Sub

  Private Sub ResizeSourceNotePanels()
    SetControlLocationToRightOfOtherControl(rtfSource, CmdAutoText, 2)
    rtfNote.Left = rtfSource.Left

    ' The plain text boxes take the same bounds as the RTF boxes, so either can be shown in the
    ' same place.
    txtSourceText.Left = rtfSource.Left
    txtSourceNote.Left = rtfSource.Left

    ' Width is the panel width minus the left offset and the splitter width.
    rtfSource.Width = SpltSourceTextNote.Panel1.Width - rtfSource.Left - SpltSourceTextNote.SplitterWidth
    rtfSource.Height = SpltSourceTextNote.Panel1.Height - SpltSourceTextNote.SplitterWidth
    rtfNote.Width = SpltSourceTextNote.Panel2.Width - rtfNote.Left - SpltSourceTextNote.SplitterWidth
    rtfNote.Height = SpltSourceTextNote.Panel2.Height - SpltSourceTextNote.SplitterWidth

    txtSourceNote.Width = rtfNote.Width
    txtSourceNote.Height = rtfNote.Height
    txtSourceText.Width = rtfSource.Width
    txtSourceText.Height = rtfSource.Height

    cmdFit.Top = SpltSourceTextNote.Panel1.Height - (cmdFit.Height + 5)
  End Sub

  Private Sub tsbAddJustNameRow_Click(sender As Object, e As EventArgs) Handles tsbAddJustNameRow.Click, menAddNewRow.Click
    HideTreeView()
    If CurrentEntryType = "01" Then
      ' When the first row is added, CensusKeyPerson is reset below. Later rows leave it
      ' unchanged.
      SelectIndividualCensus(-1, CurrentCensus)
      ' This automatically sets CensusKeyPerson to zero when the first row is added.
      ' When additional rows are added to a populated census CensusKeyPerson stays the same.
      If GrdCensus.RowCount = 1 Then
        CensusKeyPerson = 0
        UpdateSourceTitleDecision()
      End If
    Else
      ' Non-census entry types add the row through conProbateMI instead of the census grid.
      conProbateMI.AddIndividual(-10)
    End If
  End Sub

  Private Sub tsbCensusFillDown_Click(sender As Object, e As EventArgs) Handles tsbCensusFillDown.Click, menCensusFillDown.Click
    ' Fill-down is enabled if the user has selected 2 or more vertical cells in a single column,
    ' or a rectangle of cells in 1 or more columns.

    ' Fill from the first down to the last selected cell the content of the first selected cell.

    If GrdCensus Is Nothing OrElse GrdCensus.Rows.Count <= 1 OrElse GrdCensus.SelectedCells.Count < 2 Then Exit Sub
    HideTreeView()

    ' These start values sit outside the grid, so the first selected cell replaces all four
    ' bounds.
    Dim FirstRow As Integer = GrdCensus.RowCount + 1
    Dim LastRow As Integer = -1
    Dim FirstColumn As Integer = GrdCensus.ColumnCount + 1
    Dim LastColumn As Integer = -1

    For Each Cell As DataGridViewCell In GrdCensus.SelectedCells
      ' A single read-only cell in the selection cancels the whole fill.
      If Cell.ReadOnly Then Exit Sub
      If Cell.RowIndex < FirstRow Then FirstRow = Cell.RowIndex
      If Cell.RowIndex > LastRow Then LastRow = Cell.RowIndex
      If Cell.ColumnIndex < FirstColumn Then FirstColumn = Cell.ColumnIndex
      If Cell.ColumnIndex > LastColumn Then LastColumn = Cell.ColumnIndex
    Next

    ' By now we know that all selected cells can be edited.
    ' Now insure that We have 2 or more rows, and that LastRow, FirstRow bound a rectangle of selected cells.

    If LastRow <= FirstRow OrElse (LastRow - FirstRow + 1) * (LastColumn - FirstColumn + 1) <> GrdCensus.SelectedCells.Count Then Exit Sub
    ' Clearing CurrentCell ends edit mode before any values are written, so an open edit does not
    ' overwrite the filled value afterwards.
    If GrdCensus.CurrentCell IsNot Nothing AndAlso GrdCensus.IsCurrentCellInEditMode Then GrdCensus.CurrentCell = Nothing

    For ColumnIndex = FirstColumn To LastColumn
      ' Each column is filled from its own first selected row.
      Dim Cellcontent As String = GrdCensus.Rows(FirstRow).Cells(ColumnIndex).Value
      For RowIndex = FirstRow + 1 To LastRow
        GrdCensus.Rows(RowIndex).Cells(ColumnIndex).Value = Cellcontent
      Next
    Next
    AutoUpdateAutoText()
  End Sub

  Private Sub menYouTube_Click(sender As Object, e As EventArgs) Handles menYouTube.Click
    OpenAddress("https://videos.example/channel/tutorials")
  End Sub

  Private Sub ChkFocusIndividual_Click(sender As Object, e As EventArgs) Handles ChkFocusIndividual.Click
    ' Only checking the box sets FocusIndividual, and only when an individual is selected (not
    ' -1). Unchecking leaves FocusIndividual as it was.
    If ChkFocusIndividual.Checked And (SelectedIndividual <> -1) Then
      FocusIndividual = SelectedIndividual
    End If
  End Sub

  Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize, Me.FontChanged
    ' Save the window state to open the next window at the same state.
    ' When minimising the window is sent a 'Restore' - so minimise is ignored.
    If Me.WindowState = FormWindowState.Minimized Then Exit Sub
    ' MainFormState only ever holds Normal or Maximized.
    MainFormState = Me.WindowState
  End Sub

  Private Sub txtSourceNote_TextChanged(sender As Object, e As EventArgs) Handles txtSourceNote.TextChanged
    ' Ensure that each carriage Return in the text is not simply a line feed - this is only necessary if RTF mode has been manually disabled.
    ' It avoids situations where, on SaveEditing, an outdated version of the text may be compared with the displayed version.
    ' This can result in spurious questions on whether to save the source text.
    ' This is a very low probability occurrence, and only matters/occurs when RTF mode is off.
    Dim Index As Integer = 0
    ' Same line-feed normalisation as txtSourceText. Assigning Text re-enters this handler.
    While Index <= txtSourceNote.Text.Length
      Index = txtSourceNote.Text.IndexOf(ControlChars.Lf, Index)
      If Index = -1 Then Exit While
      If Index = 0 OrElse txtSourceNote.Text.Substring(Index - 1, 1) <> vbCr Then
        ' Insert a carriage return.
        txtSourceNote.Text = txtSourceNote.Text.Insert(Index, vbCr)
        Index += 1
      End If
      Index += 1
    End While
  End Sub

  Private Sub cmdFilter_Click(sender As Object, e As EventArgs) Handles cmdFilter.Click
    ' GetCurrentSourceType implicitly validates the selection.
    Dim SourceType As String = GetCurrentSourceType(ddlEditSourceType)

    ' "-1" means the source type selection is not valid, so the list is left as it was.
    If SourceType = "-1" Then Exit Sub

    AddSourcesToComboBox(ddlEditSourceList, GL, SourceType, False)

    ' Index 0 is the leading line. Exactly two items means one match, which is selected directly.
    If ddlEditSourceList.Items.Count = 2 Then
      ddlEditSourceList.SelectedIndex = 1
    Else
      ' More than one entry match the current selected filter - so select the calling line.
      ddlEditSourceList.SelectedIndex = 0
    End If

    ddlEditSourceList.Enabled = True
  End Sub

  Private Sub txtEditFilter_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditFilter.KeyDown
    ' Enter only runs the filter when the button is enabled. SuppressKeyPress stops the key from
    ' also reaching the text box.
    If e.KeyCode = Keys.Enter And cmdFilter.Enabled = True Then
      cmdFilter_Click(Nothing, Nothing)
      e.SuppressKeyPress = True
    End If
  End Sub

End Class
