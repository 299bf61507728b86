Imports System.Resources
Imports System.IO
Imports System.Security.Cryptography

Partial Public Class frmMain
  Inherits Form

  ''' <summary>
  ''' Returns True when every referenced existing individual and family is still in the file,
  ''' including when there are no new records. Stops and returns False at the first missing one,
  ''' after telling the user.
  ''' </summary>
  Private Function CheckUnlinkedRecordsExist() As Boolean
    'Note: called when the file is reloaded Before any new records have been created

    CheckUnlinkedRecordsExist = True

    For Each NewRecord In NewRecordsToAdd

      Dim IndividualID As Long = -1 : Dim FamilyID As Long = -1

      Select Case NewRecord.RecordType
        Case strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD
          ' IDs beginning with "X" are not looked up in the file, so only the numeric IDs below
          ' are checked.
          If Strings.Left(NewRecord.OriginalValue, 1) <> "X" Then IndividualID = Val(NewRecord.OriginalValue)
          If Strings.Left(NewRecord.OriginalSecondValue, 1) <> "X" Then FamilyID = Val(NewRecord.OriginalSecondValue)
        ' The order here is the reverse of RecFamilyHUSBWIFECHILD: the family comes first and the
        ' individual second.
        Case strucNewRecordsToAdd.EnumRecordType.RecIndividualFamSorC
          If Strings.Left(NewRecord.OriginalValue, 1) <> "X" Then FamilyID = Val(NewRecord.OriginalValue)
          If Strings.Left(NewRecord.OriginalSecondValue, 1) <> "X" Then IndividualID = Val(NewRecord.OriginalSecondValue)
        Case strucNewRecordsToAdd.EnumRecordType.RecIndividualGender
          If Strings.Left(NewRecord.OriginalValue, 1) <> "X" Then IndividualID = Val(NewRecord.OriginalValue)
        Case strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange
          If Strings.Left(NewRecord.OriginalValue, 1) <> "X" Then IndividualID = Val(NewRecord.OriginalValue)
      End Select

      If IndividualID <> -1 AndAlso GL.FindNodeByID(IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) Is Nothing Then
        If NewRecord.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange Then
          ASMessageBox("Following the reload an individual with ID " & Trim(Str(IndividualID)) & " is no longer in the file. Therefore the name change previously specified can not be made.", "Ancestral Sources",
                       MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        Else
          ASMessageBox("Following the reload an individual with ID " & Trim(Str(IndividualID)) & " is no longer in the file. As at least one new individual added has links to this person, as a precaution any new individuals added in this session will be removed.", "Ancestral Sources",
                       MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        End If
        Return False
      End If

      If FamilyID <> -1 AndAlso GL.FindNodeByID(FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily) Is Nothing Then
        ASMessageBox("Following the reload a family with ID " & Trim(Str(FamilyID)) & " is no longer in the file. As at least one new individual added has links to this family, as a precaution any new individuals added in this session will be removed.", "Ancestral Sources",
                 MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        Return False
      End If

    Next

  End Function

  Private Sub txtFindName_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFindName.KeyUp

  End Sub

  Private Sub txtFindID_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFindID.KeyUp
    Dim l As Long

    If Len(txtFindID.Text) > 0 Then
      l = ListboxFindID(lstAllIndividuals, Val(txtFindID.Text))
      If l = -1 Then
        ' Going through index 0 and then to -1 clears the selection through the
        ' SelectedIndexChanged handler. Setting index 0 requires a non-empty list.
        lstAllIndividuals.SelectedIndex = 0
        lstAllIndividuals.SelectedIndex = -1
      Else
        SmoothSelectAllIndividuals(l)
      End If
    ElseIf FocusIndividual <> -1 Then
      'display the currently selected person
      lstAllIndividuals.SelectedIndex = ListboxFindValue(lstAllIndividuals, FocusIndividual)
    Else
      lstAllIndividuals.SelectedIndex = 0
      lstAllIndividuals.SelectedIndex = -1
    End If
  End Sub

  ''' <summary>
  ''' Index 0 is selected while display is suppressed, so nobody is shown. Only the change to -1
  ''' reaches the handler, which then calls ClearSelectedIndividual(False). The list must hold at
  ''' least one entry here.
  ''' </summary>
  Private Sub ResetlstAllIndividuals() 'used when clicking on close
    LstBoxDisplayOnly = True
    lstAllIndividuals.SelectedIndex = 0
    LstBoxDisplayOnly = False
    lstAllIndividuals.SelectedIndex = -1
  End Sub

  ''' <summary>
  ''' The first selection happens while LstBoxDisplayOnly is True, so only the final one at index i
  ''' redisplays the person. For example, with 100 entries and i = 20, index 29 is selected first
  ''' and then 20. With i = 95, 90 is not greater than 95, so index 99 is selected first. The last
  ''' index itself is selected only once, as a repeat of the same index raises no change.
  ''' </summary>
  Public Sub SmoothSelectAllIndividuals(ByVal i As Long)
    'When a key is pressed we change the selected index. 
    'This function does it smoothly in that it first changes
    'the selected index 10 entries later and then back to the required one
    'in other words the listbox will scroll slowly down to the required one, rather
    'than superfast very fast right away.

    LstBoxDisplayOnly = True
    If lstAllIndividuals.Items.Count - 10 > i Then
      lstAllIndividuals.SelectedIndex = i + 9
    ElseIf lstAllIndividuals.Items.Count - 1 > i Then
      lstAllIndividuals.SelectedIndex = lstAllIndividuals.Items.Count - 1
    End If

    LstBoxDisplayOnly = False
    lstAllIndividuals.SelectedIndex = i
  End Sub

  Private Sub ValidationDigitsOnly(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFindID.KeyPress
    ' Control characters are allowed so that Backspace and similar keys still work.
    If Char.IsDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then
      e.Handled = True
    End If
  End Sub

  Private Sub lstAllIndividuals_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAllIndividuals.SelectedIndexChanged
    'Selects and displays the individual according to their individual reference via the ListBox
    Dim LBEntry As strucListbox

    If LstBoxDisplayOnly = True Then Exit Sub

    If lstAllIndividuals.SelectedIndex > -1 Then

      LBEntry = lstAllIndividuals.SelectedItem

      With LBEntry
        'following pages only want certain parts displayed, hence we call only the required routines
        IndividualDisplayGeneralInformation(.Value)
        IndividualDisplayChildren(.Value)
        IndividualDisplaySpouses(.Value)
        IndividualDisplayParents(.Value)
        IndividualDisplaySiblings(.Value)

        ' Entry type "01" shows census history, and every other type shows vital-record history.
        If CurrentEntryType = "01" Then
          IndividualDisplayCensusHistory(.Value)
        Else
          IndividualDisplayVitalRecordHistory(.Value)
        End If
      End With

      ' This is done here so the button is enabled again when sources are being linked to fields.
      If CmdSelectIndividual.Enabled = False Then EnableDisableSelectIndividualButton() 'do here as in case of link sources to fields

      ' The tree view needs children or spouses, so this must run after the lists above are filled
      ' and after the button state is updated.
      If (lstChildren.Items.Count > 0 Or lstSpouses.Items.Count > 0) And CmdSelectIndividual.Enabled = True Then
        cmdTreeView.Enabled = True
      Else
        cmdTreeView.Enabled = False
      End If
    Else
      ClearSelectedIndividual(False)
    End If
  End Sub

  Private Sub LstIndividualListBoxes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSpouses.SelectedIndexChanged, lstParents.SelectedIndexChanged,
                                                                                                    lstChildren.SelectedIndexChanged, LstSiblings.SelectedIndexChanged
    'Selects and displays the individual according to their individual reference via the ListBox
    Dim LBEntry As strucListbox

    If LstBoxDisplayOnly = True Then Exit Sub

    If sender.SelectedIndex > -1 Then

      LBEntry = sender.selecteditem
      ' Moving the main list to this person fires its handler, which redisplays everyone and
      ' refills this family list.
      lstAllIndividuals.SelectedIndex = ListboxFindValue(lstAllIndividuals, LBEntry.Value)

    End If

  End Sub

  Private Sub LstIndividualListBoxes_DoubleClick(sender As Object, e As EventArgs) Handles lstAllIndividuals.DoubleClick, lstSpouses.DoubleClick, lstParents.DoubleClick,
                                                                                           lstChildren.DoubleClick, LstSiblings.DoubleClick
    If CmdSelectIndividual.Enabled = True Then CmdSelectIndividual_Click(sender, e)
  End Sub

  Private Sub IndividualDisplayGeneralInformation(ByVal CurrentIndividualID As Long)
    Try
      Dim Facts As List(Of clsGEDCOMTree.Factstruc)
      Dim Fact As clsGEDCOMTree.Factstruc
      Dim TheDate As String
      Dim ThePlace As String

      'PERSONAL DETAILS
      '****************

      'Name
      labIndNameTitleFont.Text = GL.NameForenamesSurnameID(CurrentIndividualID, OptCustomID, "")

      'Births
      Facts = GL.GetFactsForIndividual(CurrentIndividualID, "BIRT")
      Fact.Place = Nothing
      TheDate = ""

      If Not Facts Is Nothing AndAlso Facts.Count > 0 Then
        Fact.FactDate = ""
        If Facts.Count > 0 Then

          ' Picks the first non-rejected birth fact, then replaces it with a preferred one if
          ' found, and stops there. A kept fact with an empty date is also replaced by the next
          ' non-rejected fact. If every fact is rejected, the date stays empty.
          For Each aFact In Facts
            If Not aFact.Rejected And (Fact.FactDate = "" Or aFact.Preferred = True) Then
              Fact = aFact
              If Fact.Preferred = True Then Exit For
            End If
          Next
        End If
        TheDate = ReturnDateDescriptionFromGEDCOMDate(Fact.FactDate)
        ThePlace = IIf(Not Fact.Place Is Nothing And Fact.Place <> "", " in " & Fact.Place, "")
        ' Labels treat a single "&" as a mnemonic marker, so it is doubled to show literally.
        ' lstToolTips_MouseMove undoes this before measuring.
        ThePlace = ThePlace.Replace("&", "&&")
        labIndBirthDate.Text = TheDate & ThePlace
      Else
        labIndBirthDate.Text = ""
      End If

      Facts = GL.GetFactsForIndividual(CurrentIndividualID, "DEAT")
      'Deaths
      If Not Facts Is Nothing AndAlso Facts.Count > 0 Then
        ' Only the first death fact is used, whatever its Rejected or Preferred flags.
        Fact = Facts.Item(0)
        TheDate = ReturnDateDescriptionFromGEDCOMDate(Fact.FactDate)
        ThePlace = IIf(Not Fact.Place Is Nothing And Fact.Place <> "", " in " & Fact.Place, "")
        ThePlace = ThePlace.Replace("&", "&&")
        LabIndDeathDate.Text = TheDate & ThePlace
      Else
        LabIndDeathDate.Text = ""
      End If
      SelectedIndividual = CurrentIndividualID

      ' Focus is ticked when this person is the focus individual, or when there is no focus and
      ' the entry type is "01", "04" or "05".
      If (FocusIndividual = SelectedIndividual Or (FocusIndividual = -1 And (CurrentEntryType = "01" Or CurrentEntryType = "04" Or CurrentEntryType = "05"))) Then
        'i.e. if we search for a new person, if we enter from list of individuals, if we start by choosing a census record
        'or if we start from the tree or relationship mapping form we auto focus on the selected individual
        ChkFocusIndividual.Checked = True
      Else
        ChkFocusIndividual.Checked = False
      End If
      LabIndBirthTitle.Visible = True
      LabIndDeathTitle.Visible = True

    Catch ex As Exception
    End Try
  End Sub

  Private Sub IndividualDisplayChildren(ByVal CurrentIndividualID As Long)
    Dim Qlist As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc)

    lstChildren.Items.Clear()

    Qlist = GL.GetIndividualsChildren(CurrentIndividualID)

    For Each aChild In Qlist
      AddIndividualToListbox(lstChildren, aChild.IndividualID, OptIDOnly, GL, OptDateAndID, OptCustomID)
    Next

  End Sub

  Private Sub IndividualDisplaySpouses(ByVal CurrentIndividualID As Long)
    Dim Qlist As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc)

    lstSpouses.Items.Clear()

    Qlist = GL.GetIndividualsSpouses(CurrentIndividualID)

    For Each aSpouse In Qlist
      'don't remember why we test for "-1" but assume somebody found a problem and this fixed it
      If aSpouse.IndividualID <> -1 Then AddIndividualToListbox(lstSpouses, aSpouse.IndividualID, OptIDOnly, GL, OptDateAndID, OptCustomID)
    Next

  End Sub

  Private Sub IndividualDisplayParents(ByVal CurrentIndividualID As Long)
    Dim Qlist As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc)

    lstParents.Items.Clear()

    Qlist = GL.GetIndividualsParents(CurrentIndividualID)

    For Each aParent In Qlist
      ' Parent entries with ID -1 are not listed.
      If aParent.IndividualID <> -1 Then AddIndividualToListbox(lstParents, aParent.IndividualID, OptIDOnly, GL, OptDateAndID, OptCustomID)
    Next

  End Sub

  Private Sub IndividualDisplaySiblings(ByVal CurrentIndividualID As Long)
    Dim Qlist As List(Of Long)

    LstSiblings.Items.Clear()

    Qlist = GL.GetIndividualsSiblings(CurrentIndividualID)

    For Each aSibling In Qlist
      AddIndividualToListbox(LstSiblings, aSibling, OptIDOnly, GL, OptDateAndID, OptCustomID)
    Next
  End Sub

  Private Sub lstToolTips_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstAllIndividuals.MouseMove, lstSpouses.MouseMove,
    lstParents.MouseMove, lstChildren.MouseMove, LstSiblings.MouseMove, lstCensusBMDHistory.MouseMove, labIndNameTitleFont.MouseMove, labIndBirthDate.MouseMove, LabIndDeathDate.MouseMove
    Dim index As Integer
    Dim g As Graphics

    Try
      ' MouseMove can fire with the pointer unchanged, so the tooltip is only reset when the
      ' position actually moves.
      If Not PrevMousePosition.Equals(e.Location) Then

        Dim P As New Point(e.X, e.Y)

        If TypeOf sender Is ListBox Then
          index = sender.IndexFromPoint(P)
        Else
          ' Controls that are not list boxes have a single text, so any non-negative index lets
          ' them through to the width test.
          index = 1
        End If

        ' IndexFromPoint gives -1 below the last item, and then the tooltip is left as it was.
        If index > -1 Then
          Dim v As String
          If TypeOf sender Is ListBox Then
            v = sender.Items(index).ToString
          Else
            v = sender.text.Replace("&&", "&")
          End If

          g = sender.CreateGraphics
          ' A tooltip is shown only when the text is wider than the control and would therefore be
          ' cut off.
          If g.MeasureString(v, sender.Font).Width > sender.ClientRectangle.Width Then
            aToolTip.SetToolTip(sender, v)
          Else
            aToolTip.SetToolTip(sender, "")
          End If
          g.Dispose()
        End If
        PrevMousePosition = e.Location
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ddlRecordType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlRecordType.SelectedIndexChanged
    Dim UserResponse As DialogResult
    Dim Country As String

    ' Restoring the old index on Cancel re-enters this handler. Because Prev still equals the
    ' restored index, that nested call does nothing, so this guard keeps the prompt from showing
    ' twice.
    If PrevDDLRecordTypeIndex <> ddlRecordType.SelectedIndex Then
      If CurrentCensus IsNot Nothing AndAlso GrdCensus IsNot Nothing AndAlso PrevDDLRecordTypeIndex <> -1 Then
        UserResponse = DialogResult.OK
        If GrdCensus.RowCount > 0 Then
          UserResponse = ASMessageBox("Are you sure you want to change the census record type? Doing so will cause the individuals in the census table to be cleared", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question,
                                      MessageBoxDefaultButton.Button2, Nothing)
        End If
        If UserResponse = DialogResult.Cancel Then
          'No therefore restore the form
          ddlRecordType.SelectedIndex = PrevDDLRecordTypeIndex
          Exit Sub
        Else
          'Reset the display
          GrdCensus.Rows.Clear()
          GrdCensus.Columns.Clear()
          CensusIndividuals.Clear()
          CurrentCensus = Nothing
          FocusIndividual = -1
          ChkFocusIndividual.Checked = True
          EnableDisableSelectIndividualButton()
        End If
      End If

      DDLCensusCountries.Items.Clear()
      DDLCensusYear.Items.Clear()
      txtcensusdate.Text = ""
      ErrEntryDate.SetError(txtcensusdate, "")
      If ddlRecordType.SelectedIndex <> -1 Then
        For Each Country In CensusSettings.AllCountries(ddlRecordType.SelectedItem)
          DDLCensusCountries.Items.Add(Country)
        Next
        UpdateSourceTitleDecision()
        AutoUpdateAutoText()
      End If

      ' Clearing the previous country and year makes the cascaded country and year changes count
      ' as fresh picks. They then skip their own "clear the table" prompt, since this handler has
      ' already asked or cleared.
      PrevDDLRecordTypeIndex = ddlRecordType.SelectedIndex
      PrevDDLCountryIndex = -1
      PrevDDLCensusYear = ""

      ' With a single country it is selected automatically, which runs the country handler and
      ' fills the years.
      If DDLCensusCountries.Items.Count = 1 Then DDLCensusCountries.SelectedIndex = 0
    End If

  End Sub

  Private Sub DDLCensusCountries_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DDLCensusCountries.SelectedIndexChanged
    Dim UserResponse As DialogResult
    Dim Country As String

    If PrevDDLCountryIndex <> DDLCensusCountries.SelectedIndex Then
      If CurrentCensus IsNot Nothing AndAlso GrdCensus IsNot Nothing AndAlso PrevDDLCountryIndex <> -1 Then
        UserResponse = DialogResult.OK
        If GrdCensus.RowCount > 0 Then
          UserResponse = ASMessageBox("Are you sure you want to change the census country? Doing so will cause the individuals in the census table to be cleared", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question,
                             MessageBoxDefaultButton.Button2, Nothing)
        End If
        If UserResponse = DialogResult.Cancel Then
          'No therefore restore the display
          DDLCensusCountries.SelectedIndex = PrevDDLCountryIndex
          Exit Sub
        Else
          GrdCensus.Rows.Clear()
          GrdCensus.Columns.Clear()
          CensusIndividuals.Clear()
          CurrentCensus = Nothing
          FocusIndividual = -1
          ChkFocusIndividual.Checked = True
          EnableDisableSelectIndividualButton()
        End If
      End If

      DDLCensusYear.Items.Clear()
      txtcensusdate.Text = ""
      ErrEntryDate.SetError(txtcensusdate, "")
      If DDLCensusCountries.SelectedIndex <> -1 Then
        ' Years depend on both the country and the record type, so the record type must already be
        ' selected.
        For Each Country In CensusSettings.AllYearsForCountryAndRecordType(DDLCensusCountries.SelectedItem, ddlRecordType.SelectedItem)
          DDLCensusYear.Items.Add(Country)
        Next

        UpdateSourceTitleDecision()
        AutoUpdateAutoText()

      End If
      If CmdSelectIndividual.Enabled Then EnableDisableSelectIndividualButton()

      PrevDDLCountryIndex = DDLCensusCountries.SelectedIndex
      PrevDDLCensusYear = ""

      ' The year is auto-picked only when there is one choice and nothing is selected yet, so an
      ' existing selection is kept.
      If DDLCensusYear.Items.Count = 1 And DDLCensusYear.SelectedIndex = -1 Then DDLCensusYear.SelectedIndex = 0
    End If
  End Sub

  Public Sub DDLCensusYear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DDLCensusYear.SelectedIndexChanged
    Dim UserResponse As DialogResult
    Dim CensusYear As String

    If DDLCensusYear.SelectedIndex <> -1 Then
      If (PrevDDLCensusYear <> DDLCensusYear.SelectedItem.ToString) Or (txtcensusdate.Text = "") Then

        '20.1.21 Question asking if we want to change wrongly occured when this was reselected i.e. when the user selected a new
        'census and then decided not to enter it, rather he wanted to return to an already entered one, hence we cannot just
        'test if the dropdown text was different to the previous one but must test against this dropdown with a combined dropdown.
        'Hence add test with (txtCensusDate.Text = "")
        'Note, combinding the tests without knowing will just completely ignore the real test of a new selected record.

        If Not (CurrentCensus Is Nothing) Then
          If GrdCensus IsNot Nothing Then
            If GrdCensus.RowCount > 0 Then
              ' A blank previous year means the record type or country has just changed and the
              ' table is already dealt with, so no second confirmation is asked.
              If Not (PrevDDLCensusYear = "") Then
                UserResponse = ASMessageBox("Are you sure you want to change the census year? Doing so will cause the individuals in the census table to be cleared", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question,
                                            MessageBoxDefaultButton.Button2, Nothing)
                If UserResponse = DialogResult.Cancel Then 'option to do nothing rather than create new Census Year
                  DDLCensusYear.SelectedItem = PrevDDLCensusYear
                  Exit Sub
                Else
                  'Reset the display
                  GrdCensus.Rows.Clear()
                  GrdCensus.Columns.Clear()
                  CensusIndividuals.Clear()
                  CurrentCensus = Nothing
                  EnableDisableSelectIndividualButton()
                  FocusIndividual = -1
                  ChkFocusIndividual.Checked = True
                End If
              End If
            End If
          End If
          ' Columns are cleared whenever a census was loaded, even if the user was not asked, so
          ' the grid is rebuilt for the new census.
          GrdCensus.Columns.Clear()
        End If

        CensusYear = DDLCensusYear.SelectedItem
        ' FindCensus is given 0 for entries without a year.
        If CensusYear = "n/a" Then CensusYear = 0
        CurrentCensus = CensusSettings.FindCensus(ddlRecordType.SelectedItem, DDLCensusCountries.SelectedItem, CensusYear)

        If Not (CurrentCensus Is Nothing) Then

          ' An empty census date is flagged and given focus so the user enters one.
          If CurrentCensus.CensusDate = "" Then
            txtcensusdate.Text = ""
            ErrEntryDate.SetError(txtcensusdate, "Invalid date")
            txtcensusdate.Focus()
          Else
            txtcensusdate.Text = CurrentCensus.CensusDate
            ErrEntryDate.SetError(txtcensusdate, "")
          End If

          ' The grid is only rebuilt when it has no rows, so individuals already entered are kept.
          If CurrentCensus Is Nothing OrElse GrdCensus Is Nothing OrElse GrdCensus.RowCount <= 0 Then
            DisplayCensusGrid(CurrentCensus)

            'Note: Unless deteted we only set the default reference when retain details is not ticked. If retain details ticked we setup precisely as is
            If Not (RetainedSettings.RetainSettings) Or (RetainedSettings.RetainSettings And RetainedSettings.RefID = "") Then
              'repopulate the reference, the add/edit individual with be provided with data
              If CBool(Opt.GetBooleanValue("AutoReference", "01")) = True Then ConRefIDOther.Reference = CurrentCensus.Reference
            Else
              ' A retained reference is applied once and then used up, so the next census change
              ' falls back to the default reference.
              RetainedSettings.RefID = ""
            End If
          End If

          UpdateSourceTitleDecision()
          AutoUpdateAutoText()

          ' The chosen type and country become the defaults for the next session.
          Opt.SetStringValue("DefaultCensusRecordType", ddlRecordType.SelectedItem, "00", True, True)
          Opt.SetStringValue("DefaultCountry", DDLCensusCountries.SelectedItem, "00", True, True)

          DDLCensusYear.Enabled = True
        End If

      End If
    End If

    If Not CmdSelectIndividual.Enabled Then EnableDisableSelectIndividualButton() 'doing this here is important in the event of linking sources to fields

    PrevDDLCensusYear = DDLCensusYear.SelectedItem

  End Sub

  Private Sub txtcensusdate_LostFocus(sender As Object, e As EventArgs) Handles txtcensusdate.LostFocus
    ' This guard stops a nested run while the text, the error icon and the auto text are being
    ' updated below.
    If InLostFocusTxtCensusDate = True Then Exit Sub
    InLostFocusTxtCensusDate = True

    ' An invalid date keeps the typed text and leaves CurrentCensus.CensusDate unchanged.
    If TryNormaliseToStandardGEDCOMDate(txtcensusdate.Text, False) = False Then
      'invalid date
      ErrEntryDate.SetError(txtcensusdate, "Invalid date")
    Else
      ErrEntryDate.SetError(txtcensusdate, "")
      txtcensusdate.Text = NormaliseToStandardGEDCOMDate(txtcensusdate.Text)
      ' The loaded census keeps the normalised date, not the typed form.
      If CurrentCensus IsNot Nothing Then CurrentCensus.CensusDate = txtcensusdate.Text
    End If
    AutoUpdateAutoText()
    InLostFocusTxtCensusDate = False
  End Sub

End Class
