Partial Public Class clsBMD


    ''' <summary>
    ''' Writes every fact, citation and link for the current entry into the open tree and logs each
    ''' change. The entry type code picks the main event: "02" is baptism or christening, "03" is
    ''' marriage on the family, "04" is death, "05" is burial or cremation and "06" is birth. The
    ''' steps run in this order: repository and source, person citations, associations, the main
    ''' event, the informant and witnesses on that event, residences, occupations, religion,
    ''' informant residence, a marriage from a birth entry, extra birth and death facts,
    ''' new-individual citations, and flags. Later steps read TagNode and AssocIndsAdded from
    ''' earlier ones, so the order matters.
    ''' </summary>
    Private Sub SaveBMDEventsToTree(ByVal CurrentEntryType As String, ByVal sourceid As Long, ByVal Noteid As Long, ByVal WhereInSource As String,
                               ByVal CitationEntryDate As String, ByVal CitationText As String, ByVal RTFModeOn As Boolean)

        'Note this is only called when the ASR File method is being used

        'Find the citation assessment
        Dim Assessment As String = GetAssessment(CurrentEntryType)

        'Variables for the image information
        Dim ImageCount As Integer = 0
        ' ImageCountMainFact is the image count for secondary facts: occupations, religion, extra
        ' birth and death facts, amended marriages and new-individual citations. Person citations
        ' get only a yes/no from it. ImageCount is used for the main event, residences,
        ' associations and witnesses. Both stay 0 unless Method is 2. For example, Method 2 with
        ' Method2AddImages = 3 gives ImageCount = 3, and ImageCountMainFact = 3, or 0 when
        ' Method2AddImagesJustMainFact is set.
        Dim ImageCountMainFact As Integer = 0
        If Opt.GetIntegerValue("Method", CurrentEntryType) = 2 Then
            ImageCount = Opt.GetIntegerValue("Method2AddImages", CurrentEntryType)
            If Opt.GetBooleanValue("Method2AddImagesJustMainFact", CurrentEntryType) Then
                ImageCountMainFact = 0
            Else
                ImageCountMainFact = ImageCount
            End If
        End If

        ' --------------------------------------------------
        ' This section deals with saving the source template fields and citations
        ' --------------------------------------------------

        Dim SourceTemplate As clsSourceTemplateAS = Nothing

        ' Template fields and citations are saved only when all of these hold: the entry type is
        ' not "10", TemplatedSources is set, the file's major version is 7 or more, and a template
        ' exists with DataSaved. In every other case the repository is still saved, and
        ' SourceTemplate stays Nothing for all later calls.
        If CurrentEntryType <> "10" AndAlso Opt.GetBooleanValue("TemplatedSources", "00") AndAlso GL.VersionFHMajor >= 7 AndAlso Not SourceTemplateToAdd Is Nothing AndAlso SourceTemplateToAdd.DataSaved Then
            'Save individual fields and citations 
            'All citations are source template ones (and only if version 7 or above
            'Only save these if they are to be displayed

            'Save the repository information on the source (if needs be using source template values)
            Dim IsTemplatedRepositoryEntered As Boolean = False
            ' True when duplication is requested or the template has no repository fields of its
            ' own.
            If Opt.GetBooleanValue("TemplatedSourcesDuplicateRepository", "00") OrElse Not SourceTemplateToAdd.ContainsRepository Then
                IsTemplatedRepositoryEntered = True
            End If
            SaveRepositoryInformation(sourceid, IsTemplatedRepositoryEntered)

            'now save the source itself and get the source id
            If (Opt.GetIntegerValue("Method", CurrentEntryType) = ESourceTitleMethod.eMethodTemplate Or (Opt.GetIntegerValue("Method", CurrentEntryType) = 2 And CType(frmMain.DDLSources.SelectedItem, ModListboxFunctions.strucListbox).Value = -1)) Then
                SourceTemplateToAdd.SaveSourceTemplateToSource(GL, sourceid)
            End If


            ' SourceTemplate reaches the later citations only when the template has citation
            ' fields; otherwise every later call gets Nothing.
            If SourceTemplateToAdd.HasCitationFields Then
                'We record that this is relevant so that it is recorded in each of the citations created on this source id (possibly multiple asif FH files)
                SourceTemplate = SourceTemplateToAdd
            End If
        Else
            'Not using Source templates so need to save the repository anyway (so that it occurs in the exports)
            SaveRepositoryInformation(sourceid, True)
        End If

        'Create a list of individuals we have recorded this individual against 
        'This list is used to make sure that we record each individual only once when boost alive is used
        'Otherwise an individual recorded in one field (eg Mother) AND another (eg Associated individuals) would have their person citation listed twice
        Dim PersonCitationIndividuals As New List(Of Long)

#Region " Boost people alive "


        'Boost people alive also satisfies these boost individuals who will definitly be alive
        'Not wholly satisfactory in that it is saved even if boost alive is not selected
        'NOTE The individual being created is always done through the replace individual or add new individual code as appropriate


        If IndividualID <> -1 Then
            'Creating Person Citations for the main individual
            SaveCreateWholePersonCitation(IndividualID, sourceid, Noteid, WhereInSource, CitationEntryDate, CitationText, Assessment, ImageCountMainFact <> 0, RTFModeOn, SourceTemplate)
            ' The main individual, parents, spouse and spouse's parents are added to the list
            ' without checking it. The informant and associated individuals below are skipped if
            ' already present, so a person named twice gets one person citation.
            PersonCitationIndividuals.Add(IndividualID)
        End If
        If FatherID <> -1 And frmMain.ConFatherNameID.Checked Then
            'Creating Person Citations for the Father
            SaveCreateWholePersonCitation(FatherID, sourceid, Noteid, WhereInSource, CitationEntryDate, CitationText, Assessment, ImageCountMainFact <> 0, RTFModeOn, SourceTemplate)
            PersonCitationIndividuals.Add(FatherID)
        End If
        If MotherID <> -1 And frmMain.ConMotherNameID.Checked Then
            'Creating Person Citations for the Mother
            SaveCreateWholePersonCitation(MotherID, sourceid, Noteid, WhereInSource, CitationEntryDate, CitationText, Assessment, ImageCountMainFact <> 0, RTFModeOn, SourceTemplate)
            PersonCitationIndividuals.Add(MotherID)
        End If
        If CurrentEntryType = "03" Or CurrentEntryType = "04" Or CurrentEntryType = "05" Then
            ' For a marriage the spouse is always cited when an ID exists. For deaths and burials
            ' the spouse's box must also be ticked.
            If SpouseID <> -1 And (CurrentEntryType = "03" Or frmMain.ConSpouseNameID.Checked) Then
                'Creating Person Citations for the Spouse
                SaveCreateWholePersonCitation(SpouseID, sourceid, Noteid, WhereInSource, CitationEntryDate, CitationText, Assessment, ImageCountMainFact <> 0, RTFModeOn, SourceTemplate)
                PersonCitationIndividuals.Add(SpouseID)
            End If
        End If
        If CurrentEntryType = "03" Then
            If SpouseFatherID <> -1 And frmMain.ConSpouseFatherNameID.Checked Then
                'Creating Person Citations for the Spouse Father
                SaveCreateWholePersonCitation(SpouseFatherID, sourceid, Noteid, WhereInSource, CitationEntryDate, CitationText, Assessment, ImageCountMainFact <> 0, RTFModeOn, SourceTemplate)
                PersonCitationIndividuals.Add(SpouseFatherID)
            End If
            If SpouseMotherID <> -1 And frmMain.ConSpouseMotherNameID.Checked Then
                'Creating Person Citations for the Spouse Mother
                SaveCreateWholePersonCitation(SpouseMotherID, sourceid, Noteid, WhereInSource, CitationEntryDate, CitationText, Assessment, ImageCountMainFact <> 0, RTFModeOn, SourceTemplate)
                PersonCitationIndividuals.Add(SpouseMotherID)
            End If
        End If
        If CurrentEntryType = "04" Then
            If frmMain.ConInformant.InformantInFile Then
                ' The informant is cited only when linked to a file individual and not already
                ' cited, for example when the father is also named as informant.
                If frmMain.ConInformant.conInformantName.IndividualID(True) <> -1 And Not PersonCitationIndividuals.Contains(frmMain.ConInformant.conInformantName.IndividualID(True)) Then
                    'Creating Person Citations for the Informant
                    SaveCreateWholePersonCitation(frmMain.ConInformant.conInformantName.IndividualID(True), sourceid, Noteid, WhereInSource, CitationEntryDate, CitationText, Assessment, ImageCountMainFact <> 0, RTFModeOn, SourceTemplate)
                    PersonCitationIndividuals.Add(frmMain.ConInformant.conInformantName.IndividualID(True))
                End If
            End If
        ElseIf CurrentEntryType = "06" Then
            ' For a birth only an informant of type Other is cited here.
            If frmMain.conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.Other And frmMain.ConInformant.InformantInFile Then
                If frmMain.ConInformant.conInformantName.IndividualID(True) <> -1 And Not PersonCitationIndividuals.Contains(frmMain.ConInformant.conInformantName.IndividualID(True)) Then
                    'Creating Person Citations for the Informant
                    SaveCreateWholePersonCitation(frmMain.ConInformant.conInformantName.IndividualID(True), sourceid, Noteid, WhereInSource, CitationEntryDate, CitationText, Assessment, ImageCountMainFact <> 0, RTFModeOn, SourceTemplate)
                    PersonCitationIndividuals.Add(frmMain.ConInformant.conInformantName.IndividualID(True))
                End If
            End If
        End If

