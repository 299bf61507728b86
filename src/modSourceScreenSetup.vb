Module modSourceScreenSetup

  ''' <summary>
  ''' Builds the baptism screen. The child's name, parents, parents' occupations and age sit on
  ''' TabMainTab, and residences and birth places are gathered on TabResidence. The TabParents page
  ''' is taken out of the tab control entirely, so nothing left on it can be reached while this
  ''' screen is up.
  ''' </summary>
  Public Sub SetupBaptismScreen()

    ' Reset to a single value because SetupMarriageScreen turns AllowRange on for this same
    ' control instance, and the setting would otherwise carry over into a baptism entry.
    frmMain.ConIndividualAgeBirthDay.AllowRange = False

    'Main Screen Setup
    If frmMain.PanBMDMain.Controls.Contains(frmMain.PanSource) = False Then frmMain.PanBMDMain.Controls.Add(frmMain.PanSource)
    ' Every setup routine in this module starts by calling SourceListDisplay(False) and enabling
    ' CmdAutoText, whatever screen was showing before.
    frmMain.SourceListDisplay(False)
    frmMain.CmdAutoText.Enabled = True
    ' Each Contains test guards an Add. A WinForms control has a single parent, so Add takes the
    ' control away from whichever panel or tab page the previous screen put it on. The test skips
    ' the call when the control is already in place.
    If frmMain.PanBMDMain.Controls.Contains(frmMain.PanImages) = False Then frmMain.PanBMDMain.Controls.Add(frmMain.PanImages)
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConPlaceAddress) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConPlaceAddress)
    ' The reference IDs control lives on TabReference on all five PanBMDMain screens, but the
    ' probate/MI routine moves it onto PanProbateMIMain, so it has to be brought back here.
    If frmMain.TabReference.Controls.Contains(frmMain.ConRefIDOther) = False Then frmMain.TabReference.Controls.Add(frmMain.ConRefIDOther)

    ' The caption is set only when the control is actually moved onto TabMainTab. Coming from the
    ' marriage screen, these four controls sit on TabParents with wording such as "Ind. Father:"
    ' and are moved back here with the plain wording. A control already on TabMainTab keeps
    ' whatever caption it had.
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConFatherNameID) = False Then
      frmMain.TabMainTab.Controls.Add(frmMain.ConFatherNameID)
      frmMain.ConFatherNameID.IndividualCaption = "Father:"
    End If
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConMotherNameID) = False Then
      frmMain.TabMainTab.Controls.Add(frmMain.ConMotherNameID)
      frmMain.ConMotherNameID.IndividualCaption = "Mother:"
    End If
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConFatherOccupation) = False Then
      frmMain.TabMainTab.Controls.Add(frmMain.ConFatherOccupation)
      frmMain.ConFatherOccupation.OccupationCaption = "Father's Occupation:"
    End If
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConMotherOccupation) = False Then
      frmMain.TabMainTab.Controls.Add(frmMain.ConMotherOccupation)
      frmMain.ConMotherOccupation.OccupationCaption = "Mother's Occupation:"
    End If
    ' On this screen the individual's age/birthday field sits on the main tab next to the parents.
    ' The marriage screen moves it to TabResidence.
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConIndividualAgeBirthDay) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConIndividualAgeBirthDay)
    ' Residence and birth-place fields, including the parents' ones, are collected on
    ' TabResidence. After the death or burial screen, several of them are pulled back from
    ' TabParents here.
    If frmMain.TabResidence.Controls.Contains(frmMain.ConIndividualBirthPlace) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConIndividualBirthPlace)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConIndividualResidence) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConIndividualResidence)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConFatherResidence) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConFatherResidence)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConMotherResidence) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConMotherResidence)
    If frmMain.TabResidence.Controls.Contains(frmMain.conFatherBirthPlace) = False Then frmMain.TabResidence.Controls.Add(frmMain.conFatherBirthPlace)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConMotherBirthPlace) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConMotherBirthPlace)
    If frmMain.TabResidence.Controls.Contains(frmMain.conFatherAgeBirthDay) = False Then frmMain.TabResidence.Controls.Add(frmMain.conFatherAgeBirthDay)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConMotherAgeBirthDay) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConMotherAgeBirthDay)

    ' Page titles are restated because the marriage screen renames TabResidence "Marriage Details"
    ' and the death screen renames it "Main 2". The same TabParents page is titled "Family" or
    ' "Registration" on other screens.
    frmMain.TabResidence.Text = "Residence"
    frmMain.TabParents.Text = "Parents"

    ' Explicit Visible values are given to the shared fields because a value set by the previous
    ' screen would otherwise persist. Here the parents' fields are shown, and the spouse,
    ' marriage, death and registration fields are hidden.
    frmMain.ConFatherNameID.Visible = True
    frmMain.ConMotherNameID.Visible = True
    frmMain.ConFatherOccupation.Visible = True
    frmMain.ConMotherOccupation.Visible = True
    frmMain.ConSpouseNameID.Visible = False
    frmMain.ConFatherResidence.Visible = True
    frmMain.ConMotherResidence.Visible = True
    ' The parents' residence fields are also re-enabled, so whatever Enabled value they carry from
    ' the previous screen is replaced.
    frmMain.ConFatherResidence.Enabled = True
    frmMain.ConMotherResidence.Enabled = True
    frmMain.ConIndividualBirthPlace.Visible = True
    frmMain.ConSpouseResidence.Visible = False
    frmMain.ConIndividualOccupation.Visible = False
    frmMain.ConSpouseOccupation.Visible = False
    frmMain.ConIndividualMarriageStatus.Visible = False
    frmMain.ConSpouseMarriageStatus.Visible = False
    frmMain.ConSpouseAgeBirthDay.Visible = False
    frmMain.ConSpouseBirthPlace.Visible = False
    frmMain.ConRegistrationOrDeathDate.Visible = False
    frmMain.ConBurialCremation.Visible = False
    frmMain.ConCauseofDeath.Visible = False
    frmMain.ConInformant.Visible = False
    frmMain.ConIndividualDeathPlace.Visible = False
    frmMain.ConSpouseFatherNameID.Visible = False
    frmMain.ConSpouseMotherNameID.Visible = False
    frmMain.ConSpouseFatherOccupation.Visible = False
    frmMain.ConSpouseMotherOccupation.Visible = False
    frmMain.conMarriagePlace.Visible = False
    frmMain.conMarriageDate.Visible = False
    ' The four parents' birth-place and age fields follow the BirthPlaceParentSupport flag: they
    ' appear only when it is True and are hidden otherwise.
    frmMain.conFatherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.ConMotherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.conFatherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConMotherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.conSpouseFatherBirthPlace.Visible = False
    frmMain.conSpouseMotherBirthPlace.Visible = False

    ' Dropping TabParents from TabMainDetails hides the page and everything still parented to it.
    ' For example, the spouse fields left there by the death or burial screen become unreachable.
    ' The marriage, death, burial and birth screens reinsert the page at index 2.
    If frmMain.TabMainDetails.Controls.Contains(frmMain.TabParents) Then frmMain.TabMainDetails.Controls.Remove(frmMain.TabParents)
    ' The resize handler is called directly with Nothing arguments to rerun the layout without a
    ' real resize event. It comes after the parent, visibility and tab-page changes above.
    frmMain.PanBMDMain_Resize(Nothing, Nothing)

    ' ChurchOnlyButton is True on the baptism, marriage, burial and probate/MI screens and False
    ' on the death and birth screens.
    frmMain.ConPlaceAddress.ChurchOnlyButton = True
    frmMain.ConEventDate.Caption = "Baptism Date:"

    MainPanelShowHide()

    ' The toolbar button is checked and its text restated so that the button reflects the screen
    ' just built.
    frmMain.tsbBaptism.Checked = True
    frmMain.tsbBaptism.Text = "Baptism"

    ' The age/birthday field is shown explicitly here because SetupBirthScreen hides it.
    frmMain.ConIndividualAgeBirthDay.Visible = True
    frmMain.ConMarriageType.Visible = False
    frmMain.conBirthRegistrationPerson.Visible = False

    ' TabIndex orders controls only among siblings in the same container, so the numbering
    ' restarts at 0 for each group: the three top-level panels, the TabMainTab fields, the
    ' TabResidence fields and the reference fields. Values step by five, and other screens slot
    ' extra fields into the gaps with values such as 27 or 3.
    frmMain.PanSource.TabIndex = 0
    frmMain.PanImages.TabIndex = 20
    frmMain.TabMainDetails.TabIndex = 25

    frmMain.ConPlaceAddress.TabIndex = 0
    frmMain.ConEventDate.TabIndex = 5
    frmMain.ConIndividualNameID.TabIndex = 10
    frmMain.ConFatherNameID.TabIndex = 15
    frmMain.ConMotherNameID.TabIndex = 20
    frmMain.ConIndividualAgeBirthDay.TabIndex = 25
    frmMain.ConFatherOccupation.TabIndex = 30
    frmMain.ConMotherOccupation.TabIndex = 35

    ' The TabResidence order here runs from the individual's residence and birth place to the
    ' parents' residences (10, 15), then ages (20, 25), then birth places (30, 35).
    frmMain.ConIndividualResidence.TabIndex = 0
    frmMain.ConIndividualBirthPlace.TabIndex = 5
    frmMain.ConFatherResidence.TabIndex = 10
    frmMain.ConMotherResidence.TabIndex = 15
    frmMain.conFatherAgeBirthDay.TabIndex = 20
    frmMain.ConMotherAgeBirthDay.TabIndex = 25
    frmMain.conFatherBirthPlace.TabIndex = 30
    frmMain.ConMotherBirthPlace.TabIndex = 35

    ' These three values are identical on all five PanBMDMain screens: reference IDs first, then
    ' the minister/registrar control, then linked individuals.
    frmMain.ConRefIDOther.TabIndex = 0
    frmMain.ConMinister.TabIndex = 1
    frmMain.ConLinkedIndividuals.TabIndex = 2

    ' The same control is labelled "Minister:" on the baptism, marriage and burial screens and
    ' "Registrar:" on the death and birth screens, so the label is restated every time.
    frmMain.ConMinister.LabelText = "Minister:"

    Opt.UpdateCustomIDDisplay()

    ' TabMainTab is selected last, so the screen always opens on it no matter which page was
    ' active before.
    frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab

  End Sub

  ''' <summary>
  ''' Builds the marriage screen, which records two people. The individual and spouse, with their
  ''' occupations, registration date and marriage type, go on TabMainTab. Both people's ages,
  ''' residences and birth places go on TabResidence, titled "Marriage Details". The individual's
  ''' parents and their birth places and ages move to TabParents, and the spouse's parents' fields
  ''' are made visible.
  ''' </summary>
  Public Sub SetupMarriageScreen()


    ' Only on this screen do both age/birthday fields accept a range. The baptism, death and
    ' burial screens set the individual's back to False.
    frmMain.ConIndividualAgeBirthDay.AllowRange = True
    frmMain.ConSpouseAgeBirthDay.AllowRange = True

    'Main Screen Setup
    If frmMain.PanBMDMain.Controls.Contains(frmMain.PanSource) = False Then frmMain.PanBMDMain.Controls.Add(frmMain.PanSource)
    frmMain.SourceListDisplay(False)
    frmMain.CmdAutoText.Enabled = True
    If frmMain.PanBMDMain.Controls.Contains(frmMain.PanImages) = False Then frmMain.PanBMDMain.Controls.Add(frmMain.PanImages)
    ' The spouse's name is moved onto TabMainTab here. The death and burial screens place the same
    ' control on TabParents.
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConSpouseNameID) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConSpouseNameID)

    If frmMain.TabMainTab.Controls.Contains(frmMain.ConPlaceAddress) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConPlaceAddress)
    If frmMain.TabReference.Controls.Contains(frmMain.ConRefIDOther) = False Then frmMain.TabReference.Controls.Add(frmMain.ConRefIDOther)

    ' The parent controls move from TabMainTab to TabParents, and on that move they are relabelled
    ' "Ind. Father:", "Ind. Mother:" and so on to separate them from the spouse's parents. The
    ' labels change only when the move happens.
    If frmMain.TabParents.Controls.Contains(frmMain.ConFatherNameID) = False Then
      frmMain.TabParents.Controls.Add(frmMain.ConFatherNameID)
      frmMain.ConFatherNameID.IndividualCaption = "Ind. Father:"
    End If
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherNameID) = False Then
      frmMain.TabParents.Controls.Add(frmMain.ConMotherNameID)
      frmMain.ConMotherNameID.IndividualCaption = "Ind. Mother:"
    End If
    If frmMain.TabParents.Controls.Contains(frmMain.ConFatherOccupation) = False Then
      frmMain.TabParents.Controls.Add(frmMain.ConFatherOccupation)
      frmMain.ConFatherOccupation.OccupationCaption = "Individual's Father's Occupation:"
    End If
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherOccupation) = False Then
      frmMain.TabParents.Controls.Add(frmMain.ConMotherOccupation)
      frmMain.ConMotherOccupation.OccupationCaption = "Individual's Mother's Occupation:"
    End If
    ' The shared registration/death date control is placed on TabMainTab and, further down,
    ' captioned "Marriage Registration Date:".
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConRegistrationOrDeathDate) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConRegistrationOrDeathDate)
    ' Unlike the baptism, death and burial screens, the individual's age/birthday field moves off
    ' the main tab onto TabResidence, beside the spouse's.
    If frmMain.TabResidence.Controls.Contains(frmMain.ConIndividualAgeBirthDay) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConIndividualAgeBirthDay)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConIndividualResidence) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConIndividualResidence)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConSpouseResidence) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConSpouseResidence)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConSpouseAgeBirthDay) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConSpouseAgeBirthDay)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConSpouseBirthPlace) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConSpouseBirthPlace)
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConSpouseOccupation) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConSpouseOccupation)
    ' The individual's parents' birth-place and age fields follow them onto TabParents. The
    ' baptism and birth screens keep these four fields on TabResidence instead.
    If frmMain.TabParents.Controls.Contains(frmMain.conFatherBirthPlace) = False Then frmMain.TabParents.Controls.Add(frmMain.conFatherBirthPlace)
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherBirthPlace) = False Then frmMain.TabParents.Controls.Add(frmMain.ConMotherBirthPlace)
    If frmMain.TabParents.Controls.Contains(frmMain.conFatherAgeBirthDay) = False Then frmMain.TabParents.Controls.Add(frmMain.conFatherAgeBirthDay)
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherAgeBirthDay) = False Then frmMain.TabParents.Controls.Add(frmMain.ConMotherAgeBirthDay)

    frmMain.TabResidence.Text = "Marriage Details"
    frmMain.TabParents.Text = "Parents"
    ' ConMarriageType is shown only on this screen. The baptism, death, burial and birth screens
    ' all hide it.
    frmMain.ConMarriageType.Visible = True

    frmMain.ConFatherNameID.Visible = True
    frmMain.ConMotherNameID.Visible = True
    frmMain.ConFatherOccupation.Visible = True
    frmMain.ConMotherOccupation.Visible = True
    frmMain.ConSpouseNameID.Visible = True
    frmMain.ConSpouseResidence.Visible = True
    frmMain.ConSpouseResidence.Enabled = True
    frmMain.ConIndividualOccupation.Visible = True
    frmMain.ConSpouseOccupation.Visible = True
    ' The parents' residence fields are hidden here. They stay on whichever page the previous
    ' screen left them, out of view.
    frmMain.ConFatherResidence.Visible = False
    frmMain.ConMotherResidence.Visible = False
    frmMain.ConIndividualBirthPlace.Visible = True
    frmMain.ConIndividualMarriageStatus.Visible = True
    frmMain.ConSpouseMarriageStatus.Visible = True
    frmMain.ConSpouseAgeBirthDay.Visible = True
    frmMain.ConSpouseBirthPlace.Visible = True
    frmMain.ConRegistrationOrDeathDate.Visible = True
    ' One date control serves several purposes, so its caption is rewritten by every screen that
    ' shows it: marriage registration, death registration, death date or registration date.
    frmMain.ConRegistrationOrDeathDate.Caption = "Marriage Registration Date:"
    frmMain.ConBurialCremation.Visible = False
    frmMain.ConCauseofDeath.Visible = False
    frmMain.ConInformant.Visible = False
    frmMain.ConIndividualDeathPlace.Visible = False
    frmMain.conMarriagePlace.Visible = False
    frmMain.conMarriageDate.Visible = False
    frmMain.ConSpouseFatherNameID.Visible = True
    frmMain.ConSpouseMotherNameID.Visible = True
    frmMain.ConSpouseFatherOccupation.Visible = True
    frmMain.ConSpouseMotherOccupation.Visible = True
    ' Here BirthPlaceParentSupport also governs the spouse's parents' birth-place and age fields.
    ' The death, burial and birth screens hide all four of those outright.
    frmMain.conFatherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.ConMotherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.conSpouseFatherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.conSpouseMotherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.conFatherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConMotherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConSpouseFatherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConSpouseMotherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConIndividualAgeBirthDay.Visible = True
    frmMain.conBirthRegistrationPerson.Visible = False

    ' TabParents is reinserted only if it is missing, which happens after the baptism screen
    ' removes it. Inserting at index 2 makes it the third page. Because the page was out of the
    ' control, SetFontOnAllSubControls is run on it to apply the form's font to the page and its
    ' children. Control.Contains is enough for the test because a TabControl's pages are its child
    ' controls.
    If frmMain.TabMainDetails.Contains(frmMain.TabParents) = False Then
      frmMain.TabMainDetails.TabPages.Insert(2, frmMain.TabParents)
      SetFontOnAllSubControls(frmMain.TabParents, frmMain.Font, frmMain, Nothing, False)
    End If

    frmMain.ConPlaceAddress.ChurchOnlyButton = True
    frmMain.ConEventDate.Caption = "Marriage Date:"

    MainPanelShowHide()

    frmMain.tsbMarriage.Checked = True
    frmMain.tsbMarriage.Text = "Marriage"

    ' The label is restated as "Minister:" because the death and birth screens leave it reading
    ' "Registrar:".
    frmMain.ConMinister.LabelText = "Minister:"

    ' On TabMainTab the order runs individual name (10), individual occupation (15), spouse name
    ' (20) and spouse occupation (25). The value 27 puts the registration date between the
    ' spouse's occupation and the marriage type (30).
    frmMain.PanSource.TabIndex = 0
    frmMain.PanImages.TabIndex = 20
    frmMain.TabMainDetails.TabIndex = 25

    frmMain.ConPlaceAddress.TabIndex = 0
    frmMain.ConEventDate.TabIndex = 5
    frmMain.ConIndividualNameID.TabIndex = 10
    frmMain.ConIndividualOccupation.TabIndex = 15
    frmMain.ConSpouseNameID.TabIndex = 20
    frmMain.ConSpouseOccupation.TabIndex = 25
    frmMain.ConRegistrationOrDeathDate.TabIndex = 27
    frmMain.ConMarriageType.TabIndex = 30

    ' On TabResidence the individual's status, age, residence and birth place take 0 to 15, and
    ' the spouse's matching fields take 20 to 35 in the same order.
    frmMain.ConIndividualMarriageStatus.TabIndex = 0
    frmMain.ConIndividualAgeBirthDay.TabIndex = 5
    frmMain.ConIndividualResidence.TabIndex = 10
    frmMain.ConIndividualBirthPlace.TabIndex = 15
    frmMain.ConSpouseMarriageStatus.TabIndex = 20
    frmMain.ConSpouseAgeBirthDay.TabIndex = 25
    frmMain.ConSpouseResidence.TabIndex = 30
    frmMain.ConSpouseBirthPlace.TabIndex = 35

    ' Each parent gets a block of ten: name at +0, occupation at +5, birth place at +7 and age at
    ' +8. So the father runs 0 to 8, the mother 10 to 18, the spouse's father 20 to 28 and the
    ' spouse's mother 30 to 38.
    frmMain.ConFatherNameID.TabIndex = 0
    frmMain.ConFatherOccupation.TabIndex = 5
    frmMain.conFatherBirthPlace.TabIndex = 7
    frmMain.conFatherAgeBirthDay.TabIndex = 8
    frmMain.ConMotherNameID.TabIndex = 10
    frmMain.ConMotherOccupation.TabIndex = 15
    frmMain.ConMotherBirthPlace.TabIndex = 17
    frmMain.ConMotherAgeBirthDay.TabIndex = 18
    frmMain.ConSpouseFatherNameID.TabIndex = 20
    frmMain.ConSpouseFatherOccupation.TabIndex = 25
    frmMain.conSpouseFatherBirthPlace.TabIndex = 27
    frmMain.ConSpouseFatherAgeBirthDay.TabIndex = 28
    frmMain.ConSpouseMotherNameID.TabIndex = 30
    frmMain.ConSpouseMotherOccupation.TabIndex = 35
    frmMain.conSpouseMotherBirthPlace.TabIndex = 37
    frmMain.ConSpouseMotherAgeBirthDay.TabIndex = 38

    frmMain.ConRefIDOther.TabIndex = 0
    frmMain.ConMinister.TabIndex = 1
    frmMain.ConLinkedIndividuals.TabIndex = 2

    Opt.UpdateCustomIDDisplay()

    ' Unlike the baptism screen, the layout pass here runs after the tab order and the custom ID
    ' display have been updated. TabMainTab is then selected.
    frmMain.PanBMDMain_Resize(Nothing, Nothing)
    frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab

  End Sub

  ''' <summary>
  ''' Builds the death screen. The deceased's age, residence and registration date go on TabMainTab,
  ''' and the informant goes on TabResidence, retitled "Main 2". Father, mother and spouse, with
  ''' their residences, occupations, birth places and ages, go on TabParents, retitled "Family". The
  ''' place control loses its church-only button, and the minister label becomes "Registrar:".
  ''' </summary>
  Public Sub SetupDeathScreen()

    frmMain.ConIndividualAgeBirthDay.AllowRange = False

    'Main Screen Setup
    If frmMain.PanBMDMain.Controls.Contains(frmMain.PanSource) = False Then frmMain.PanBMDMain.Controls.Add(frmMain.PanSource)
    frmMain.SourceListDisplay(False)
    frmMain.CmdAutoText.Enabled = True
    If frmMain.PanBMDMain.Controls.Contains(frmMain.PanImages) = False Then frmMain.PanBMDMain.Controls.Add(frmMain.PanImages)
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConPlaceAddress) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConPlaceAddress)
    If frmMain.TabReference.Controls.Contains(frmMain.ConRefIDOther) = False Then frmMain.TabReference.Controls.Add(frmMain.ConRefIDOther)
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConIndividualAgeBirthDay) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConIndividualAgeBirthDay)
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConIndividualAgeBirthDay) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConIndividualAgeBirthDay)
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConRegistrationOrDeathDate) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConRegistrationOrDeathDate)
    ' On this screen the individual's residence sits on the main tab. The baptism, marriage,
    ' burial and birth screens put it on TabResidence.
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConIndividualResidence) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConIndividualResidence)

    If frmMain.TabParents.Controls.Contains(frmMain.ConFatherNameID) = False Then
      frmMain.TabParents.Controls.Add(frmMain.ConFatherNameID)
    End If
    ' The captions are set even when the controls already sit on TabParents, as they do after the
    ' marriage screen, which gives them its own wording.
    frmMain.ConFatherNameID.IndividualCaption = "Father:"
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherNameID) = False Then
      frmMain.TabParents.Controls.Add(frmMain.ConMotherNameID)
    End If
    frmMain.ConMotherNameID.IndividualCaption = "Mother:"
    frmMain.ConFatherOccupation.OccupationCaption = "Father's Occupation:"
    frmMain.ConMotherOccupation.OccupationCaption = "Mother's Occupation:"
    ' The spouse's name, residence, occupation, birth place and age all go to TabParents alongside
    ' the parents, so the "Family" page holds three people.
    If frmMain.TabParents.Controls.Contains(frmMain.ConSpouseNameID) = False Then frmMain.TabParents.Controls.Add(frmMain.ConSpouseNameID)
    If frmMain.TabParents.Controls.Contains(frmMain.ConFatherResidence) = False Then frmMain.TabParents.Controls.Add(frmMain.ConFatherResidence)
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherResidence) = False Then frmMain.TabParents.Controls.Add(frmMain.ConMotherResidence)
    If frmMain.TabParents.Controls.Contains(frmMain.ConSpouseResidence) = False Then frmMain.TabParents.Controls.Add(frmMain.ConSpouseResidence)
    If frmMain.TabParents.Controls.Contains(frmMain.ConFatherOccupation) = False Then frmMain.TabParents.Controls.Add(frmMain.ConFatherOccupation)
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherOccupation) = False Then frmMain.TabParents.Controls.Add(frmMain.ConMotherOccupation)
    If frmMain.TabParents.Controls.Contains(frmMain.ConSpouseOccupation) = False Then frmMain.TabParents.Controls.Add(frmMain.ConSpouseOccupation)
    If frmMain.TabParents.Controls.Contains(frmMain.ConSpouseBirthPlace) = False Then frmMain.TabParents.Controls.Add(frmMain.ConSpouseBirthPlace)
    If frmMain.TabParents.Controls.Contains(frmMain.conFatherBirthPlace) = False Then frmMain.TabParents.Controls.Add(frmMain.conFatherBirthPlace)
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherBirthPlace) = False Then frmMain.TabParents.Controls.Add(frmMain.ConMotherBirthPlace)
    If frmMain.TabParents.Controls.Contains(frmMain.conFatherAgeBirthDay) = False Then frmMain.TabParents.Controls.Add(frmMain.conFatherAgeBirthDay)
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherAgeBirthDay) = False Then frmMain.TabParents.Controls.Add(frmMain.ConMotherAgeBirthDay)
    If frmMain.TabParents.Controls.Contains(frmMain.ConSpouseAgeBirthDay) = False Then frmMain.TabParents.Controls.Add(frmMain.ConSpouseAgeBirthDay)
    ' The informant is placed on TabResidence and both shown and enabled below. The birth screen
    ' moves it to TabParents and disables it.
    If frmMain.TabResidence.Controls.Contains(frmMain.ConInformant) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConInformant)


    ' As on the marriage screen, TabParents returns as the third page only if the baptism screen
    ' removed it. Its fonts are then reapplied.
    If frmMain.TabMainDetails.Contains(frmMain.TabParents) = False Then
      frmMain.TabMainDetails.TabPages.Insert(2, frmMain.TabParents)
      SetFontOnAllSubControls(frmMain.TabParents, frmMain.Font, frmMain, Nothing, False)
    End If

    frmMain.TabResidence.Text = "Main 2"
    frmMain.TabParents.Text = "Family"

    'ID Screen
    frmMain.ConFatherNameID.Visible = True
    frmMain.ConMotherNameID.Visible = True
    frmMain.ConSpouseNameID.Visible = True
    frmMain.ConFatherOccupation.Visible = True
    frmMain.ConMotherOccupation.Visible = True
    frmMain.ConFatherResidence.Visible = True
    frmMain.ConMotherResidence.Visible = True
    frmMain.ConIndividualBirthPlace.Visible = True
    frmMain.ConSpouseResidence.Visible = True
    frmMain.ConIndividualOccupation.Visible = True
    frmMain.ConSpouseOccupation.Visible = True
    frmMain.ConIndividualMarriageStatus.Visible = True
    ' The individual's marital status is shown but the spouse's is hidden. Only the marriage
    ' screen shows both.
    frmMain.ConSpouseMarriageStatus.Visible = False
    frmMain.conMarriagePlace.Visible = False
    frmMain.conMarriageDate.Visible = False
    frmMain.ConRegistrationOrDeathDate.Visible = True
    frmMain.ConRegistrationOrDeathDate.Caption = "Death Registration Date:"
    frmMain.ConSpouseFatherNameID.Visible = False
    frmMain.ConSpouseMotherNameID.Visible = False
    frmMain.ConSpouseFatherOccupation.Visible = False
    frmMain.ConSpouseMotherOccupation.Visible = False

    frmMain.ConInformant.Visible = True
    frmMain.ConInformant.Enabled = True
    frmMain.ConIndividualDeathPlace.Visible = False
    ' BirthPlaceParentSupport gates the spouse's age and birth place as well as the four parents'
    ' fields. The spouse's parents' fields are always hidden on this screen.
    frmMain.ConSpouseAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConSpouseBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.conFatherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.ConMotherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.conFatherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConMotherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.conSpouseFatherBirthPlace.Visible = False
    frmMain.conSpouseMotherBirthPlace.Visible = False
    frmMain.ConSpouseFatherAgeBirthDay.Visible = False
    frmMain.ConSpouseMotherAgeBirthDay.Visible = False


    frmMain.ConIndividualAgeBirthDay.Visible = True
    ' The layout is rerun once the family controls have been reparented and their visibility set.
    frmMain.PanBMDMain_Resize(Nothing, Nothing)

    ' The church-only button is turned off for death entries, as it is for births.
    frmMain.ConPlaceAddress.ChurchOnlyButton = False
    frmMain.ConEventDate.Caption = "Death Date:"

    MainPanelShowHide()

    frmMain.tsbDeath.Checked = True
    frmMain.tsbDeath.Text = "Death"

    frmMain.ConMarriageType.Visible = False
    frmMain.ConBurialCremation.Visible = False
    frmMain.ConCauseofDeath.Visible = True
    ' The shared minister control is relabelled "Registrar:" for death entries.
    frmMain.ConMinister.LabelText = "Registrar:"
    frmMain.conBirthRegistrationPerson.Visible = False


    frmMain.PanSource.TabIndex = 0
    frmMain.PanImages.TabIndex = 20
    frmMain.TabMainDetails.TabIndex = 25

    frmMain.ConPlaceAddress.TabIndex = 0
    frmMain.ConEventDate.TabIndex = 5
    frmMain.ConIndividualNameID.TabIndex = 10
    ' The numbers jump from the name (10) to 25 so the age field keeps the same value it has on
    ' the baptism and birth screens. Residence, cause of death, occupation and registration date
    ' follow at 30, 35, 45 and 50.
    frmMain.ConIndividualAgeBirthDay.TabIndex = 25
    frmMain.ConIndividualResidence.TabIndex = 30
    frmMain.ConCauseofDeath.TabIndex = 35
    frmMain.ConIndividualOccupation.TabIndex = 45
    frmMain.ConRegistrationOrDeathDate.TabIndex = 50

    ' The individual's birth place, marital status and informant are numbered 5, 10 and 15 on this
    ' screen.
    frmMain.ConIndividualBirthPlace.TabIndex = 5
    frmMain.ConIndividualMarriageStatus.TabIndex = 10
    frmMain.ConInformant.TabIndex = 15

    ' Father, mother and spouse each get a block of ten: name at +0, occupation at +3, residence
    ' at +5 and birth place at +8. That gives 0 to 8, 10 to 18 and 20 to 28.
    frmMain.ConFatherNameID.TabIndex = 0
    frmMain.ConFatherOccupation.TabIndex = 3
    frmMain.ConFatherResidence.TabIndex = 5
    frmMain.conFatherBirthPlace.TabIndex = 8
    frmMain.ConMotherNameID.TabIndex = 10
    frmMain.ConMotherOccupation.TabIndex = 13
    frmMain.ConMotherResidence.TabIndex = 15
    frmMain.ConMotherBirthPlace.TabIndex = 18
    frmMain.ConSpouseNameID.TabIndex = 20
    frmMain.ConSpouseOccupation.TabIndex = 23
    frmMain.ConSpouseResidence.TabIndex = 25
    frmMain.ConSpouseBirthPlace.TabIndex = 28


    frmMain.ConRefIDOther.TabIndex = 0
    frmMain.ConMinister.TabIndex = 1
    frmMain.ConLinkedIndividuals.TabIndex = 2


    Opt.UpdateCustomIDDisplay()

    frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab


  End Sub

  ''' <summary>
  ''' Builds the burial screen. Its "Family" page matches the death screen's, but the individual's
  ''' residence stays on TabResidence. Burial/cremation joins the age field and registration date on
  ''' TabMainTab. The death place is shown instead of the informant, and the date control reads
  ''' "Death Date:". UpdateBurialCremation is called before the panels are shown.
  ''' </summary>
  Public Sub SetupBurialScreen()

    frmMain.ConIndividualAgeBirthDay.AllowRange = False

    'Main Screen Setup
    If frmMain.PanBMDMain.Controls.Contains(frmMain.PanSource) = False Then frmMain.PanBMDMain.Controls.Add(frmMain.PanSource)
    frmMain.SourceListDisplay(False)
    frmMain.CmdAutoText.Enabled = True
    If frmMain.PanBMDMain.Controls.Contains(frmMain.PanImages) = False Then frmMain.PanBMDMain.Controls.Add(frmMain.PanImages)

    If frmMain.TabMainTab.Controls.Contains(frmMain.ConPlaceAddress) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConPlaceAddress)
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConRegistrationOrDeathDate) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConRegistrationOrDeathDate)
    If frmMain.TabReference.Controls.Contains(frmMain.ConRefIDOther) = False Then frmMain.TabReference.Controls.Add(frmMain.ConRefIDOther)
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConIndividualAgeBirthDay) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConIndividualAgeBirthDay)
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConIndividualAgeBirthDay) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConIndividualAgeBirthDay)
    ' The burial/cremation control is placed on TabMainTab and shown only on this screen. The
    ' baptism, marriage, death and birth screens all hide it.
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConBurialCremation) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConBurialCremation)

    If frmMain.TabResidence.Controls.Contains(frmMain.ConIndividualResidence) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConIndividualResidence)

    ' As on the death screen, the captions are written whether or not the controls move. So a
    ' control that already sits on TabParents, as it does after the death screen, still ends up
    ' with this wording.
    If frmMain.TabParents.Controls.Contains(frmMain.ConFatherNameID) = False Then
      frmMain.TabParents.Controls.Add(frmMain.ConFatherNameID)
    End If
    frmMain.ConFatherNameID.IndividualCaption = "Father:"
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherNameID) = False Then
      frmMain.TabParents.Controls.Add(frmMain.ConMotherNameID)
    End If
    frmMain.ConMotherNameID.IndividualCaption = "Mother:"
    frmMain.ConFatherOccupation.OccupationCaption = "Father's Occupation:"
    frmMain.ConMotherOccupation.OccupationCaption = "Mother's Occupation:"
    If frmMain.TabParents.Controls.Contains(frmMain.ConSpouseNameID) = False Then frmMain.TabParents.Controls.Add(frmMain.ConSpouseNameID)
    If frmMain.TabParents.Controls.Contains(frmMain.ConFatherResidence) = False Then frmMain.TabParents.Controls.Add(frmMain.ConFatherResidence)
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherResidence) = False Then frmMain.TabParents.Controls.Add(frmMain.ConMotherResidence)
    If frmMain.TabParents.Controls.Contains(frmMain.ConSpouseResidence) = False Then frmMain.TabParents.Controls.Add(frmMain.ConSpouseResidence)
    If frmMain.TabParents.Controls.Contains(frmMain.ConSpouseBirthPlace) = False Then frmMain.TabParents.Controls.Add(frmMain.ConSpouseBirthPlace)
    If frmMain.TabParents.Controls.Contains(frmMain.ConFatherOccupation) = False Then frmMain.TabParents.Controls.Add(frmMain.ConFatherOccupation)
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherOccupation) = False Then frmMain.TabParents.Controls.Add(frmMain.ConMotherOccupation)
    If frmMain.TabParents.Controls.Contains(frmMain.ConSpouseOccupation) = False Then frmMain.TabParents.Controls.Add(frmMain.ConSpouseOccupation)
    If frmMain.TabParents.Controls.Contains(frmMain.conFatherBirthPlace) = False Then frmMain.TabParents.Controls.Add(frmMain.conFatherBirthPlace)
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherBirthPlace) = False Then frmMain.TabParents.Controls.Add(frmMain.ConMotherBirthPlace)
    If frmMain.TabParents.Controls.Contains(frmMain.conFatherAgeBirthDay) = False Then frmMain.TabParents.Controls.Add(frmMain.conFatherAgeBirthDay)
    If frmMain.TabParents.Controls.Contains(frmMain.ConMotherAgeBirthDay) = False Then frmMain.TabParents.Controls.Add(frmMain.ConMotherAgeBirthDay)
    If frmMain.TabParents.Controls.Contains(frmMain.ConSpouseAgeBirthDay) = False Then frmMain.TabParents.Controls.Add(frmMain.ConSpouseAgeBirthDay)

    If frmMain.TabMainDetails.Contains(frmMain.TabParents) = False Then
      frmMain.TabMainDetails.TabPages.Insert(2, frmMain.TabParents)
      SetFontOnAllSubControls(frmMain.TabParents, frmMain.Font, frmMain, Nothing, False)
    End If

    ' TabResidence is retitled "Residence" to undo the "Main 2" and "Marriage Details" titles.
    ' TabParents takes the death screen's "Family" title.
    frmMain.TabResidence.Text = "Residence"
    frmMain.TabParents.Text = "Family"

    'ID Screen
    frmMain.ConFatherNameID.Visible = True
    frmMain.ConMotherNameID.Visible = True
    frmMain.ConSpouseNameID.Visible = True
    frmMain.ConFatherOccupation.Visible = True
    frmMain.ConMotherOccupation.Visible = True
    frmMain.ConFatherResidence.Visible = True
    frmMain.ConMotherResidence.Visible = True
    frmMain.ConIndividualBirthPlace.Visible = True
    frmMain.ConSpouseResidence.Visible = True
    frmMain.ConIndividualOccupation.Visible = True
    frmMain.ConSpouseOccupation.Visible = True
    frmMain.ConIndividualMarriageStatus.Visible = True
    frmMain.ConSpouseMarriageStatus.Visible = False
    frmMain.ConRegistrationOrDeathDate.Visible = True
    ' On this screen the registration/death date control carries the death date itself, not a
    ' registration date.
    frmMain.ConRegistrationOrDeathDate.Caption = "Death Date:"
    frmMain.ConBurialCremation.Visible = True
    frmMain.ConCauseofDeath.Visible = True

    frmMain.ConSpouseFatherNameID.Visible = False
    frmMain.ConSpouseMotherNameID.Visible = False
    frmMain.ConSpouseFatherOccupation.Visible = False
    frmMain.ConSpouseMotherOccupation.Visible = False

    ' The informant is hidden and the individual's death place shown, the reverse of the death
    ' screen.
    frmMain.ConInformant.Visible = False
    frmMain.ConIndividualDeathPlace.Visible = True
    frmMain.ConIndividualAgeBirthDay.Visible = True
    ' As on the death screen, the spouse's age and birth place follow BirthPlaceParentSupport
    ' together with the parents' fields, and the spouse's parents' fields stay hidden.
    frmMain.ConSpouseAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConSpouseBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.conFatherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.ConMotherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.conFatherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConMotherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConIndividualAgeBirthDay.Visible = True
    frmMain.conMarriagePlace.Visible = False
    frmMain.conMarriageDate.Visible = False
    frmMain.conSpouseFatherBirthPlace.Visible = False
    frmMain.conSpouseMotherBirthPlace.Visible = False
    frmMain.ConSpouseFatherAgeBirthDay.Visible = False
    frmMain.ConSpouseMotherAgeBirthDay.Visible = False
    frmMain.conBirthRegistrationPerson.Visible = False

    frmMain.PanBMDMain_Resize(Nothing, Nothing)

    frmMain.ConPlaceAddress.ChurchOnlyButton = True

    ' UpdateBurialCremation runs after the visibility and church-only changes above and before
    ' MainPanelShowHide.
    frmMain.UpdateBurialCremation()

    MainPanelShowHide()


    frmMain.tsbBurial.Checked = True
    frmMain.tsbBurial.Text = "Burial"

    frmMain.ConMarriageType.Visible = False
    frmMain.ConMinister.LabelText = "Minister:"

    frmMain.PanSource.TabIndex = 0
    frmMain.PanImages.TabIndex = 20
    frmMain.TabMainDetails.TabIndex = 25


    ' TabMainTab numbering matches the death screen (25, 35, 45, 50), with death place at 30 and
    ' burial/cremation at 40 filling the slots the death screen gives to residence and leaves
    ' empty.
    frmMain.ConPlaceAddress.TabIndex = 0
    frmMain.ConEventDate.TabIndex = 5
    frmMain.ConIndividualNameID.TabIndex = 10
    frmMain.ConIndividualAgeBirthDay.TabIndex = 25
    frmMain.ConIndividualDeathPlace.TabIndex = 30
    frmMain.ConCauseofDeath.TabIndex = 35
    frmMain.ConBurialCremation.TabIndex = 40
    frmMain.ConIndividualOccupation.TabIndex = 45
    frmMain.ConRegistrationOrDeathDate.TabIndex = 50

    ' The TabResidence fields are numbered 5 to 20 here, with the residence at 15. The informant
    ' still gets 20 although it is hidden on this screen.
    frmMain.ConIndividualBirthPlace.TabIndex = 5
    frmMain.ConIndividualMarriageStatus.TabIndex = 10
    frmMain.ConIndividualResidence.TabIndex = 15
    frmMain.ConInformant.TabIndex = 20

    ' The family blocks are numbered exactly as on the death screen: name +0, occupation +3,
    ' residence +5 and birth place +8 for the father, the mother and the spouse.
    frmMain.ConFatherNameID.TabIndex = 0
    frmMain.ConFatherOccupation.TabIndex = 3
    frmMain.ConFatherResidence.TabIndex = 5
    frmMain.conFatherBirthPlace.TabIndex = 8
    frmMain.ConMotherNameID.TabIndex = 10
    frmMain.ConMotherOccupation.TabIndex = 13
    frmMain.ConMotherResidence.TabIndex = 15
    frmMain.ConMotherBirthPlace.TabIndex = 18
    frmMain.ConSpouseNameID.TabIndex = 20
    frmMain.ConSpouseOccupation.TabIndex = 23
    frmMain.ConSpouseResidence.TabIndex = 25
    frmMain.ConSpouseBirthPlace.TabIndex = 28


    frmMain.ConRefIDOther.TabIndex = 0
    frmMain.ConMinister.TabIndex = 1
    frmMain.ConLinkedIndividuals.TabIndex = 2

    Opt.UpdateCustomIDDisplay()

    frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab

  End Sub

  ''' <summary>
  ''' Builds the birth screen. The parents and their occupations go on TabMainTab as on the baptism
  ''' screen, and residences and the parents' birth places and ages go on TabResidence. The parents'
  ''' marriage place and date fields are shown. TabParents is reinserted and retitled "Registration"
  ''' to hold the registration date, the informant and the registration person field.
  ''' </summary>
  Public Sub SetupBirthScreen()

    ' The individual's age/birthday field is hidden at the start and is not shown again anywhere
    ' in this routine.
    frmMain.ConIndividualAgeBirthDay.Visible = False

    'Main Screen Setup
    If frmMain.PanBMDMain.Controls.Contains(frmMain.PanSource) = False Then frmMain.PanBMDMain.Controls.Add(frmMain.PanSource)
    frmMain.SourceListDisplay(False)

    frmMain.CmdAutoText.Enabled = True
    If frmMain.PanBMDMain.Controls.Contains(frmMain.PanImages) = False Then frmMain.PanBMDMain.Controls.Add(frmMain.PanImages)
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConPlaceAddress) = False Then frmMain.TabMainTab.Controls.Add(frmMain.ConPlaceAddress)
    If frmMain.TabReference.Controls.Contains(frmMain.ConRefIDOther) = False Then frmMain.TabReference.Controls.Add(frmMain.ConRefIDOther)

    ' As on the baptism screen, the parent captions change only when the controls are moved onto
    ' TabMainTab from TabParents. A control already in place keeps its caption.
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConFatherNameID) = False Then
      frmMain.TabMainTab.Controls.Add(frmMain.ConFatherNameID)
      frmMain.ConFatherNameID.IndividualCaption = "Father:"
    End If
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConMotherNameID) = False Then
      frmMain.TabMainTab.Controls.Add(frmMain.ConMotherNameID)
      frmMain.ConMotherNameID.IndividualCaption = "Mother:"
    End If
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConFatherOccupation) = False Then
      frmMain.TabMainTab.Controls.Add(frmMain.ConFatherOccupation)
      frmMain.ConFatherOccupation.OccupationCaption = "Father's Occupation:"
    End If
    If frmMain.TabMainTab.Controls.Contains(frmMain.ConMotherOccupation) = False Then
      frmMain.TabMainTab.Controls.Add(frmMain.ConMotherOccupation)
      frmMain.ConMotherOccupation.OccupationCaption = "Mother's Occupation:"
    End If

    If frmMain.TabResidence.Controls.Contains(frmMain.ConIndividualBirthPlace) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConIndividualBirthPlace)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConIndividualResidence) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConIndividualResidence)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConFatherResidence) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConFatherResidence)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConMotherResidence) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConMotherResidence)
    If frmMain.TabResidence.Controls.Contains(frmMain.conFatherBirthPlace) = False Then frmMain.TabResidence.Controls.Add(frmMain.conFatherBirthPlace)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConMotherBirthPlace) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConMotherBirthPlace)
    If frmMain.TabResidence.Controls.Contains(frmMain.conFatherAgeBirthDay) = False Then frmMain.TabResidence.Controls.Add(frmMain.conFatherAgeBirthDay)
    If frmMain.TabResidence.Controls.Contains(frmMain.ConMotherAgeBirthDay) = False Then frmMain.TabResidence.Controls.Add(frmMain.ConMotherAgeBirthDay)

    ' On this screen TabParents holds registration details. The registration date and the
    ' informant move onto it from TabMainTab or TabResidence, where the marriage, death and burial
    ' screens put them.
    If frmMain.TabParents.Controls.Contains(frmMain.ConRegistrationOrDeathDate) = False Then frmMain.TabParents.Controls.Add(frmMain.ConRegistrationOrDeathDate)
    If frmMain.TabParents.Controls.Contains(frmMain.ConInformant) = False Then frmMain.TabParents.Controls.Add(frmMain.ConInformant)

    frmMain.TabResidence.Text = "Residence"

    'ID Screen
    frmMain.ConFatherNameID.Visible = True
    frmMain.ConMotherNameID.Visible = True
    frmMain.ConFatherOccupation.Visible = True
    frmMain.ConMotherOccupation.Visible = True
    frmMain.ConSpouseNameID.Visible = False
    frmMain.ConFatherResidence.Visible = True
    frmMain.ConMotherResidence.Visible = True
    frmMain.ConFatherResidence.Enabled = True
    frmMain.ConMotherResidence.Enabled = True
    ' The individual's birth-place field is hidden on this screen, although it stays on
    ' TabResidence.
    frmMain.ConIndividualBirthPlace.Visible = False
    frmMain.ConSpouseResidence.Visible = False
    frmMain.ConIndividualOccupation.Visible = False
    frmMain.ConSpouseOccupation.Visible = False
    frmMain.ConIndividualMarriageStatus.Visible = False
    frmMain.ConSpouseMarriageStatus.Visible = False
    frmMain.ConSpouseAgeBirthDay.Visible = False
    frmMain.ConSpouseBirthPlace.Visible = False
    frmMain.ConRegistrationOrDeathDate.Visible = True

    frmMain.ConBurialCremation.Visible = False
    frmMain.ConCauseofDeath.Visible = False
    ' The informant is shown but disabled, unlike the death screen, which enables it. Its state is
    ' restated each time because the control is shared.
    frmMain.ConInformant.Visible = True
    frmMain.ConInformant.Enabled = False
    frmMain.ConIndividualDeathPlace.Visible = False
    frmMain.ConSpouseFatherNameID.Visible = False
    frmMain.ConSpouseMotherNameID.Visible = False
    frmMain.ConSpouseFatherOccupation.Visible = False
    frmMain.ConSpouseMotherOccupation.Visible = False
    ' conMarriagePlace has its own inner ConPlaceAddress, separate from frmMain.ConPlaceAddress.
    ' The inner one gets the church-only button while the main one has it turned off below. The
    ' marriage place and date fields are shown only on this screen.
    frmMain.conMarriagePlace.Visible = True
    frmMain.conMarriagePlace.ConPlaceAddress.ChurchOnlyButton = True
    frmMain.conMarriageDate.Visible = True

    frmMain.conFatherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.ConMotherBirthPlace.Visible = BirthPlaceParentSupport
    frmMain.conFatherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.ConMotherAgeBirthDay.Visible = BirthPlaceParentSupport
    frmMain.conSpouseFatherBirthPlace.Visible = False
    frmMain.conSpouseMotherBirthPlace.Visible = False
    frmMain.ConSpouseFatherAgeBirthDay.Visible = False
    frmMain.ConSpouseMotherAgeBirthDay.Visible = False
    ' The registration person field is shown only on the birth screen. Every other PanBMDMain
    ' screen hides it.
    frmMain.conBirthRegistrationPerson.Visible = True
    frmMain.ConRegistrationOrDeathDate.Caption = "Registration Date:"

    ' The same reinsert as on the marriage, death and burial screens: the page is inserted as the
    ' third page only if it is absent, and its fonts are reapplied.
    If frmMain.TabMainDetails.Contains(frmMain.TabParents) = False Then
      frmMain.TabMainDetails.TabPages.Insert(2, frmMain.TabParents)
      SetFontOnAllSubControls(frmMain.TabParents, frmMain.Font, frmMain, Nothing, False)
    End If

    ' The title is set after the insert, so the page reads "Registration" whether it was just
    ' reinserted or already present.
    frmMain.TabParents.Text = "Registration"

    frmMain.PanBMDMain_Resize(Nothing, Nothing)

    ' The main place control drops the church-only button here, while the nested marriage-place
    ' control keeps it.
    frmMain.ConPlaceAddress.ChurchOnlyButton = False
    frmMain.ConEventDate.Caption = "Birth Date:"

    MainPanelShowHide()

    frmMain.tsbBirth.Checked = True
    frmMain.tsbBirth.Text = "Birth"

    frmMain.ConMarriageType.Visible = False

    frmMain.PanSource.TabIndex = 0
    frmMain.PanImages.TabIndex = 20
    frmMain.TabMainDetails.TabIndex = 25


    frmMain.ConPlaceAddress.TabIndex = 0
    frmMain.ConEventDate.TabIndex = 5
    frmMain.ConIndividualNameID.TabIndex = 10
    frmMain.ConFatherNameID.TabIndex = 15
    frmMain.ConMotherNameID.TabIndex = 20
    ' The hidden age/birthday field still receives its usual 25.
    frmMain.ConIndividualAgeBirthDay.TabIndex = 25
    frmMain.ConFatherOccupation.TabIndex = 30
    frmMain.ConMotherOccupation.TabIndex = 35

    ' The individual's residence (0) is followed by the parents' marriage place (3) and date (6).
    ' The father's and mother's residences, ages and birth places then follow at 10 to 35, as on
    ' the baptism screen.
    frmMain.ConIndividualResidence.TabIndex = 0
    frmMain.conMarriagePlace.TabIndex = 3

    frmMain.conMarriageDate.TabIndex = 6
    frmMain.ConFatherResidence.TabIndex = 10
    frmMain.ConMotherResidence.TabIndex = 15
    frmMain.conFatherAgeBirthDay.TabIndex = 20
    frmMain.ConMotherAgeBirthDay.TabIndex = 25
    frmMain.conFatherBirthPlace.TabIndex = 30
    frmMain.ConMotherBirthPlace.TabIndex = 35

    ' On the "Registration" page the order is the registration person, then the registration date,
    ' then the informant.
    frmMain.conBirthRegistrationPerson.TabIndex = 0
    frmMain.ConRegistrationOrDeathDate.TabIndex = 5
    frmMain.ConInformant.TabIndex = 10

    frmMain.ConRefIDOther.TabIndex = 0
    frmMain.ConMinister.TabIndex = 1
    frmMain.ConLinkedIndividuals.TabIndex = 2

    frmMain.ConMinister.LabelText = "Registrar:"

    Opt.UpdateCustomIDDisplay()

    frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab

  End Sub

  ''' <summary>
  ''' Shared setup for the will/probate and MI screens, chosen by CurrentEntryType. It moves the
  ''' source, images, place and reference controls through AddControlToPanel instead of onto
  ''' PanBMDMain, and lays out through PanProbateMIMain_Resize. It sets no field visibility,
  ''' captions or tab order of its own.
  ''' </summary>
  Public Sub SetupProbateMIScreen()


    'Main Screen Setup
    frmMain.SourceListDisplay(False)
    frmMain.CmdAutoText.Enabled = True
    ' Only the exact string "07" checks the probate button. Any other value checks the MI button.
    If CurrentEntryType = "07" Then
      frmMain.tsbProbate.Checked = True
      frmMain.tsbProbate.Text = "Will/Probate"
    Else
      frmMain.tsbMI.Checked = True
      frmMain.tsbMI.Text = "MI"
    End If

    AddControlToPanel(frmMain.PanProbateMIMain, frmMain.PanSource)
    AddControlToPanel(frmMain.PanProbateMIMain, frmMain.PanImages)
    ' The place control's panel is chosen by a separate test. "08" puts it on PanProbateMIMain,
    ' and any other value, "07" included, puts it on PanCensusMain. So an entry type of "07" gives
    ' a checked probate button with the place control on PanCensusMain.
    If CurrentEntryType = "08" Then
      AddControlToPanel(frmMain.PanProbateMIMain, frmMain.ConPlaceAddress)
    Else
      AddControlToPanel(frmMain.PanCensusMain, frmMain.ConPlaceAddress)
    End If
    AddControlToPanel(frmMain.PanProbateMIMain, frmMain.ConRefIDOther)

    ' As on the baptism, marriage and burial screens, the shared place control offers its
    ' church-only button here.
    frmMain.ConPlaceAddress.ChurchOnlyButton = True

    MainPanelShowHide()

    ' The panel's resize handler is called directly after MainPanelShowHide, and Refresh then
    ' repaints the form at once.
    frmMain.PanProbateMIMain_Resize(Nothing, Nothing)

    frmMain.Refresh()

  End Sub

  ''' <summary>
  ''' Owner-draw routine for one header of a clsExtendedTabControl, fed with DrawItem event
  ''' arguments. It paints the header in the page's own BackColor and ForeColor, then covers the
  ''' area right of the last header with FormBackColor. The caller must pass the tab control as
  ''' sender, or the CType cast throws InvalidCastException. e.Index must be a valid page index.
  ''' </summary>
  Public Sub DrawTabColor(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs, FocusedBackColor As Color, FocusedForeColor As Color, NonFocusedBackColor As Color, NonFocusedForeColor As Color, FormBackColor As Color)
  Dim g As Graphics
  Dim s As SolidBrush
  Dim TabRect As Rectangle
    ' The filler strip starts BarHeight (5) pixels above the top of the last header's rectangle
    ' and is that much taller than the header.
    Const BarHeight As Integer = 5
  Dim Page As TabPage = CType(sender, clsExtendedTabControl).TabPages(e.Index)

    ' Because sender is typed Object, the members used inside this With block (GetTabRect,
    ' TabPages and Width) are resolved at run time through late binding.
    With sender
      g = e.Graphics
      s = New SolidBrush(Page.BackColor)
      g.FillRectangle(s, e.Bounds)
      ' Each SolidBrush is disposed as soon as its fill is done, so a GDI brush is not held
      ' between paint calls.
      s.Dispose()

      Dim r As Rectangle = e.Bounds
      ' The selected header's text moves 1 pixel right and 2 up; every other header's moves 1
      ' right and 1 down. The selected caption therefore sits 3 pixels higher than the rest.
      If e.State = DrawItemState.Selected Then
        r.Offset(1, -2)
      Else
        r.Offset(1, 1)
      End If

      TextRenderer.DrawText(g, Page.Text, e.Font, r, Page.ForeColor)

      ' This filler is repainted for every header drawn, not just the last. For example, with a
      ' last tab at X 150, Width 80, Y 2 and Height 20 on a 600-pixel-wide control, RectF starts
      ' at x 230 and y -3, and is 370 wide and 25 high, reaching from the last header's right edge
      ' to the control's right edge.
      TabRect = .GetTabRect(.TabPages.Count - 1)
      Dim RectF As New System.Drawing.RectangleF(TabRect.X + TabRect.Width, TabRect.Y - BarHeight, .Width - (TabRect.X + TabRect.Width), TabRect.Height + BarHeight)
      Dim b As New SolidBrush(FormBackColor)
      e.Graphics.FillRectangle(b, RectF) 'This will blend the bottom of the tabcontrol with the form.
      b.Dispose()

    End With

  End Sub

End Module
