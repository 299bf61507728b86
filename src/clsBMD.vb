' Validates the names entered on the main form for a death, burial or cremation entry and for a
' marriage entry, and prepares the GEDCOM tree for them. Each path checks the individual and
' relatives in a fixed order, may offer the births and deaths dialogs, and then aborts if a dialog
' is cancelled or the GEDCOM file on disk changed after CurrentGEDCOMFileChangeDate. On success it
' creates records for new names, copies unlinked records into the tree and stores the resulting
' IDs in this class's ID fields. The marriage path also picks or creates the family joining the
' two spouses and may remove an existing marriage fact. Clear and
' ClearIndividualBirthDeathBurialDetails reset this shared state, rebuilding the birth, death and
' burial lists with empty entries rather than leaving them with no items.
Partial Public Class clsBMD

    'Individual ID is within the main GEDCOM tree index

    Public MarriageFamilyIDStr As String ' relevant family in the GEDCOM tree, or ""
    Public MarriageFact As clsGEDCOMNode

    ''' <summary>
    ''' Sets every ID field to -1 and every text field to "". A value of -1 marks no record: a
    ''' FamilyID of -1 later means a new family must be made. The detail lists are then rebuilt so
    ''' they hold empty slots.
    ''' </summary>
    Sub Clear()
        IndividualIDstr = ""
        FatherIDstr = ""
        MotherIDstr = ""
        IndividualID = -1
        FatherID = -1
        MotherID = -1
        SpouseID = -1
        SpouseFatherID = -1
        SpouseMotherID = -1
        FamilyID = -1
        ClearIndividualBirthDeathBurialDetails()
        MarriageRecord = False
        MarriageFamilyIDStr = ""
        MarriageNew = False
        MarriagePlace = ""
        MarriageAddress = ""
        MarriageDate = ""
        MarriageCitation = False
    End Sub

    ''' <summary>
    ''' Empties the three lists and refills each with maxNdx + 1 fresh clsBirthDeathBurialDetails
    ''' objects, so all three always have the same length. With the default maxNdx of 5 the loop
    ''' runs for cnt 0 to 5, giving 6 entries per list.
    ''' </summary>
    Sub ClearIndividualBirthDeathBurialDetails()
        Dim cnt As Integer
        Dim maxNdx As Integer
        IndividualBirthList.Clear()
        IndividualDeathList.Clear()
        IndividualBurialList.Clear()
        cnt = 0
        maxNdx = 5
        ' For entry types 07 and 08 the length follows the probate control's individual count:
        ' with 4 individuals maxNdx is 3 and each list gets 4 entries. The loop tests only at its
        ' end, so a count of 0 (maxNdx -1) still yields one entry.
        If CurrentEntryType = "07" Or CurrentEntryType = "08" Then
            maxNdx = frmMain.conProbateMI.Individuals.Count - 1
        End If
        Do
            IndividualBirthList.Add(New clsBirthDeathBurialDetails)
            IndividualDeathList.Add(New clsBirthDeathBurialDetails)
            IndividualBurialList.Add(New clsBirthDeathBurialDetails)
            cnt += 1
        Loop While cnt <= maxNdx
    End Sub

    ''' <summary>
    ''' Checks that an individual is chosen and that each filled name field passes its check, then
    ''' optionally shows the births and deaths dialogs. It returns False with the detail lists
    ''' cleared if either dialog is cancelled or the file changed. Otherwise it creates records for
    ''' new names, copies unlinked records into the tree and stores the four IDs.
    ''' </summary>
    Function ValidateAndAddIndividualsBurialDeathEntry() As Boolean
        Dim BMDName As String
        If CurrentEntryType = "05" Then
            If frmMain.ConBurialCremation.Option1Selected Then
                BMDName = "burial"
            Else
                BMDName = "cremation"
            End If
        Else
            BMDName = "death"
        End If
        ' Checks run in the order individual, spouse, father, mother, and the first failure
        ' returns False. AndAlso means ValidateCheckEntry is only called when ValidateIsEntry
        ' reports an entry, so empty fields pass.
        If frmMain.ConIndividualNameID.IndividualID(True) = -1 Then
            ASMessageBox("You have not specified the individual for this " & BMDName & "!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        ElseIf frmMain.ConIndividualNameID.ValidateIsEntry AndAlso
               Not frmMain.ConIndividualNameID.ValidateCheckEntry("a " & BMDName & " for a new individual") Then
            Return False
        ElseIf frmMain.ConSpouseNameID.ValidateIsEntry() AndAlso
               Not frmMain.ConSpouseNameID.ValidateCheckEntry("a spouse for this individual") Then
            Return False
        ElseIf frmMain.ConFatherNameID.ValidateIsEntry() AndAlso
                Not frmMain.ConFatherNameID.ValidateCheckEntry("a father for this individual") Then
            Return False
        ElseIf frmMain.ConMotherNameID.ValidateIsEntry() AndAlso
                Not frmMain.ConMotherNameID.ValidateCheckEntry("a mother for this individual") Then
            Return False
        Else
            ' One flag covers both a cancelled dialog and a file changed on disk, so both lead to
            ' the same abort path below.
            Dim BMDFileChanged As Boolean = False
            'check if file has been changed by another user; if not, add dates and places
            If Opt.GetBooleanValue("BirthEvents", CurrentEntryType) Then
                Dim OfferBirth As Boolean = False
                ' The births dialog is offered when the individual has an age, birth date, place
                ' or address, or when the BirthEventsAlwaysOffer option is set. Otherwise, with
                ' BirthPlaceParentSupport, one checked spouse, father or mother field that has an
                ' entry and birth information is enough.
                If frmMain.ConIndividualAgeBirthDay.HasAgeOrDOB() OrElse frmMain.ConIndividualBirthPlace.HasPlaceorAddress() OrElse Opt.GetBooleanValue("BirthEventsAlwaysOffer", CurrentEntryType) Then
                    OfferBirth = True
                ElseIf BirthPlaceParentSupport Then
                    If frmMain.ConSpouseNameID.Checked And frmMain.ConSpouseNameID.ValidateIsEntry() And
                          (frmMain.ConSpouseAgeBirthDay.HasAgeOrDOB() OrElse frmMain.ConSpouseBirthPlace.HasPlaceorAddress()) Then
                        OfferBirth = True
                    ElseIf frmMain.ConFatherNameID.Checked And frmMain.ConFatherNameID.ValidateIsEntry() And
                              (frmMain.conFatherAgeBirthDay.HasAgeOrDOB() OrElse frmMain.conFatherBirthPlace.HasPlaceorAddress()) Then
                        OfferBirth = True
                    ElseIf frmMain.ConMotherNameID.Checked And frmMain.ConMotherNameID.ValidateIsEntry() And
                            (frmMain.ConMotherAgeBirthDay.HasAgeOrDOB() OrElse frmMain.ConMotherBirthPlace.HasPlaceorAddress()) Then
                        OfferBirth = True
                    End If
                End If
                If OfferBirth Then
                    Dim frm As New frmBMDBirths
                    ChangeStartUpPositionIfNecessary(frm, frmMain)
                    frm.BirthMode = frmBMDBirths.Modetypes.Birth
                    frm.ShowDialog()
                    ' Cancelling the births dialog aborts the whole entry, and the test on
                    ' BMDFileChanged below then skips the deaths dialog.
                    If frm.Cancelled Then
                        BMDFileChanged = True
                    End If
                    frm.Dispose()
                End If
            End If
            If Not BMDFileChanged Then
                ' BMDDeathsToRecord and the DeathEvents option must both be true for the deaths
                ' dialog to appear.
                If BMDDeathsToRecord() And Opt.GetBooleanValue("DeathEvents", CurrentEntryType) Then
                    Dim frm As New frmBMDBirths
                    ChangeStartUpPositionIfNecessary(frm, frmMain)
                    frm.BirthMode = frmBMDBirths.Modetypes.Death
                    frm.ShowDialog()
                    If frm.Cancelled Then
                        BMDFileChanged = True
                    End If
                    frm.Dispose()
                End If
            End If
            ' Runs even when no dialog was shown, so a file change on its own is enough to abort.
            If GetFileChangeDate(CurrentGEDCOMFilePath) > CurrentGEDCOMFileChangeDate Then
                BMDFileChanged = True
            End If
            ' On abort the detail lists are rebuilt empty and frmMain.Saving is set to False, so
            ' nothing gathered by the dialogs is kept.
            If BMDFileChanged Then
                BMDFunctions.ClearIndividualBirthDeathBurialDetails()
                frmMain.Saving = False
                Return False
            Else
                ' Name records are created and unlinked records copied into the tree first, and
                ' the IDs are read from the controls only after these calls.
                frmMain.ConIndividualNameID.NameChangeCreateRecord()
                frmMain.ConFatherNameID.NameChangeCreateRecord()
                frmMain.ConMotherNameID.NameChangeCreateRecord()
                frmMain.ConSpouseNameID.NameChangeCreateRecord()
                CopyUnlinkedRecordsToTree()
                IndividualID = frmMain.ConIndividualNameID.IndividualID(True)
                FatherID = frmMain.ConFatherNameID.IndividualID(True)
                MotherID = frmMain.ConMotherNameID.IndividualID(True)
                SpouseID = frmMain.ConSpouseNameID.IndividualID(True)
                Return True
            End If
        End If
    End Function


    ''' <summary>
    ''' Follows the same flow as the death entry with these differences: the individual and spouse
    ''' are both required and always checked, the spouse's parents are validated too, and the two
    ''' people must differ. It then chooses the family for the marriage, offers the dialogs, and on
    ''' success creates or extends the family, removing any existing marriage fact once the user
    ''' confirms.
    ''' </summary>
    Function ValidateAndAddIndividualsMarriageEntry() As Boolean
        If frmMain.ConIndividualNameID.IndividualID(True) = -1 Then
            ASMessageBox("You have not specified the individual for this marriage!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        ElseIf frmMain.ConSpouseNameID.IndividualID(True) = -1 Then
            ASMessageBox("You have not specified the spouse for this marriage!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        ElseIf Not frmMain.ConIndividualNameID.ValidateCheckEntry("a marriage for a new individual") Then
            Return False
        ElseIf Not frmMain.ConSpouseNameID.ValidateCheckEntry("a marriage for a new spouse") Then
            Return False
        ElseIf frmMain.ConFatherNameID.ValidateIsEntry() AndAlso
               Not frmMain.ConFatherNameID.ValidateCheckEntry("a father for this individual") Then
            Return False
        ElseIf frmMain.ConMotherNameID.ValidateIsEntry() AndAlso
               Not frmMain.ConMotherNameID.ValidateCheckEntry("a mother for this individual") Then
            Return False
        ElseIf frmMain.ConSpouseFatherNameID.ValidateIsEntry() AndAlso
               Not frmMain.ConSpouseFatherNameID.ValidateCheckEntry("a father for this spouse") Then
            Return False
        ElseIf frmMain.ConSpouseMotherNameID.ValidateIsEntry() AndAlso
               Not frmMain.ConSpouseMotherNameID.ValidateCheckEntry("a mother for this spouse") Then
            Return False
        ElseIf frmMain.ConIndividualNameID.IndividualID(True) = frmMain.ConSpouseNameID.IndividualID(True) Then
            ASMessageBox("You have specified the individual and their spouse to be the same person!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        Else
            Dim Family As clsGEDCOMTree.IndividualIDAndFamilyIDStruc
            Dim FamilyList As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc)
            Dim SpouseFamilyList As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc)
            Dim Items As List(Of strucListbox) = Nothing
            Dim ListItem As strucListbox

            IndividualID = frmMain.ConIndividualNameID.IndividualID(True)
            SpouseID = frmMain.ConSpouseNameID.IndividualID(True)
            ' get list of all individuals's marriages
            FamilyList = GL.GetIndividualsSpouses(IndividualID)
            ' SpouseFound holds the FamilyList index of the first family joining the individual
            ' and spouse, and a second such family sets MultipleSpouseMatch. NoSpouseMatch is set
            ' when any family has partner -1.
            Dim SpouseFound As Long = -1 'marriage exists between individual and spouse
            Dim MultipleSpouseMatch = False
            Dim NoSpouseMatch = False
            ' This local FamilyID hides the class field of the same name, which is why the field
            ' is written through Me at the end.
            Dim FamilyID As Long = -1
            For Each Family In FamilyList
                If Family.IndividualID = SpouseID Then
                    If SpouseFound > -1 Then
                        MultipleSpouseMatch = True
                    Else
                        SpouseFound = FamilyList.IndexOf(Family)
                    End If
                ElseIf Family.IndividualID = -1 Then
                    NoSpouseMatch = True
                End If
            Next
            Items = New List(Of ModListboxFunctions.strucListbox)
            ' Holds the Items index of the last family joining both people and is passed to the
            ' chooser as its starting row. It stays 0 when there is no such family.
            Dim SpouseFamilyListStartIndex As Integer = 0
            Dim SpouseFamilyID As Integer = -1 ' acting as boolean as well as ID
            ' True exactly when FamilyList has a family with this spouse or with partner -1, the
            ' only kinds the loop below lists.
            If NoSpouseMatch Or MultipleSpouseMatch Or Not (SpouseFound = -1) Then
                For Each Family In FamilyList
                    If Family.IndividualID = SpouseID Then
                        ListItem.Data = "Existing family consisting of these two individuals (Family ID:" & Family.FamilyID.ToString & ")" & MarriageDateEnding(Family.FamilyID)
                        ListItem.Value = FamilyList.IndexOf(Family)
                        Items.Add(ListItem)
                        SpouseFamilyListStartIndex = Items.IndexOf(ListItem)
                        ' When NewSpouseFamily reports true for a family joining the two, that
                        ' family's ID is used directly and the chooser below is skipped.
                        If NewSpouseFamily(Family.FamilyID) Then SpouseFamilyID = CInt(Family.FamilyID)
                    ElseIf Family.IndividualID = -1 Then
                        ListItem.Data = "Existing family of " & GL.NameForenamesSurname(IndividualID, False, "") & " and unknown spouse (Family ID:" & Family.FamilyID.ToString & ")" & MarriageDateEnding(Family.FamilyID)
                        ListItem.Value = FamilyList.IndexOf(Family)
                        Items.Add(ListItem)
                    End If
                Next
            End If
            ' Only the spouse's families with an unknown partner are listed. Their Value is the
            ' SpouseFamilyList index plus 1000, which keeps them apart from the individual's
            ' families. Example: a spouse list of [{partner 7, family 20}, {partner -1, family
            ' 21}] gives one item with Value 1001.
            SpouseFamilyList = GL.GetIndividualsSpouses(SpouseID) ' get list of spouse's spouses
            For Each SpouseFamily In SpouseFamilyList
                If SpouseFamily.IndividualID = -1 Then
                    ListItem.Data = "Existing family of " & GL.NameForenamesSurname(SpouseID, False, "") & " and unknown spouse (Family ID:" & SpouseFamily.FamilyID.ToString & ")" & MarriageDateEnding(SpouseFamily.FamilyID)
                    ListItem.Value = SpouseFamilyList.IndexOf(SpouseFamily) + 1000
                    Items.Add(ListItem)
                End If
            Next

            Dim IndividualToAdd = False
            Dim SpouseToAdd = False
            ' There are three outcomes: a family found through NewSpouseFamily is used, a
            ' non-empty list is shown to the user, or, with no candidates, FamilyID stays -1 and a
            ' new family is made later.
            If SpouseFamilyID > -1 Then
                FamilyID = SpouseFamilyID
            ElseIf Items.Count > 0 Then
                ' The create option is added last with Value -1, so choosing it leaves FamilyID at
                ' -1.
                ListItem.Data = "Create new family for these individuals"
                ListItem.Value = -1
                Items.Add(ListItem)
                Dim frm As New frmMainChooseFamily
                ChangeStartUpPositionIfNecessary(frm, frmMain)
                frm.Caption = "Optionally, select a family for these individuals:"
                frm.YesNoCancelButtons = False
                frm.ShowDialog(Items, SpouseFamilyListStartIndex)
                If frm.Cancelled Then
                    frm.Dispose()
                    Return False
                End If
                If frm.ReturnItem.Value = -1 Then
                    FamilyID = -1
                    frm.Dispose()
                Else
                    Dim ReturnFamily As clsGEDCOMTree.IndividualIDAndFamilyIDStruc
                    ' Values below 1000 index FamilyList, and values of 1000 or more index
                    ' SpouseFamilyList after 1000 is subtracted. If the chosen family has an
                    ' unknown partner, the missing person is added to it: the spouse when it came
                    ' from the individual's list, the individual when it came from the spouse's
                    ' list.
                    If frm.ReturnItem.Value < 1000 Then
                        ReturnFamily = FamilyList(CInt(frm.ReturnItem.Value))
                        If ReturnFamily.IndividualID = -1 Then SpouseToAdd = True
                    Else
                        ReturnFamily = SpouseFamilyList(CInt(frm.ReturnItem.Value - 1000))
                        If ReturnFamily.IndividualID = -1 Then IndividualToAdd = True
                    End If
                    frm.Dispose()
                    FamilyID = ReturnFamily.FamilyID
                End If
            End If
            ' if no family yet, will add a new family (with ID = -1 to as yet undefined new family ID)

            Dim BMDFileChanged As Boolean = False
            ' The birth test adds the spouse's own age, birth date, place and address to the
            ' individual's. With BirthPlaceParentSupport it looks at all four parents.
            If Opt.GetBooleanValue("BirthEvents", CurrentEntryType) Then
                Dim OfferBirth As Boolean = False
                If frmMain.ConIndividualAgeBirthDay.HasAgeOrDOB() OrElse frmMain.ConSpouseAgeBirthDay.HasAgeOrDOB() OrElse frmMain.ConIndividualBirthPlace.HasPlaceorAddress() OrElse frmMain.ConSpouseBirthPlace.HasPlaceorAddress() OrElse Opt.GetBooleanValue("BirthEventsAlwaysOffer", CurrentEntryType) Then
                    OfferBirth = True
                ElseIf BirthPlaceParentSupport Then
                    If frmMain.ConFatherNameID.Checked And frmMain.ConFatherNameID.ValidateIsEntry() And
                              (frmMain.conFatherAgeBirthDay.HasAgeOrDOB() OrElse frmMain.conFatherBirthPlace.HasPlaceorAddress()) Then
                        OfferBirth = True
                    ElseIf frmMain.ConMotherNameID.Checked And frmMain.ConMotherNameID.ValidateIsEntry() And
                            (frmMain.ConMotherAgeBirthDay.HasAgeOrDOB() OrElse frmMain.ConMotherBirthPlace.HasPlaceorAddress()) Then
                        OfferBirth = True
                    ElseIf frmMain.ConSpouseFatherNameID.Checked And frmMain.ConSpouseFatherNameID.ValidateIsEntry() And
                            (frmMain.ConSpouseFatherAgeBirthDay.HasAgeOrDOB() OrElse frmMain.conSpouseFatherBirthPlace.HasPlaceorAddress()) Then
                        OfferBirth = True
                    ElseIf frmMain.ConSpouseMotherNameID.Checked And frmMain.ConSpouseMotherNameID.ValidateIsEntry() And
                            (frmMain.ConSpouseMotherAgeBirthDay.HasAgeOrDOB() OrElse frmMain.conSpouseMotherBirthPlace.HasPlaceorAddress()) Then
                        OfferBirth = True
                    End If
                End If
                If OfferBirth Then
                    Dim frm As New frmBMDBirths
                    ChangeStartUpPositionIfNecessary(frm, frmMain)
                    frm.BirthMode = frmBMDBirths.Modetypes.Birth
                    frm.ShowDialog()
                    If frm.Cancelled Then
                        BMDFileChanged = True
                    End If
                    frm.Dispose()
                End If
            End If
            If Not BMDFileChanged Then
                If BMDDeathsToRecord() And Opt.GetBooleanValue("DeathEvents", CurrentEntryType) Then
                    Dim frm As New frmBMDBirths
                    ChangeStartUpPositionIfNecessary(frm, frmMain)
                    frm.BirthMode = frmBMDBirths.Modetypes.Death
                    frm.ShowDialog()
                    If frm.Cancelled Then
                        BMDFileChanged = True
                    End If
                    frm.Dispose()
                End If
            End If
            If GetFileChangeDate(CurrentGEDCOMFilePath) > CurrentGEDCOMFileChangeDate Then
                BMDFileChanged = True
            End If
            ' This abort comes before the name records and family links below are written.
            If BMDFileChanged Then
                BMDFunctions.ClearIndividualBirthDeathBurialDetails()
                frmMain.Saving = False
                Return False
            Else
                frmMain.ConIndividualNameID.NameChangeCreateRecord()
                frmMain.ConFatherNameID.NameChangeCreateRecord()
                frmMain.ConMotherNameID.NameChangeCreateRecord()
                frmMain.ConSpouseNameID.NameChangeCreateRecord()
                frmMain.ConSpouseFatherNameID.NameChangeCreateRecord()
                frmMain.ConSpouseMotherNameID.NameChangeCreateRecord()
                ' A new family gets a temporary ID from NewOriginalID. Both people get a FAMS link
                ' and a family role: WIFE when the gender is "F", and HUSB for any other value,
                ' including a blank one.
                If FamilyID = -1 Then
                    Dim FamOrigID = NewOriginalID()
                    CreateNewIndividualFamily(FamOrigID)
                    CreateNewIndividualFamSorC("FAMS", FamOrigID, IndividualID.ToString)
                    CreateNewIndividualFamSorC("FAMS", FamOrigID, SpouseID.ToString)
                    If frmMain.ConIndividualNameID.IndividualGender = "F" Then
                        CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamOrigID, IndividualID.ToString)
                    Else
                        CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamOrigID, IndividualID.ToString)
                    End If
                    If frmMain.ConSpouseNameID.IndividualGender = "F" Then
                        CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamOrigID, SpouseID.ToString)
                    Else
                        CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamOrigID, SpouseID.ToString)
                    End If
                    ' The real family ID is looked up from the temporary ID only after the new
                    ' records have been copied into the tree.
                    CopyUnlinkedRecordsToTree()
                    FamilyID = NewRecordsReturnFamilyIDFromTempID(FamOrigID)
                Else
                    ' add either spouse or individual to other spouse's spouse family
                    If SpouseToAdd Then
                        ' Existing families are referred to by FamilyID.ToString rather than a
                        ' temporary ID. At most one of SpouseToAdd and IndividualToAdd is set,
                        ' because the chosen family came from only one of the two lists.
                        CreateNewIndividualFamSorC("FAMS", FamilyID.ToString, SpouseID.ToString)
                        If frmMain.ConSpouseNameID.IndividualGender = "F" Then
                            CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyID.ToString, SpouseID.ToString)
                        Else
                            CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyID.ToString, SpouseID.ToString)
                        End If
                    End If
                    If IndividualToAdd Then
                        CreateNewIndividualFamSorC("FAMS", FamilyID.ToString, IndividualID.ToString)
                        If frmMain.ConIndividualNameID.IndividualGender = "F" Then
                            CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyID.ToString, IndividualID.ToString)
                        Else
                            CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyID.ToString, IndividualID.ToString)
                        End If
                    End If
                    ' Called on this branch too, so records created above are copied in before the
                    ' marriage node is looked up.
                    CopyUnlinkedRecordsToTree()
                    ' check if marriage fact is still in record
                    Dim MarriageNode = GL.GetMarriageNode(FamilyID)
                    CopyCitations.Clear()
                    If MarriageNode IsNot Nothing Then
                        Dim ExistingFact = GL.GetMarriageFactFromNode(MarriageNode)
                        Dim ExistingFactText As String = "Date: "
                        ' Date, place and address each show "<Not recorded>" when missing or of
                        ' length 0, so the user always sees all three lines.
                        If ExistingFact.FactDate IsNot Nothing AndAlso ExistingFact.FactDate.Length > 0 Then
                            ExistingFactText &= ReturnDateDescriptionFromGEDCOMDate(ExistingFact.FactDate)
                        Else
                            ExistingFactText &= "<Not recorded>"
                        End If
                        ExistingFactText &= vbNewLine & "Place: "
                        If ExistingFact.Place IsNot Nothing AndAlso ExistingFact.Place.Length > 0 Then
                            ExistingFactText &= ExistingFact.Place
                        Else
                            ExistingFactText &= "<Not recorded>"
                        End If
                        ExistingFactText &= vbNewLine & "Address: "
                        If ExistingFact.Address IsNot Nothing AndAlso ExistingFact.Address.Length > 0 Then
                            ExistingFactText &= ExistingFact.Address
                        Else
                            ExistingFactText &= "<Not recorded>"
                        End If
                        Dim A As frmExistingFact
                        A = New frmExistingFact
                        ChangeStartUpPositionIfNecessary(A, frmMain)
                        ImageViewerOnTopCheckBefore()
                        Dim DialogueResult = A.ShowDialog(MarriageNode, "", ExistingFactText)
                        A.Dispose()
                        ImageViewerOnTopCheckAfter()
                        ' Only Cancel aborts, and by then the name records and family links from
                        ' the steps above have already been created. Any other result deletes the
                        ' old marriage node and logs the deletion against the family.
                        If DialogueResult = DialogResult.Cancel Then
                            BMDFunctions.ClearIndividualBirthDeathBurialDetails()
                            frmMain.Saving = False
                            Return False
                        End If
                        GL.DeleteNode(MarriageNode, False)
                        AncestralSourcesGlobals.ASLog.AddSubEntry(clsLog.EntryTypesEnum.asFamily, CStr(FamilyID), clsLog.EntryTypesEnum.asFactDelete, "Marriage")
                    End If
                End If
                ' Me is needed because the local FamilyID declared above hides the field. The
                ' parent IDs are read only after the name records were created.
                Me.FamilyID = FamilyID
                FatherID = frmMain.ConFatherNameID.IndividualID(True)
                MotherID = frmMain.ConMotherNameID.IndividualID(True)
                SpouseFatherID = frmMain.ConSpouseFatherNameID.IndividualID(True)
                SpouseMotherID = frmMain.ConSpouseMotherNameID.IndividualID(True)
                Return True
            End If

        End If
    End Function

    ''' <summary>
    ''' In Visual Basic, And binds tighter than Or, so each relative's three conditions group
    ''' together. Neither operator short-circuits, so every call in a tested condition runs. Father
    ''' and mother are checked for every type, the spouse's parents only for 03 and the spouse for
    ''' 04 and 05, while type 05 returns True regardless.
    ''' </summary>
    Private Function BMDDeathsToRecord() As Boolean
        If frmMain.ConFatherNameID.Deceased And frmMain.ConFatherNameID.Checked And frmMain.ConFatherNameID.ValidateIsEntry Or
           frmMain.ConMotherNameID.Deceased And frmMain.ConMotherNameID.Checked And frmMain.ConMotherNameID.ValidateIsEntry Then
            Return True
        ElseIf CurrentEntryType = "03" And
               (frmMain.ConSpouseFatherNameID.Deceased And frmMain.ConSpouseFatherNameID.Checked And frmMain.ConSpouseFatherNameID.ValidateIsEntry Or
                frmMain.ConSpouseMotherNameID.Deceased And frmMain.ConSpouseMotherNameID.Checked And frmMain.ConSpouseMotherNameID.ValidateIsEntry) Then
            Return True
        ElseIf (CurrentEntryType = "04" Or CurrentEntryType = "05") And
                (frmMain.ConSpouseNameID.Deceased And frmMain.ConSpouseNameID.Checked And frmMain.ConSpouseNameID.ValidateIsEntry) Then
            Return True
        ElseIf CurrentEntryType = "05" Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns "" when the family has no first marriage date or its description is empty. Otherwise
    ''' it returns the description prefixed with ". Date: ", ready to follow the closing bracket of
    ''' the family ID in a chooser line.
    ''' </summary>
    Private Function MarriageDateEnding(FamilyID As Long) As String
        Dim Result As String
        Result = GL.GetFirstMarriageDateForFamilyRecord(FamilyID)
        If Result <> "" Then
            Result = ReturnDateDescriptionFromGEDCOMDate(Result)
            If Result <> "" Then
                Result = ". Date: " & Result
            End If
        End If
        Return Result
    End Function


End Class