#End Region

#Region " Variable definitions "

        'Set up variables
        Dim IndividualEntryAgeGC As String = IIf(CurrentEntryType = "06", "", frmMain.ConIndividualAgeBirthDay.AgeGedcom)
        ' Births never carry an age on the main event. The spouse age is read only for marriages,
        ' so it is blank for every other type.
        Dim SpouseEntryAgeGC As String = ""

        If CurrentEntryType = "03" Then
            'get ages and format to Gedcom
            'here so as to include the possibility of two sources on same family having different ages entered.
            SpouseEntryAgeGC = frmMain.ConSpouseAgeBirthDay.AgeGedcom
        End If

        Dim AssocIndsAdded As String = ""
        ' Associated individuals are checked against PersonCitationIndividuals and added to it
        ' once cited, so each person gets one person citation.
        For Each tmpAssocInd As ASLinkedIndividuals.AssocIndivid In frmMain.ConLinkedIndividuals.lstAssociated.Items
            With tmpAssocInd

#Region "add associationstruc (association type 1) or assoc_two way Struc (association Type 2) or Individual to tree"

                'check whether creating Wholeperson citation is needed
                If .IndID <> -1 AndAlso Not PersonCitationIndividuals.Contains(.IndID) Then
                    'Creating Person Citations for the Associated Individual
                    SaveCreateWholePersonCitation(.IndID, sourceid, Noteid, WhereInSource, CitationEntryDate, CitationText, Assessment, ImageCountMainFact <> 0, RTFModeOn, SourceTemplate)
                    PersonCitationIndividuals.Add(.IndID)
                End If

                ' AILocalNote entries only build text, and that text is written as the note of the
                ' main event. When AssociatedIndividualNoteNewLines is set, entries are separated
                ' by a new line. Otherwise they are separated by a space, with a full stop after
                ' each. For example, "Godfather" with unlinked name "N" followed by a linked
                ' "Godmother" gives "Godfather N. Godmother.", or "Godfather N" and "Godmother" on
                ' two lines.
                Select Case .Method
                    Case clsAssociatedIndividuals.enumAssocMethod.AILocalNote
                        If AssocIndsAdded <> "" Then
                            If Opt.GetBooleanValue("AssociatedIndividualNoteNewLines", "00") Then
                                AssocIndsAdded &= vbNewLine
                            Else
                                AssocIndsAdded &= " "
                            End If
                        End If
                        AssocIndsAdded &= .Description
                        If .IndID = -1 Then AssocIndsAdded &= " " & .IndName
                        If Not Opt.GetBooleanValue("AssociatedIndividualNoteNewLines", "00") Then AssocIndsAdded &= "."

                    ' Custom events and attributes use the main event's date, place and address,
                    ' and carry the associate's own note.
                    Case clsAssociatedIndividuals.enumAssocMethod.AICustomEvent
                        'Add the Custom event to the associated Individual

                        GL.AddEventNode(.IndID, True, "EVEN", "", frmMain.ConEventDate.DateGedcomValue, frmMain.ConPlaceAddress.TxtPlace.Text.Trim, frmMain.ConPlaceAddress.CombAddresses.Text.Trim, "",
                                                     .Note, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, .Description, "", False)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, .IndID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Custom Event:" & .Description)


                    Case clsAssociatedIndividuals.enumAssocMethod.AICustomAttr
                        'Add the Custom Fact to the associated Individual

                        'Set the Custom Fact node type to FACT if one of the newer file versions used (7 or above)
                        Dim GedcomTag As String = IIf(GL.VersionFHMajor >= 7, "FACT", "_ATTR")

                        ' Files of version 7 and later take FACT for a custom attribute; older
                        ' files take _ATTR. .Description2 is passed as the fact value.
                        GL.AddEventNode(.IndID, True, GedcomTag, .Description2, frmMain.ConEventDate.DateGedcomValue, frmMain.ConPlaceAddress.TxtPlace.Text.Trim, frmMain.ConPlaceAddress.CombAddresses.Text.Trim, "",
                                                     .Note, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, .Description, "", False)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, .IndID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Custom Attribute:" & .Description)


                    ' This association is one-way: only the associate points at the main
                    ' individual, labelled with .Description2. For a marriage the associate also
                    ' points at the spouse.
                    Case clsAssociatedIndividuals.enumAssocMethod.AIAssocStruc

                        'Add the association from the associated individual to the main individual
                        GL.AddAssociationNode(.IndID, IndividualID, .Description2, .Note, -1, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, .IndID.ToString.Trim, clsLog.EntryTypesEnum.asAssociated, .Description2)

                        'If a bride and we are using the bride's father and/or mother nodes to add the individual, then add the association from the associated individual  
                        'to the main individuals father and mother and not the bride (as they will not exist at creation)
                        'then the code adds the association from the groom's father and mother to the bride's father and mother
                        If CurrentEntryType = "03" Then
                            'Add the association from the associated individual to the sposue (copies or bride)
                            GL.AddAssociationNode(.IndID, SpouseID, .Description2, .Note, -1, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, .IndID.ToString.Trim, clsLog.EntryTypesEnum.asAssociated, .Description2)
                        End If

                    ' This association is two-way: the associate points at the main individual
                    ' with .Description2, and the main individual points back with .Description.
                    ' For a marriage the same pair is also added with the spouse.
                    Case clsAssociatedIndividuals.enumAssocMethod.AIAssocTwoWayStruc

                        'Add the association from the associated individual to the main individual
                        GL.AddAssociationNode(.IndID, IndividualID, .Description2, .Note, -1, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, .IndID.ToString.Trim, clsLog.EntryTypesEnum.asAssociated, .Description2)
                        'Add the association from the main individual to the associated individual
                        GL.AddAssociationNode(IndividualID, .IndID, .Description, .Note, -1, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asAssociated, .Description)

                        'If a bride and we are using the bride's father and/or mother nodes to add the individual, then add the association from the associated individual  
                        'to the main individuals father and mother and not the bride (as they will not exist at creation)
                        'then the code adds the association from the groom's father and mother to the bride's father and mother
                        If CurrentEntryType = "03" Then
                            'Add the association from the associated individual to the sposue (copies or bride)
                            GL.AddAssociationNode(.IndID, SpouseID, .Description2, .Note, -1, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, .IndID.ToString.Trim, clsLog.EntryTypesEnum.asAssociated, .Description2)
                            'Add the association from the spouse to the associated individual
                            GL.AddAssociationNode(SpouseID, .IndID, .Description, .Note, -1, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, SpouseID.ToString.Trim, clsLog.EntryTypesEnum.asAssociated, .Description)
                        End If

                End Select

#End Region

            End With
        Next

#End Region

        'Add the new entry to the tree/Template

        Dim TagName As String = ""
        ' TagNode stays Nothing for any entry type other than 02, 03, 04, 05 and 06. It is still
        ' passed to CopyCitations.AddRecordsToFact and to any linked-note step below.
        Dim TagDescription As String = ""
        Dim TagNode As clsGEDCOMNode = Nothing

#Region " Add main event to tree "

        If CurrentEntryType = "02" Then
            TagName = "BAPM"
            TagDescription = "Baptism"
            ' Switching to CHR also changes TagDescription, so the replace, log and witness texts
            ' all say Christening.
            If Opt.GetBooleanValue("ChristeningNotBaptism", "02") Then
                TagName = "CHR"
                TagDescription = "Christening"
            End If
            ' ReplaceExistingEntry runs only when the replace box is ticked, because AndAlso
            ' short-circuits. The delete is logged only when it returns True, and before the new
            ' fact, so the log keeps the order of the changes.
            If frmMain.ConIndividualNameID.ReplaceEntry AndAlso ReplaceExistingEntry(CurrentEntryType, IndividualID) Then
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, CStr(IndividualID), clsLog.EntryTypesEnum.asFactDelete, TagDescription)
            End If
            TagNode = GL.AddEventNode(IndividualID, True, TagName, "", frmMain.ConEventDate.DateGedcomValue, frmMain.ConPlaceAddress.TxtPlace.Text.Trim, frmMain.ConPlaceAddress.CombAddresses.Text.Trim, IndividualEntryAgeGC,
                                      AssocIndsAdded, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", False).NodePtr
            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asFact, TagDescription)

        ElseIf CurrentEntryType = "06" Then
            TagName = "BIRT"
            TagDescription = "Birth"
            If frmMain.ConIndividualNameID.ReplaceEntry AndAlso ReplaceExistingEntry(CurrentEntryType, IndividualID) Then
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, CStr(IndividualID), clsLog.EntryTypesEnum.asFactDelete, TagDescription)
            End If
            TagNode = GL.AddEventNode(IndividualID, True, TagName, "", frmMain.ConEventDate.DateGedcomValue, frmMain.ConPlaceAddress.TxtPlace.Text.Trim, frmMain.ConPlaceAddress.CombAddresses.Text.Trim, IndividualEntryAgeGC,
                                      AssocIndsAdded, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", False).NodePtr
            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asFact, TagDescription)

        ElseIf CurrentEntryType = "04" Then
            TagName = "DEAT"
            TagDescription = "Death"
            If frmMain.ConIndividualNameID.ReplaceEntry AndAlso ReplaceExistingEntry(CurrentEntryType, IndividualID) Then
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, CStr(IndividualID), clsLog.EntryTypesEnum.asFactDelete, TagDescription)
            End If
            ' Only the death event carries the cause-of-death text.
            TagNode = GL.AddEventNode(IndividualID, True, TagName, "", frmMain.ConEventDate.DateGedcomValue, frmMain.ConPlaceAddress.TxtPlace.Text.Trim, frmMain.ConPlaceAddress.CombAddresses.Text.Trim, IndividualEntryAgeGC,
                                      AssocIndsAdded, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", frmMain.ConCauseofDeath.txtCause.Text.Trim, False).NodePtr
            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asFact, TagDescription)

        ElseIf CurrentEntryType = "05" Then
            ' Option1Selected means burial; any other choice is recorded as cremation.
            If frmMain.ConBurialCremation.Option1Selected Then
                TagName = "BURI"
                TagDescription = "Burial"
            Else
                TagName = "CREM"
                TagDescription = "Cremation"
            End If
            If frmMain.ConIndividualNameID.ReplaceEntry AndAlso ReplaceExistingEntry(CurrentEntryType, IndividualID) Then
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, CStr(IndividualID), clsLog.EntryTypesEnum.asFactDelete, TagDescription)
            End If
            'Only record the age on the burial if the option is selected
            Dim BurialAge As String = IndividualEntryAgeGC
            ' The age is dropped unless RecordAgeInBurial is set. Cremations follow the same
            ' option.
            If Not Opt.GetBooleanValue("RecordAgeInBurial", "05") Then
                BurialAge = ""
            End If
            TagNode = GL.AddEventNode(IndividualID, True, TagName, "", frmMain.ConEventDate.DateGedcomValue, frmMain.ConPlaceAddress.TxtPlace.Text.Trim, frmMain.ConPlaceAddress.CombAddresses.Text.Trim, BurialAge,
                                      AssocIndsAdded, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", False).NodePtr
            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asFact, TagDescription)

        ElseIf CurrentEntryType = "03" Then
            TagName = "MARR"
            TagDescription = "Marriage"
            ' The marriage is a family fact, so the individual flag is False and no age goes on
            ' the event itself. The two ages are attached afterwards, and only when at least one
            ' is entered.
            TagNode = GL.AddEventNode(FamilyID, False, "MARR", "", frmMain.ConEventDate.DateGedcomValue, frmMain.ConPlaceAddress.TxtPlace.Text.Trim, frmMain.ConPlaceAddress.CombAddresses.Text.Trim, "",
                                      AssocIndsAdded, Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", False).NodePtr
            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asFamily, FamilyID.ToString.Trim, clsLog.EntryTypesEnum.asFact, TagDescription)
            'Add the ages of the couple to the marriage event
            If IndividualEntryAgeGC <> "" Or SpouseEntryAgeGC <> "" Then
                GL.AddAgesToFamilyEvent(TagNode, IndividualID, SpouseID, IndividualEntryAgeGC, SpouseEntryAgeGC)
            End If
        End If

        ' This runs on the main event whatever the entry type.
        CopyCitations.AddRecordsToFact(TagNode)

        ' Source data below the new source is added only under Method 1, and is labelled with
        ' TagName, such as BAPM or CHR.
        If Opt.GetIntegerValue("Method", CurrentEntryType) = ESourceTitleMethod.eMethodTemplate And Opt.GetBooleanValue("Method1AddSourceData", CurrentEntryType) Then
            GL.AddSourceDataBelowNewSource(sourceid, TagName, frmMain.ConEventDate.DateGedcomValue, frmMain.ConPlaceAddress.TxtPlace.Text.Trim)
        End If

#End Region

#Region " Add the informant as a witness to the event "

        ' The informant becomes a witness only on births and deaths, and only when
        ' InformantWitness is set and a role is configured.
        If (CurrentEntryType = "06" Or CurrentEntryType = "04") AndAlso (Opt.GetBooleanValue("InformantWitness", CurrentEntryType) And Opt.GetStringValue("InformantRole", CurrentEntryType).Trim.Length > 0) Then
            Dim AddInformantWitness As Boolean = False
            Dim InformantNameOnly As Boolean = False
            Dim InformantID As Long = -1
            Dim InformantName As String = ""
            Dim CheckInformant As Boolean = False
            Dim InformantLogText As String

            ' A death always looks at the informant control. A birth uses the father or mother
            ' only when that person has an ID. If Father or Mother is chosen without an ID, no
            ' witness is added.
            If CurrentEntryType = "04" Then
                CheckInformant = True
            ElseIf frmMain.conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.Father And frmMain.ConFatherNameID.IndividualID(True) <> -1 Then
                AddInformantWitness = True
                InformantNameOnly = False
                InformantID = frmMain.ConFatherNameID.IndividualID(True)
            ElseIf frmMain.conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.Mother And frmMain.ConMotherNameID.IndividualID(True) <> -1 Then
                AddInformantWitness = True
                InformantNameOnly = False
                InformantID = frmMain.ConMotherNameID.IndividualID(True)
            ElseIf frmMain.conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.Other Then
                CheckInformant = True
            End If

            If CheckInformant Then
                ' An informant in the file with an ID gives a linked witness. An informant outside
                ' the file with a typed name gives a name-only witness. An informant in the file
                ' with no ID gives nothing.
                If frmMain.ConInformant.InformantInFile And frmMain.ConInformant.conInformantName.IndividualID(True) <> -1 Then
                    'The informant is an individual in the file
                    AddInformantWitness = True
                    InformantNameOnly = False
                    InformantID = frmMain.ConInformant.conInformantName.IndividualID(True)
                ElseIf Not frmMain.ConInformant.InformantInFile And frmMain.ConInformant.txtInformantName.Text.Trim <> "" Then
                    'Only the informant's name is known
                    AddInformantWitness = True
                    InformantNameOnly = True
                    InformantName = frmMain.ConInformant.txtInformantName.Text.Trim
                End If
            End If

            If AddInformantWitness Then
                GL.AddWitnessNode(TagNode, InformantNameOnly, InformantID, InformantName, Opt.GetStringValue("InformantRole", CurrentEntryType).Trim, "", Val(Trim(Str(sourceid))), WhereInSource,
                                  Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, SourceTemplate)
                If InformantNameOnly Then
                    InformantLogText = Opt.GetStringValue("InformantRole", CurrentEntryType).Trim & " for " & TagDescription & " with name: " & InformantName
                Else
                    InformantLogText = Opt.GetStringValue("InformantRole", CurrentEntryType).Trim & " for " & TagDescription & " linked to " & GL.NameForenamesSurnameID(InformantID, False, "")
                End If
                ' The witness sits on the event, but the log entry is filed under the main
                ' individual.
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asWitness, InformantLogText)
            End If
        End If

#End Region

#Region " Add linked notes and witnesses of associated individuals "

        ' This second pass must come after the main event is added, because linked notes and
        ' witnesses attach to TagNode. The first pass must come before it, because AssocIndsAdded
        ' becomes the note of the main event.
        For Each tmpAssocInd As ASLinkedIndividuals.AssocIndivid In frmMain.ConLinkedIndividuals.lstAssociated.Items
            With tmpAssocInd
                Select Case .Method
                    Case clsAssociatedIndividuals.enumAssocMethod.AILinkedNotes
                        'Create the shared note and link it to both the associated individual and the event
                        Dim NoteNode As clsGEDCOMNode = GL.AddNoteNode(RTrim(.Note), Val(frmMain.LabSourceID.Text), WhereInSource, GetAssessment(CurrentEntryType), CitationEntryDate, False, SourceTemplate)
                        Dim NewNoteID As Object = GL.GetTopLevelIDFromNode(NoteNode)
                        ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asNote, NewNoteID.ToString.Trim, "Associated Individual Note", True)
                        GL.AddNoteLinkToIndividual(.IndID, CLng(NewNoteID))
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, .IndID.ToString.Trim, clsLog.EntryTypesEnum.asNoteLinkIndividual, NewNoteID.ToString)
                        GL.AddNoteLinkToEvent(TagNode, CLng(NewNoteID))
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asNoteLinkIndividual, NewNoteID.ToString & " from " & TagDescription & " event")

                    Case clsAssociatedIndividuals.enumAssocMethod.AIWitnessRole
                        'Add the associated individual as a witness to the event
                        Dim WitnessLogText As String
                        Dim WitnessNameOnly As Boolean
                        Dim WitnessID As Long = -1
                        Dim WitnessName As String = ""
                        ' Without a linked ID the witness is stored by name only.
                        If .IndID = -1 Then
                            WitnessNameOnly = True
                            WitnessName = .IndName
                            WitnessLogText = .Description & " for " & TagDescription & " with name: " & .IndName
                        Else
                            WitnessNameOnly = False
                            WitnessID = .IndID
                            WitnessLogText = .Description & " for " & TagDescription & " linked to " & GL.NameForenamesSurnameID(.IndID, False, "")
                        End If
                        GL.AddWitnessNode(TagNode, WitnessNameOnly, WitnessID, WitnessName, .Description, .Note, Val(Trim(Str(sourceid))), WhereInSource,
                                          Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, SourceTemplate)
                        ' Marriage witnesses are logged against the family, because the event is a
                        ' family fact.
                        If CurrentEntryType = "03" Then
                            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asFamily, FamilyID.ToString.Trim, clsLog.EntryTypesEnum.asWitness, WitnessLogText)
                        Else
                            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asWitness, WitnessLogText)
                        End If

                End Select
            End With
        Next

#End Region

        Dim EntryResidence As String = ""
        Dim SpouseResidence As String = ""
        Dim FatherResidence As String = ""
        Dim MotherResidence As String = ""

        ' These are working copies that may be blanked below. The ...GC values already used for
        ' the main event and the marriage ages are not affected.
        Dim IndividualEntryAge As String = IndividualEntryAgeGC
        Dim SpouseEntryAge As String = SpouseEntryAgeGC

        'get the event date for use as the events occurrence for age calculations
        Dim PersonCitationAge As String = frmMain.ConEventDate.DateGedcomValue
        ' PersonCitationAge holds a date, not an age; it dates residences, occupations and
        ' religion. For burials it is ConRegistrationOrDeathDate when entered. Otherwise it is
        ' derived from the event date by ReturnEstimatedDeathDate, using the DeathDate options.
        If CurrentEntryType = "05" Then

            'Use the registration date if possible
            If frmMain.ConRegistrationOrDeathDate.DateGedcomValue <> "" Then
                PersonCitationAge = frmMain.ConRegistrationOrDeathDate.DateGedcomValue
            Else
                PersonCitationAge = ReturnEstimatedDeathDate(PersonCitationAge, Opt.GetIntegerValue("DeathDateDays", "05"), Opt.GetBooleanValue("DeathDateMonthOnly", "05"),
                                                                Opt.GetBooleanValue("DeathDatesBefore", "05"), True)
            End If

        ElseIf CurrentEntryType = "06" Then

            ' For births the registration date replaces the event date only when
            ' OccupationRegistrationDate is set.
            If frmMain.ConRegistrationOrDeathDate.DateGedcomValue <> "" AndAlso Opt.GetBooleanValue("OccupationRegistrationDate", "06") Then
                'If a registration date is available and the option to use this date has been selected then use it
                PersonCitationAge = frmMain.ConRegistrationOrDeathDate.DateGedcomValue
            End If


        End If

        ' Every relative starts from the same date. A deceased relative then gets "BEF " in front,
        ' or a blank date when DeceasedBlankDate is set. For example, "12 MAR 1890" becomes "BEF
        ' 12 MAR 1890". The main individual's date is never changed.
        Dim SpouseCitationAge As String = PersonCitationAge
        Dim FatherCitationAge As String = PersonCitationAge
        Dim MotherCitationAge As String = PersonCitationAge

        Dim SpouseFatherCitationAge As String = PersonCitationAge
        Dim SpouseMotherCitationAge As String = PersonCitationAge

        'Add "BEFORE" to ages (as otherwise at the point of the event the parents may not be the ages given)
        'Don't add "Before to main individual ages (as this may cause the age to be given a wrong calculated date in Ancestral Quest)
        'Add before in all cases (potentially)
        Dim BDeadAgeCalc As Boolean = Opt.GetBooleanValue("DeceasedBlankDate", CurrentEntryType)
        'This should really not be an option (need to change elsewhere) but just making sure
        If frmMain.ConFatherNameID.Deceased Then FatherCitationAge = IIf(BDeadAgeCalc, "", "BEF " & FatherCitationAge)
        If frmMain.ConMotherNameID.Deceased Then MotherCitationAge = IIf(BDeadAgeCalc, "", "BEF " & MotherCitationAge)
        If frmMain.ConSpouseFatherNameID.Deceased Then SpouseFatherCitationAge = IIf(BDeadAgeCalc, "", "BEF " & SpouseFatherCitationAge)
        If frmMain.ConSpouseMotherNameID.Deceased Then SpouseMotherCitationAge = IIf(BDeadAgeCalc, "", "BEF " & SpouseMotherCitationAge)

        If frmMain.ConSpouseNameID.Deceased Then SpouseCitationAge = IIf(BDeadAgeCalc, "", "BEF " & SpouseCitationAge)


        ' Only the main individual's and spouse's ages are affected. Parents' residences and
        ' occupations never carry an age.
        If Not Opt.GetBooleanValue("OccupationResidenceRecordAge", CurrentEntryType) Then
            'Blank ages unless the option is selected
            'Should not be required and should be removed
            IndividualEntryAge = ""
            SpouseEntryAge = ""
        End If


#Region " Add Individual residence to Tree "

        ' A residence is added when either the place or the address is entered. EntryResidence
        ' keeps only the place, and the occupation step below reuses it as the occupation place.
        If frmMain.ConIndividualResidence.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or
            frmMain.ConIndividualResidence.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
            'then the place/address has been entered
            EntryResidence = frmMain.ConIndividualResidence.ConPlaceAddress.TxtPlace.Text.Trim
            'Add the new fact/citation to the gedcom tree/file
            GL.AddEventNode(IndividualID, True, "RESI", "", PersonCitationAge, EntryResidence, frmMain.ConIndividualResidence.ConPlaceAddress.CombAddresses.Text.Trim, IndividualEntryAge, "", Val(Trim(Str(sourceid))), WhereInSource,
                            Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Residence")

        End If

        'Also add spouse residence for relevant events if the spouse name is entered
        If CurrentEntryType = "03" Or
                CurrentEntryType = "04" Or
                    CurrentEntryType = "05" Then
            ' The spouse residence is added only for marriages, deaths and burials, and is dated
            ' with SpouseCitationAge.
            If frmMain.ConSpouseResidence.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or frmMain.ConSpouseResidence.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
                SpouseResidence = frmMain.ConSpouseResidence.ConPlaceAddress.TxtPlace.Text.Trim
                'Add the new fact/citation to the gedcom tree/file
                GL.AddEventNode(SpouseID, True, "RESI", "", SpouseCitationAge, SpouseResidence, frmMain.ConSpouseResidence.ConPlaceAddress.CombAddresses.Text.Trim, SpouseEntryAge, "", Val(Trim(Str(sourceid))), WhereInSource,
                            Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, SpouseID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Residence")

            End If
        End If

        'Also add parents residence for relevant events if the parent name is entered
        If CurrentEntryType = "02" Or
                CurrentEntryType = "06" Or
                CurrentEntryType = "04" Or
                    CurrentEntryType = "05" Then
            ' Parents' residences are added only for baptisms, births, deaths and burials. For a
            ' marriage, FatherResidence and MotherResidence stay blank.
            If FatherID <> -1 Then
                'If there then the name has been entered
                If frmMain.ConFatherResidence.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or frmMain.ConFatherResidence.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
                    FatherResidence = frmMain.ConFatherResidence.ConPlaceAddress.TxtPlace.Text.Trim
                    'Add the new fact/citation to the gedcom tree/file
                    GL.AddEventNode(FatherID, True, "RESI", "", FatherCitationAge, FatherResidence, frmMain.ConFatherResidence.ConPlaceAddress.CombAddresses.Text.Trim, "", "", Val(Trim(Str(sourceid))), WhereInSource,
                            Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, FatherID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Residence")

                End If
            End If
            If MotherID <> -1 Then
                'If there then the name has been entered
                If frmMain.ConMotherResidence.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or frmMain.ConMotherResidence.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
                    MotherResidence = frmMain.ConMotherResidence.ConPlaceAddress.TxtPlace.Text.Trim
                    'Add the new fact/citation to the gedcom tree/file
                    GL.AddEventNode(MotherID, True, "RESI", "", MotherCitationAge, MotherResidence, frmMain.ConMotherResidence.ConPlaceAddress.CombAddresses.Text.Trim, "", "", Val(Trim(Str(sourceid))), WhereInSource,
                            Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, MotherID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Residence")

                End If
            End If
        End If

#End Region

#Region "Add father occupation fact to tree "
        If FatherID <> -1 Then
            ' An occupation needs text and a ticked name box. FatherResidence, the place from the
            ' residence step, doubles as the occupation place and is cleared unless
            ' OccupationRecordPlace is set.
            If frmMain.ConFatherOccupation.cmbOccupation.Text.Trim <> "" And frmMain.ConFatherNameID.Checked Then

                If Not Opt.GetBooleanValue("OccupationRecordPlace", CurrentEntryType) Then
                    FatherResidence = ""
                End If
                ' The match on "none" ignores case and surrounding spaces. "None" is recorded
                ' unless OccupationNone is set; any other text is always recorded.
                If (frmMain.ConFatherOccupation.cmbOccupation.Text.ToLower.Trim <> "none") Or
                    ((frmMain.ConFatherOccupation.cmbOccupation.Text.ToLower.Trim = "none") AndAlso Not Opt.GetBooleanValue("OccupationNone", "00")) Then

                    ' Occupation facts read the source ID from LabSourceID with CLng, which throws
                    ' if the label is not numeric. The Val(Trim(Str(sourceid))) form used
                    ' elsewhere turns sourceid back into a number: for example, 42 becomes " 42",
                    ' then "42", then 42.
                    GL.AddEventNode(FatherID, True, "OCCU", frmMain.ConFatherOccupation.cmbOccupation.Text.Trim, FatherCitationAge, FatherResidence, "", "", "", CLng(frmMain.LabSourceID.Text), WhereInSource,
                                        Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, FatherID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Occupation")
                End If

            End If
        End If
#End Region

#Region "Add Mother occupation fact to tree "
        If MotherID <> -1 Then
            If frmMain.ConMotherOccupation.cmbOccupation.Text.Trim <> "" And frmMain.ConMotherNameID.Checked Then

                If Not Opt.GetBooleanValue("OccupationRecordPlace", CurrentEntryType) Then
                    MotherResidence = ""
                End If
                If (frmMain.ConMotherOccupation.cmbOccupation.Text.ToLower.Trim <> "none") Or
                    ((frmMain.ConMotherOccupation.cmbOccupation.Text.ToLower.Trim = "none") AndAlso Not Opt.GetBooleanValue("OccupationNone", "00")) Then

                    GL.AddEventNode(MotherID, True, "OCCU", frmMain.ConMotherOccupation.cmbOccupation.Text.Trim, MotherCitationAge, MotherResidence, "", "", "", CLng(frmMain.LabSourceID.Text), WhereInSource,
                                    Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, MotherID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Occupation")
                End If

            End If
        End If
#End Region

#Region "Add Main individual occupation to tree "

        ' The main individual and spouse get occupations only for deaths, marriages and burials.
        ' Baptisms and births record the parents' occupations only.
        If CurrentEntryType = "04" Or CurrentEntryType = "03" Or CurrentEntryType = "05" Then
            If frmMain.ConIndividualOccupation.cmbOccupation.Text.Trim <> "" Then
                If Not Opt.GetBooleanValue("OccupationRecordPlace", CurrentEntryType) Then
                    EntryResidence = ""
                End If

                If (frmMain.ConIndividualOccupation.cmbOccupation.Text.ToLower.Trim <> "none") Or
                (frmMain.ConIndividualOccupation.cmbOccupation.Text.ToLower.Trim = "none" AndAlso Not Opt.GetBooleanValue("OccupationNone", "00")) Then

                    GL.AddEventNode(IndividualID, True, "OCCU", frmMain.ConIndividualOccupation.
                                    cmbOccupation.Text.Trim, PersonCitationAge, EntryResidence, "", IndividualEntryAge, "", CLng(frmMain.LabSourceID.Text), WhereInSource,
                                    Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Occupation")
                End If

            End If

            'Add spouse occupation if it has been entered
            If SpouseID <> -1 Then
                If frmMain.ConSpouseOccupation.cmbOccupation.Text.Trim <> "" Then
                    If Not Opt.GetBooleanValue("OccupationRecordPlace", CurrentEntryType) Then
                        SpouseResidence = ""
                    End If
                    If (frmMain.ConSpouseOccupation.cmbOccupation.Text.ToLower.Trim <> "none") Or
                       (frmMain.ConSpouseOccupation.cmbOccupation.Text.ToLower.Trim = "none" AndAlso Not Opt.GetBooleanValue("OccupationNone", "00")) Then
                        GL.AddEventNode(SpouseID, True, "OCCU", frmMain.ConSpouseOccupation.cmbOccupation.Text.Trim, SpouseCitationAge, SpouseResidence, "", SpouseEntryAge, "", CLng(frmMain.LabSourceID.Text), WhereInSource,
                                        Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, SpouseID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Occupation")
                    End If
                End If
            End If
        End If
#End Region

#Region "Add spouse's father and mother occupation fact to tree "
        If CurrentEntryType = "03" Then 'Marriage

            'Add spousefather occupation to tree
            If SpouseFatherID <> -1 Then
                If frmMain.ConSpouseFatherOccupation.cmbOccupation.Text.Trim <> "" And frmMain.ConSpouseFatherNameID.Checked Then

                    ' The spouse's parents' occupations never carry a place.
                    FatherResidence = ""

                    If (frmMain.ConSpouseFatherOccupation.cmbOccupation.Text.ToLower.Trim <> "none") Or
                        ((frmMain.ConSpouseFatherOccupation.cmbOccupation.Text.ToLower.Trim = "none") AndAlso Not Opt.GetBooleanValue("OccupationNone", "00")) Then

                        GL.AddEventNode(SpouseFatherID, True, "OCCU", frmMain.ConSpouseFatherOccupation.cmbOccupation.Text.Trim, SpouseFatherCitationAge, FatherResidence, "", "", "", CLng(frmMain.LabSourceID.Text), WhereInSource,
                                        Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, SpouseFatherID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Occupation")
                    End If

                End If
            End If

            'Add spousemother occupation to tree
            If SpouseMotherID <> -1 Then
                If frmMain.ConSpouseMotherOccupation.cmbOccupation.Text.Trim <> "" And frmMain.ConSpouseMotherNameID.Checked Then
                    MotherResidence = ""
                    If (frmMain.ConSpouseMotherOccupation.cmbOccupation.Text.ToLower.Trim <> "none") Or
                        ((frmMain.ConSpouseMotherOccupation.cmbOccupation.Text.ToLower.Trim = "none") AndAlso Not Opt.GetBooleanValue("OccupationNone", "00")) Then

                        GL.AddEventNode(SpouseMotherID, True, "OCCU", frmMain.ConSpouseMotherOccupation.cmbOccupation.Text.Trim, SpouseMotherCitationAge, MotherResidence, "", "", "", CLng(frmMain.LabSourceID.Text), WhereInSource,
                                        Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, SpouseMotherID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Occupation")
                    End If
                End If
            End If

        End If
#End Region

#Region "Add Religion Fact "

        'for the Main individual
        If CurrentEntryType = "04" Or
                CurrentEntryType = "03" Or
                    CurrentEntryType = "05" Then
            ' Religion is recorded only when ReligionRecordingLocation is 1. The spouse's religion
            ' is recorded only for marriages.
            If Opt.GetIntegerValue("ReligionRecordingLocation", CurrentEntryType) = ESourceReligionLocation.eAsSelected Then
                If frmMain.ConIndividualMarriageStatus.txtReligion.Text.Trim <> "" Then
                    GL.AddEventNode(IndividualID, True, "RELI", frmMain.ConIndividualMarriageStatus.txtReligion.Text.Trim, PersonCitationAge, "", "", "", "", CLng(frmMain.LabSourceID.Text), WhereInSource,
                                    Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Religion")
                End If

                'Add Spouse Religion details (if entered) for a marriage;
                If CurrentEntryType = "03" Then
                    If frmMain.ConSpouseMarriageStatus.txtReligion.Text.Trim <> "" Then
                        GL.AddEventNode(SpouseID, True, "RELI", frmMain.ConSpouseMarriageStatus.txtReligion.Text.Trim, SpouseCitationAge, "", "", "", "", CLng(frmMain.LabSourceID.Text), WhereInSource,
                                        Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, SpouseID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Religion")
                    End If
                End If
            End If
        End If

#End Region

#Region " Add Informant residence to Tree "

        ' The informant residence is added only for an informant linked to the file. It is dated
        ' by the registration date when entered, otherwise by the event date.
        If CurrentEntryType = "04" Then
            If frmMain.ConInformant.InformantInFile Then
                If frmMain.ConInformant.conInformantName.IndividualID(True) <> -1 Then
                    If frmMain.ConInformant.conInformantPlace.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or frmMain.ConInformant.conInformantPlace.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then

                        Dim InfResDate As String = frmMain.ConEventDate.DateGedcomValue
                        If frmMain.ConRegistrationOrDeathDate.DateGedcomValue <> "" Then InfResDate = frmMain.ConRegistrationOrDeathDate.DateGedcomValue
                        'then the place/address has been entered
                        GL.AddEventNode(frmMain.ConInformant.conInformantName.IndividualID(True), True, "RESI", "", InfResDate, frmMain.ConInformant.conInformantPlace.ConPlaceAddress.TxtPlace.Text.Trim, frmMain.ConInformant.conInformantPlace.ConPlaceAddress.CombAddresses.Text.Trim,
                                        "", "", Val(Trim(Str(sourceid))), WhereInSource,
                                        Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, frmMain.ConInformant.conInformantName.IndividualID(True).ToString.Trim, clsLog.EntryTypesEnum.asFact, "Residence")
                    End If
                End If

            End If

        ElseIf CurrentEntryType = "06" Then

            If frmMain.conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.Other Then
                If frmMain.ConInformant.InformantInFile Then
                    If frmMain.ConInformant.conInformantName.IndividualID(True) <> -1 Then
                        If frmMain.ConInformant.conInformantPlace.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or frmMain.ConInformant.conInformantPlace.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then

                            Dim InfResDate As String = frmMain.ConEventDate.DateGedcomValue
                            If frmMain.ConRegistrationOrDeathDate.DateGedcomValue <> "" Then InfResDate = frmMain.ConRegistrationOrDeathDate.DateGedcomValue

                            'then the place/address has been entered
                            GL.AddEventNode(frmMain.ConInformant.conInformantName.IndividualID(True), True, "RESI", "", InfResDate, frmMain.ConInformant.conInformantPlace.ConPlaceAddress.TxtPlace.Text.Trim, frmMain.ConInformant.conInformantPlace.ConPlaceAddress.CombAddresses.Text.Trim,
                                            "", "", Val(Trim(Str(sourceid))), WhereInSource,
                                            Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, frmMain.ConInformant.conInformantName.IndividualID(True).ToString.Trim, clsLog.EntryTypesEnum.asFact, "Residence")
                        End If
                    End If
                End If
            End If


        End If

#End Region

#Region "Add Marriage Fact (ie add new marriage to tree) "

        If CurrentEntryType = "06" Then
            ' A birth entry may also add or amend a marriage on MarriageFamilyIDStr, and Val gives
            ' 0 for a non-numeric ID string. A new marriage overwrites TagNode, which is not read
            ' again.
            If MarriageRecord Then

                'Add new Marriage record
                If MarriageNew Then
                    'This is a new marriage fact so is easy to add

                    'This is where the actual txt for the Marriage is added
                    TagNode = GL.AddEventNode(Val(MarriageFamilyIDStr), False, "MARR", "", MarriageDate, MarriagePlace.Trim, MarriageAddress.Trim, "", "", Val(Trim(Str(sourceid))), WhereInSource, Assessment, ImageCount, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", False).NodePtr
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asFamily, MarriageFamilyIDStr.Trim, clsLog.EntryTypesEnum.asFact, "Marriage")

                Else
                    'Add marriage details to selected marriage
                    'Now add to Gedcom tree
                    'Note this section could be larger when the family tab is created for the user to enter details of the marriage for the entry type 06
                    '       in which case IF statements to identify whether data has been entered etc would be required

                    'MarriageDate 
                    '     - check whether any information already entered whether to replace automatically
                    If MarriageDate <> "" Then GL.AmendEventNodeElement(MarriageFact, "DATE", MarriageDate)
                    ' Place and address are written together when either is entered, so a blank
                    ' one is passed through as well.
                    If MarriagePlace <> "" Or MarriageAddress <> "" Then
                        'Amend as needed (should only be one place /address field per event (unlike residence facts)
                        GL.AmendEventNodeElement(MarriageFact, "PLAC", MarriagePlace)
                        GL.AmendEventNodeElement(MarriageFact, "ADDR", MarriageAddress)
                    End If

                    ' The amended marriage always gains a citation, using the secondary image
                    ' count.
                    GL.AddEventNodeCitation(MarriageFact, CLng(frmMain.LabSourceID.Text), WhereInSource, Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asFamily, MarriageFamilyIDStr.Trim, clsLog.EntryTypesEnum.asAmendedFact, "Marriage")
                End If

            End If
        End If

#End Region

#Region "Birth(Baptism) Events for people created"

        ' RecordType indexes six people: 0 is the main individual, 1 the spouse, 2 the father, 3
        ' the mother, 4 the spouse's father and 5 the spouse's mother. IndividualBirthList must
        ' therefore hold at least six entries. The fact added is always BIRT.
        If Opt.GetBooleanValue("BirthEvents", CurrentEntryType) Then
            For RecordType As Integer = 0 To 5

                'Once have the record and relationship then can deal with the events

                If IndividualBirthList(RecordType).NewEventDateCreate Or
                        IndividualBirthList(RecordType).NewEventPlaceCreate Or
                        IndividualBirthList(RecordType).NewAdditionalEventCreate Or IndividualBirthList(RecordType).NewCitationOnlyEvent Then

                    'Determine the individual ID - code below is generic for other facts but here only the baptism/christening details
                    Dim RecordID As Long = -1
                    Select Case RecordType
                        Case 0
                            'Main Individual;
                            RecordID = IndividualID
                        Case 2
                            'Individual's Father;
                            RecordID = FatherID
                        Case 3
                            RecordID = MotherID
                        Case 1
                            'Individual's Spouse;
                            RecordID = SpouseID
                        Case 4
                            'Individual's Spouse's Father;
                            RecordID = SpouseFatherID
                        Case 5
                            RecordID = SpouseMotherID
                    End Select

                    ' A new BIRT is added when none exists or an additional one is requested;
                    ' otherwise only the first existing BIRT is amended and cited. Date and place
                    ' are filled in only when their create flags are set, so a citation-only
                    ' request adds a BIRT with no date or place.
                    Dim RelevantBirthEvents As List(Of clsGEDCOMTree.Factstruc) = GL.GetFactsForIndividual(RecordID, "BIRT")
                    'Note there are more than one events listed for children starting with no if there are more than 2 Christenings/baptisms
                    If RelevantBirthEvents.Count = 0 _
                            Or IndividualBirthList(RecordType).NewAdditionalEventCreate Then
                        'Only one event can exist per individual so just add the event (and potentially a place as well if entered)

                        GL.AddEventNode(RecordID, True, "BIRT", "",
                                    IIf(IndividualBirthList(RecordType).NewEventDateCreate, IndividualBirthList(RecordType).EventDate, ""),
                                    IIf(IndividualBirthList(RecordType).NewEventPlaceCreate, IndividualBirthList(RecordType).EventPlace, ""),
                                    IIf(IndividualBirthList(RecordType).NewEventPlaceCreate, IndividualBirthList(RecordType).EventAddress, ""), "",
                                    "", CLng(frmMain.LabSourceID.Text), WhereInSource,
                                    Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", False)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, RecordID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Birth")
                        'Add individual (as existing) to all Individuals list (specific function in Modlistboxes for all individuals)
                        AmendIndividualInListbox(frmMain.lstAllIndividuals, RecordID, Opt.GetBooleanValue("ID Only", "00"), GL, Opt.GetBooleanValue("Date and ID", "00"), Opt.GetBooleanValue("Custom ID", "00"))
                    Else
                        'Existing Birth Event to amend
                        'Baptism/Christening age storing not yet dealt with
                        'Amend date and place as needed

                        If IndividualBirthList(RecordType).NewEventDateCreate Then
                            GL.AmendEventNodeElement(RelevantBirthEvents(0).FactNode, "DATE", IndividualBirthList(RecordType).EventDate)
                            'Add individual (as existing) to all Individuals list (specific function in Modlistboxes for all individuals)
                            AmendIndividualInListbox(frmMain.lstAllIndividuals, RecordID, Opt.GetBooleanValue("ID Only", "00"), GL, Opt.GetBooleanValue("Date and ID", "00"), Opt.GetBooleanValue("Custom ID", "00"))
                        End If
                        ' A blank place is not written. The address is compared without trimming,
                        ' so an address of only spaces is still written.
                        If IndividualBirthList(RecordType).NewEventPlaceCreate Then
                            'default the place to blank first
                            If IndividualBirthList(RecordType).EventPlace.Trim <> "" Then
                                GL.AmendEventNodeElement(RelevantBirthEvents(0).FactNode, "PLAC", IndividualBirthList(RecordType).EventPlace)
                            End If
                            If IndividualBirthList(RecordType).EventAddress <> "" Then
                                GL.AmendEventNodeElement(RelevantBirthEvents(0).FactNode, "ADDR", IndividualBirthList(RecordType).EventAddress)
                            End If
                        End If

                        'add citation data (assumes not already recorded but this may result in double up but this would not be excessively wrong)
                        GL.AddEventNodeCitation(RelevantBirthEvents(0).FactNode, CLng(frmMain.LabSourceID.Text), WhereInSource, Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, RecordID.ToString.Trim, clsLog.EntryTypesEnum.asAmendedFact, "birth")
                    End If

                End If
            Next
        End If

#End Region

#Region " Death Events for people created"

        ' Death facts are also triggered by an age or cause alone, and use the same six-person
        ' index as births. On an existing DEAT, age and cause are overwritten only when non-empty.
        If Opt.GetBooleanValue("DeathEvents", CurrentEntryType) Then
            'long variable holding the specific individual ID value for which the event is to be created
            Dim RecordID As Long = -1
            For RecordType As Integer = 0 To 5

                'Once have the record and relationship then can deal with the events

                If IndividualDeathList(RecordType).NewEventDateCreate Or
                        IndividualDeathList(RecordType).NewEventPlaceCreate Or
                        IndividualDeathList(RecordType).NewAdditionalEventCreate Or IndividualDeathList(RecordType).NewCitationOnlyEvent Or
                            IndividualDeathList(RecordType).EventAge <> "" Or IndividualDeathList(RecordType).EventCause <> "" Then
                    'Want to add details of the member passed away to the gedcom

                    'Determine the individual ID - code below is probably generic for other facts
                    Select Case RecordType
                        Case 0
                            'Main Individual;
                            RecordID = IndividualID
                        Case 2
                            'Individual's Father;
                            RecordID = FatherID
                        Case 3
                            RecordID = MotherID
                        Case 1
                            'Individual's Spouse;
                            RecordID = SpouseID
                        Case 4
                            'Individual's Spouse's Father;
                            RecordID = SpouseFatherID
                        Case 5
                            RecordID = SpouseMotherID
                    End Select

                    Dim RelevantDeathEvents As List(Of clsGEDCOMTree.Factstruc) = GL.GetFactsForIndividual(RecordID, "DEAT")
                    If RelevantDeathEvents.Count = 0 _
                            Or IndividualDeathList(RecordType).NewAdditionalEventCreate Then
                        'Only one event can exist per individual so just add the event (and potentially a place as well if entered)
                        GL.AddEventNode(RecordID, True, "DEAT", "",
                                    IIf(IndividualDeathList(RecordType).NewEventDateCreate, IndividualDeathList(RecordType).EventDate, ""),
                                    IIf(IndividualDeathList(RecordType).NewEventPlaceCreate, IndividualDeathList(RecordType).EventPlace, ""),
                                    IIf(IndividualDeathList(RecordType).NewEventPlaceCreate, IndividualDeathList(RecordType).EventAddress, ""),
                                    IndividualDeathList(RecordType).EventAge, "", CLng(frmMain.LabSourceID.Text), WhereInSource,
                                    Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "",
                                    IndividualDeathList(RecordType).EventCause, False)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, RecordID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Death")
                    Else
                        'Existing Death Event to amend (Death Event)
                        If IndividualDeathList(RecordType).NewEventDateCreate Then
                            GL.AmendEventNodeElement(RelevantDeathEvents(0).FactNode, "DATE", IndividualDeathList(RecordType).EventDate)
                        End If
                        If IndividualDeathList(RecordType).NewEventPlaceCreate Then
                            'default the place to blank first
                            If IndividualDeathList(RecordType).EventPlace.Trim <> "" Then
                                GL.AmendEventNodeElement(RelevantDeathEvents(0).FactNode, "PLAC", IndividualDeathList(RecordType).EventPlace)
                            End If
                            If IndividualDeathList(RecordType).EventAddress <> "" Then
                                GL.AmendEventNodeElement(RelevantDeathEvents(0).FactNode, "ADDR", IndividualDeathList(RecordType).EventAddress)
                            End If
                        End If

                        'update age and cause if this is not already present (will otherwise end up with double values - potentially)
                        If IndividualDeathList(RecordType).EventAge <> "" Then
                            GL.AmendEventNodeElement(RelevantDeathEvents(0).FactNode, "AGE", IndividualDeathList(RecordType).EventAge)
                        End If
                        If IndividualDeathList(RecordType).EventCause <> "" Then
                            GL.AmendEventNodeElement(RelevantDeathEvents(0).FactNode, "CAUS", IndividualDeathList(RecordType).EventCause)
                        End If

                        'add citation data (assumes not already recorded but this may result in double up but this would not be excessively wrong)
                        GL.AddEventNodeCitation(RelevantDeathEvents(0).FactNode, CLng(frmMain.LabSourceID.Text), WhereInSource, Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, RecordID.ToString.Trim, clsLog.EntryTypesEnum.asAmendedFact, "Death")
                    End If

                End If
            Next
        End If

#End Region

#Region "Add citations to new individuals to the tree - Main, spouse and parents (if necessary) "

        'deals with the new spouse, mother, father and informant
        'Also deals with the main individual and spouse if marriages (and their mneentry positions is 2 or greater) currently marriage 04 and 05 BUT is this all?? 03 & 06?
        NewIndividualsSaveCitations(CurrentEntryType, frmMain.LabSourceID.Text, WhereInSource, Assessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)

#End Region

#Region " Add a flag (if required) to people in the chart "

        ' Flags are added only when FlagName is set, and only to people who do not already have
        ' FlagTag. The spouse is flagged only for marriages.
        Dim FlagText As String = Opt.GetStringValue("FlagName", CurrentEntryType)
        If FlagText <> "" Then
            Dim FlagTag As String = Opt.GetStringValue("FlagTag", CurrentEntryType)
            'Main Individual needed
            If GL.IndividualHasFlag(IndividualID, FlagTag) = False Then
                GL.FlagAddToIndividual(IndividualID, FlagTag, FlagText)
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asFlag, FlagText)
            End If
            'Potentially spouse for marriages
            If CurrentEntryType = "03" Then
                If GL.IndividualHasFlag(SpouseID, FlagTag) = False Then
                    GL.FlagAddToIndividual(SpouseID, FlagTag, FlagText)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, SpouseID.ToString.Trim, clsLog.EntryTypesEnum.asFlag, FlagText)
                End If
            End If
        End If


#End Region

    End Sub

End Class
