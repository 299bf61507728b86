''' <summary>
''' The people of a will/probate ("07") or monumental inscription ("08") entry. Each person is an
''' ASProbateMIIndividual row in FlwMain and an item of Individuals, in the same order. A
''' person's position in Individuals is also their position in the birth, death and burial lists
''' of BMDFunctions that frmBMDBirths fills. The first person added is the key person until another
''' row is ticked; for "07" the key person is the testator.
''' </summary>
Public Class ASProbateMI

    ''' <summary>
    ''' One person of the entry. IndividualID is the ID of the tree record, or -10 for a person
    ''' who is just a name.
    ''' </summary>
    Public Class ProbateMIIndividual
        Public conInd As ASProbateMIIndividual

        Public ReadOnly Property IndividualID As Long
            Get
                Return conInd.conIndividual.IndividualID(True)
            End Get
        End Property
    End Class

    Public ReadOnly Individuals As New List(Of ProbateMIIndividual)

    Private _ProbateWillMode As EnumWillProbate = EnumWillProbate.WillOnly

    ' Citation details of the entry being saved, shared by every fact that SaveEntry writes.
    Private SaveSourceID As Long
    Private SaveNoteID As Long
    Private SaveWhereInSource As String
    Private SaveAssessment As String
    Private SaveCitationDate As String
    Private SaveCitationText As String
    Private SaveRTF As Boolean
    Private SaveSourceTemplate As clsSourceTemplateAS

    ''' <summary>
    ''' Set from the type of the "07" entry (see ConRefIDOther_KeyPressed). It decides whether the
    ''' rows show will and/or probate or admon fields and which facts SaveEntry writes.
    ''' </summary>
    Public Property ProbateWillMode As EnumWillProbate
        Get
            Return _ProbateWillMode
        End Get
        Set(value As EnumWillProbate)
            If value = _ProbateWillMode Then Exit Property
            _ProbateWillMode = value
            For Each Ind As ProbateMIIndividual In Individuals
                Ind.conInd.DisplayFields(_ProbateWillMode)
            Next
        End Set
    End Property

#Region "Individuals"

    ''' <summary>
    ''' Adds a row for the individual with this ID, or for a person who is just a name when the ID
    ''' is -10. The name of a just-a-name row can be typed in. An individual already in the entry
    ''' is not added twice.
    ''' </summary>
    Public Sub AddIndividual(ID As Long)
        If ID > -1 AndAlso IndividualIsPartOfEntry(ID) Then
            ASMessageBox("You have already selected this individual for this entry", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        Dim Row As New ASProbateMIIndividual
        Dim Item As New ProbateMIIndividual
        Item.conInd = Row
        Row.conIndividual.CustomID = Opt.GetBooleanValue("Custom ID", "00")
        Row.conIndividual.IndividualID(True) = ID
        If ID <= -10 Then
            ' Setting a just-a-name ID resets the name box, leaving it read-only and unticked.
            Row.conIndividual.AllowEdit = True
            Row.conIndividual.Checked = True
        End If
        Row.conOccupation.IndividualID = ID
        AddHandler Row.KeyPersonClicked, AddressOf Row_KeyPersonClicked
        AddHandler Row.RemoveClicked, AddressOf Row_RemoveClicked

        Individuals.Add(Item)
        Row.LoadColours()
        Row.Width = RowWidth()
        ' DisplayFields keeps the mode, which KeyPerson then uses to lay out the fields again.
        Row.DisplayFields(_ProbateWillMode)
        Row.KeyPerson = (Individuals.Count = 1)
        FlwMain.Controls.Add(Row)
        FlwMain.ScrollControlIntoView(Row)
        If ID <= -10 Then Row.conIndividual.TxtName.Focus()

        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub

    ''' <summary>
    ''' Shows the current name from the tree for every row of this individual, after a rename.
    ''' </summary>
    Public Sub IndividualChangeName(ID As Long)
        For Each Ind As ProbateMIIndividual In Individuals
            If Ind.IndividualID = ID Then
                Ind.conInd.conIndividual.TxtName.Text = GL.GetNameGedcomFormat(ID)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes the individual out of the entry, for example when the record is no longer in the file
    ''' after a reload.
    ''' </summary>
    Public Sub IndividualRemove(ID As Long)
        For Each Ind As ProbateMIIndividual In Individuals.ToArray
            If Ind.IndividualID = ID Then RemoveRow(Ind.conInd)
        Next
    End Sub

    Public Function IndividualIsPartOfEntry(ID As Long) As Boolean
        For Each Ind As ProbateMIIndividual In Individuals
            If Ind.IndividualID = ID Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Removes every row. Nothing is deleted from the file.
    ''' </summary>
    Public Sub Clear()
        For Each Ind As ProbateMIIndividual In Individuals
            RemoveHandler Ind.conInd.KeyPersonClicked, AddressOf Row_KeyPersonClicked
            RemoveHandler Ind.conInd.RemoveClicked, AddressOf Row_RemoveClicked
        Next
        FlwMain.Controls.Clear()
        For Each Ind As ProbateMIIndividual In Individuals
            Ind.conInd.Dispose()
        Next
        Individuals.Clear()
    End Sub

    ''' <summary>
    ''' When the key person is removed the first remaining row becomes the key person, so a
    ''' non-empty entry always has one.
    ''' </summary>
    Private Sub RemoveRow(Row As ASProbateMIIndividual)
        For Each Ind As ProbateMIIndividual In Individuals
            If Ind.conInd Is Row Then
                Individuals.Remove(Ind)
                Exit For
            End If
        Next
        RemoveHandler Row.KeyPersonClicked, AddressOf Row_KeyPersonClicked
        RemoveHandler Row.RemoveClicked, AddressOf Row_RemoveClicked
        FlwMain.Controls.Remove(Row)
        If Row.KeyPerson AndAlso Individuals.Count > 0 Then Individuals(0).conInd.KeyPerson = True
        Row.Dispose()

        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub Row_KeyPersonClicked(sender As ASProbateMIIndividual)
        For Each Ind As ProbateMIIndividual In Individuals
            Ind.conInd.KeyPerson = (Ind.conInd Is sender)
        Next
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub Row_RemoveClicked(sender As ASProbateMIIndividual)
        RemoveRow(sender)
    End Sub

#End Region

#Region "Auto text"

    ''' <summary>
    ''' Positions count from 1, as {PERSON[1]} is the first person and {PERSONCOUNT} the last.
    ''' Returns -1 when the entry has no key person.
    ''' </summary>
    Public Function GetKeyPersonIndex() As Integer
        For i As Integer = 0 To Individuals.Count - 1
            If Individuals(i).conInd.KeyPerson Then Return i + 1
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The value of a person keyword, such as "FULL" or "DEATHDATE.YEAR", for the person at this
    ''' position (counted from 1). A position outside the entry gives "".
    ''' </summary>
    Public Function AutoTextKeyWord(index As Integer, keyword As String, SourceTemplateField As Boolean) As String
        If index < 1 Or index > Individuals.Count Then Return ""
        Return Individuals(index - 1).conInd.conIndividual.AutoTextKeyWord(keyword, SourceTemplateField)
    End Function

#End Region

#Region "Validate and save"

    ''' <summary>
    ''' Checks the entry, then offers the birth, death and (for "08") burial details of the people
    ''' through frmBMDBirths, as clsBMD does for the other entry types. Returns True only when all
    ''' checks pass, no dialog was cancelled and the file is unchanged on disk; name changes are then
    ''' written to the tree.
    ''' </summary>
    Public Function ValidateEntry(ByVal CurrentEntryType As String) As Boolean
        Dim EntryTypeString As String = If(CurrentEntryType = "07", "will/probate", "monumental inscription")

        If Individuals.Count = 0 Then
            ASMessageBox("You have not specified any individuals for this " & EntryTypeString & " entry!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
            frmMain.Saving = False
            Return False
        End If

        If frmMain.LabSourceID.Text = "" Then
            ASMessageBox("You must select a source before this can be saved", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            frmMain.Saving = False
            Return False
        End If

        For Each Ind As ProbateMIIndividual In Individuals
            With Ind.conInd
                ' Each date box must be blank or hold a date that can be read.
                If Not (.conAgeBirthDay.DateValid And .conDeathDateCause.DateValid And .conBurialDate.DateValid And .conWillProbateDate.Date1Valid And .conWillProbateDate.Date2Valid) Then
                    ASMessageBox("A date entered for " & .conIndividual.IndividualFriendlyName & " is not valid. Please re-enter it or leave it blank.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    FlwMain.ScrollControlIntoView(Ind.conInd)
                    frmMain.Saving = False
                    Return False
                End If
                If Not .conIndividual.ValidateCheckEntry("a " & EntryTypeString & " entry for a new individual") Then
                    FlwMain.ScrollControlIntoView(Ind.conInd)
                    frmMain.Saving = False
                    Return False
                End If
            End With
        Next

        ' The inscription location is entered only for "08".
        If CurrentEntryType = "08" AndAlso frmMain.ConPlaceAddress.TxtPlace.Text.Trim = "" And frmMain.ConPlaceAddress.CombAddresses.Text.Trim = "" Then
            If ASMessageBox("Are you sure you want to save without entering the place or address for this " & EntryTypeString & "?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                frmMain.ConPlaceAddress.TxtPlace.Focus()
                frmMain.Saving = False
                Return False
            End If
        End If

        If Opt.GetBooleanValue("WarnIfNoSourceText", CurrentEntryType) AndAlso frmMain.GetSourceText = "" Then
            If ASMessageBox("Are you sure you want to save without entering source text?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                If RTFModeOn Then
                    frmMain.rtfSource.Focus()
                Else
                    frmMain.txtSourceText.Focus()
                End If
                frmMain.Saving = False
                Return False
            End If
        End If

        ' Opens the repository dialog and stops the save; the user must save again afterwards.
        If Not RepositoryToAdd.CheckRepositoryEntered(CurrentEntryType) Then
            frmMain.lnkRepository_LinkClicked(Me, Nothing)
            frmMain.Saving = False
            Return False
        End If

        If Opt.GetBooleanValue("WarnIfNoRefID", CurrentEntryType) AndAlso Trim(frmMain.ConRefIDOther.Reference) = "" Then
            If ASMessageBox("Are you sure you want to save without entering a reference ID?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                frmMain.ConRefIDOther.FocusReference()
                frmMain.Saving = False
                Return False
            End If
        End If

        If Opt.GetBooleanValue("WarnIfNoImages", CurrentEntryType) AndAlso ASImages.ImageCount = 0 Then
            If ASMessageBox("Are you sure you want to save without choosing images to link?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                frmMain.LnkImages_LinkClicked(Me, Nothing)
                frmMain.Saving = False
                Return False
            End If
        End If

        ' The lists get one slot per person of the entry, so they must be sized afresh here.
        BMDFunctions.ClearIndividualBirthDeathBurialDetails()
        Dim BMDFileChanged As Boolean = False
        If Opt.GetBooleanValue("BirthEvents", CurrentEntryType) AndAlso BMDPersonToOffer(frmBMDBirths.Modetypes.Birth) Then
            BMDFileChanged = Not ShowBMDDialog(frmBMDBirths.Modetypes.Birth)
        End If
        If Not BMDFileChanged AndAlso Opt.GetBooleanValue("DeathEvents", CurrentEntryType) AndAlso BMDPersonToOffer(frmBMDBirths.Modetypes.Death) Then
            BMDFileChanged = Not ShowBMDDialog(frmBMDBirths.Modetypes.Death)
        End If
        If Not BMDFileChanged AndAlso CurrentEntryType = "08" AndAlso Opt.GetBooleanValue("BurialEvents", "08") AndAlso BMDPersonToOffer(frmBMDBirths.Modetypes.Burial) Then
            BMDFileChanged = Not ShowBMDDialog(frmBMDBirths.Modetypes.Burial)
        End If
        ' Checked after the dialogs, which can stay open a long time.
        If GetFileChangeDate(CurrentGEDCOMFilePath) > CurrentGEDCOMFileChangeDate Then
            BMDFileChanged = True
        End If
        If BMDFileChanged Then
            BMDFunctions.ClearIndividualBirthDeathBurialDetails()
            frmMain.Saving = False
            Return False
        End If

        For Each Ind As ProbateMIIndividual In Individuals
            Ind.conInd.conIndividual.NameChangeCreateRecord()
        Next
        CopyUnlinkedRecordsToTree()
        Return True
    End Function

    ''' <summary>
    ''' Whether frmBMDBirths has a person to show in this mode. It follows the dialog's own tests
    ''' (on "07" only the key person, on "08" births need a birth place, age or date of birth), but
    ''' only for people in the tree, since no fact can be written for a person who is just a name.
    ''' </summary>
    Private Function BMDPersonToOffer(Mode As frmBMDBirths.Modetypes) As Boolean
        For Each Ind As ProbateMIIndividual In Individuals
            If Ind.IndividualID > -1 Then
                With Ind.conInd
                    If CurrentEntryType = "07" Then
                        If .KeyPerson Then
                            If Mode = frmBMDBirths.Modetypes.Death Then Return True
                            If Mode = frmBMDBirths.Modetypes.Birth AndAlso (.conAgeBirthDay.HasAgeOrDOB OrElse .conBirthPlace.HasPlaceorAddress OrElse Opt.GetBooleanValue("BirthEventsAlwaysOffer", "07")) Then Return True
                        End If
                    ElseIf Mode = frmBMDBirths.Modetypes.Birth Then
                        If .conAgeBirthDay.HasAgeOrDOB OrElse .conBirthPlace.HasPlaceorAddress Then Return True
                    Else
                        Return True
                    End If
                End With
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns False when the user cancelled the dialog.
    ''' </summary>
    Private Function ShowBMDDialog(Mode As frmBMDBirths.Modetypes) As Boolean
        Dim frm As New frmBMDBirths
        ChangeStartUpPositionIfNecessary(frm, frmMain)
        frm.BirthMode = Mode
        frm.ShowDialog()
        Dim Cancelled As Boolean = frm.Cancelled
        frm.Dispose()
        Return Not Cancelled
    End Function

    ''' <summary>
    ''' Saves the source, then the facts and citations of every person, and writes the file, in the
    ''' same steps as clsBMD.SaveEntry. False means the backup or the file write failed.
    ''' </summary>
    Public Function SaveEntry(ByVal CurrentEntryType As String, ByVal RTFSource As Boolean) As Boolean
        Dim PreviousSourceID As Long = -1
        Dim Citation As String = ""
        Dim CitationDateStr As String = ""
        Dim FreeformNoteStr As String = ""

        If ASImages.ImageCount > 0 Then
            If Not SaveImageInformation(ASImages, CurrentEntryType) Then
                Return False
            End If
        End If

        If BackupFile(CurrentGEDCOMFilePath) Then

            If frmMain.DDLSources.SelectedIndex = 1 Then
                SaveSourceInformation(CurrentEntryType, CLng(Val(frmMain.LabSourceID.Text)), frmMain.CurrentLongTitle, frmMain.CurrentShortTitle, frmMain.GetSourceText, frmMain.GetSourceNote(), frmMain.ConRefIDOther.Reference, ASImages, RTFSource)
            End If

            ' The entry date of a will/probate or MI is the main date of its key person.
            Dim KeyIndex As Integer = GetKeyPersonIndex()
            If Opt.GetIntegerValue("CitationEntryDate", CurrentEntryType) = 1 Then
                If KeyIndex > -1 Then CitationDateStr = PersonDate(Individuals(KeyIndex - 1).conInd)
            ElseIf Opt.GetIntegerValue("CitationEntryDate", CurrentEntryType) = 2 Then
                CitationDateStr = FormatGEDCOMDate(Today, "d MMM yyyy")
            ElseIf Opt.GetIntegerValue("CitationEntryDate", CurrentEntryType) = 3 Then
                If KeyIndex > -1 Then
                    CitationDateStr = Individuals(KeyIndex - 1).conInd.conDeathDateCause.DateGedcomValue
                    If CitationDateStr = "" Then CitationDateStr = PersonDate(Individuals(KeyIndex - 1).conInd)
                End If
            End If

            If Opt.GetIntegerValue("Method", CurrentEntryType) = 2 Then
                Citation = Trim(frmMain.ConRefIDOther.Reference)
                If frmMain.GetSourceText <> "" Then
                    If Opt.GetBooleanValue("Method2SharedNote", CurrentEntryType) Then
                        Dim thisNode As clsGEDCOMNode = GL.AddNoteNode(frmMain.GetSourceText, CLng(Val(frmMain.LabSourceID.Text)), Citation, GetAssessment(CurrentEntryType), CitationDateStr, RTFModeOn, Nothing)
                        PreviousSourceID = GL.GetTopLevelIDFromNode(thisNode)
                        ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asNote, PreviousSourceID.ToString.Trim, "", True)
                        FreeformNoteStr = ""
                    Else
                        FreeformNoteStr = frmMain.GetSourceText
                    End If
                End If
            ElseIf Opt.GetBooleanValue("Method1ReferenceInWhereInSource", CurrentEntryType) Then
                Citation = Trim(frmMain.ConRefIDOther.Reference)
            End If

            CopyUnlinkedRecordsToTree()
            SetNewRecordsToAddChangeDatesAndLogEntry()

            SaveProbateMIEventsToTree(CurrentEntryType, CLng(Val(frmMain.LabSourceID.Text)), PreviousSourceID, Citation, CitationDateStr, FreeformNoteStr, RTFSource)

            If Not GL.WriteFile(CurrentGEDCOMFilePath, frmMain) Then
                If FileIO.FileSystem.FileExists(CurrentGEDCOMFilePath) Then
                    Dim FileChangeDate As Date = GetFileChangeDate(CurrentGEDCOMFilePath)
                    frmMain.ReloadFollowingFileChange()
                    CurrentGEDCOMFileChangeDate = FileChangeDate
                Else
                    ASMessageBox("The file could not be created and the original file no longer exists. This is a serious error. This entry will be lost.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1, Nothing)
                    frmMain.ClearAndDisableMainScreenAndEntryVariables(True)
                End If
            Else
                ASLog.SetMainLogInfo(CurrentEntryType, CurrentGEDCOMFilePath)
                ASLog.SaveToXML()
                Return True
            End If

        End If

        Return False
    End Function

    ''' <summary>
    ''' Writes the facts of the entry with a citation of the source on each, and logs every change.
    ''' For "07" the key person (testator) gets the will and the probate or admon facts, with their
    ''' possessions and estate value as the options choose; the other people become witnesses of
    ''' those facts in their will and probate roles, or get custom facts for them. For "08" each
    ''' person may get the custom inscription fact at the inscription location. Everyone in the tree
    ''' gets their residence and occupation, and the birth, death and burial facts chosen in
    ''' frmBMDBirths.
    ''' </summary>
    Private Sub SaveProbateMIEventsToTree(ByVal CurrentEntryType As String, ByVal sourceid As Long, ByVal Noteid As Long, ByVal WhereInSource As String,
                                          ByVal CitationEntryDate As String, ByVal CitationText As String, ByVal RTFModeOn As Boolean)
        SaveSourceID = sourceid
        SaveNoteID = Noteid
        SaveWhereInSource = WhereInSource
        SaveAssessment = GetAssessment(CurrentEntryType)
        SaveCitationDate = CitationEntryDate
        SaveCitationText = CitationText
        SaveRTF = RTFModeOn
        SaveSourceTemplate = Nothing

        ' ImageCount goes with the main facts, residences and witnesses, ImageCountMainFact with
        ' the other facts, as in clsBMD.
        Dim ImageCount As Integer = 0
        Dim ImageCountMainFact As Integer = 0
        If Opt.GetIntegerValue("Method", CurrentEntryType) = 2 Then
            ImageCount = Opt.GetIntegerValue("Method2AddImages", CurrentEntryType)
            If Opt.GetBooleanValue("Method2AddImagesJustMainFact", CurrentEntryType) Then
                ImageCountMainFact = 0
            Else
                ImageCountMainFact = ImageCount
            End If
        End If

        If Opt.GetBooleanValue("TemplatedSources", "00") AndAlso GL.VersionFHMajor >= 7 AndAlso Not SourceTemplateToAdd Is Nothing AndAlso SourceTemplateToAdd.DataSaved Then
            Dim IsTemplatedRepositoryEntered As Boolean = False
            If Opt.GetBooleanValue("TemplatedSourcesDuplicateRepository", "00") OrElse Not SourceTemplateToAdd.ContainsRepository Then
                IsTemplatedRepositoryEntered = True
            End If
            SaveRepositoryInformation(sourceid, IsTemplatedRepositoryEntered)
            If (Opt.GetIntegerValue("Method", CurrentEntryType) = ESourceTitleMethod.eMethodTemplate Or (Opt.GetIntegerValue("Method", CurrentEntryType) = 2 And CType(frmMain.DDLSources.SelectedItem, ModListboxFunctions.strucListbox).Value = -1)) Then
                SourceTemplateToAdd.SaveSourceTemplateToSource(GL, sourceid)
            End If
            If SourceTemplateToAdd.HasCitationFields Then
                SaveSourceTemplate = SourceTemplateToAdd
            End If
        Else
            SaveRepositoryInformation(sourceid, True)
        End If

        ' Each person in the tree gets one person citation, even if added twice.
        Dim PersonCitationIndividuals As New List(Of Long)
        For Each Ind As ProbateMIIndividual In Individuals
            If Ind.IndividualID > -1 AndAlso Not PersonCitationIndividuals.Contains(Ind.IndividualID) Then
                SaveCreateWholePersonCitation(Ind.IndividualID, sourceid, Noteid, WhereInSource, CitationEntryDate, CitationText, SaveAssessment, ImageCountMainFact <> 0, RTFModeOn, SaveSourceTemplate)
                PersonCitationIndividuals.Add(Ind.IndividualID)
            End If
        Next

        Dim KeyRow As ASProbateMIIndividual = Nothing
        Dim KeyID As Long = -1
        If GetKeyPersonIndex() > -1 Then
            KeyRow = Individuals(GetKeyPersonIndex() - 1).conInd
            KeyID = Individuals(GetKeyPersonIndex() - 1).IndividualID
        End If
        ' Custom attributes are FACT from version 7 of the file, _ATTR before.
        Dim CustomAttributeTag As String = IIf(GL.VersionFHMajor >= 7, "FACT", "_ATTR")
        Dim TagNode As clsGEDCOMNode = Nothing

#Region " Will, probate and admon "

        If CurrentEntryType = "07" AndAlso KeyRow IsNot Nothing Then
            Dim HasWill As Boolean = (_ProbateWillMode = EnumWillProbate.WillOnly Or _ProbateWillMode = EnumWillProbate.WillAndProbate Or _ProbateWillMode = EnumWillProbate.WillAndAdmon)
            Dim HasProbate As Boolean = (_ProbateWillMode <> EnumWillProbate.WillOnly)
            Dim ProbateWord As String = If(_ProbateWillMode = EnumWillProbate.AdmonOnly Or _ProbateWillMode = EnumWillProbate.WillAndAdmon, "Admon", "Probate")
            Dim WillDate As String = If(HasWill, KeyRow.conWillProbateDate.Date1GedcomValue, "")
            Dim ProbateDate As String = If(HasProbate, KeyRow.conWillProbateDate.Date2GedcomValue, "")
            Dim KeyDeathDate As String = KeyRow.conDeathDateCause.DateGedcomValue
            Dim WillNode As clsGEDCOMNode = Nothing
            Dim ProbateNode As clsGEDCOMNode = Nothing

            ' A testator who is just a name has no record, so the facts, and the witnesses on them,
            ' cannot be written.
            If KeyID > -1 Then
                If HasWill Then
                    WillNode = AddFact(KeyID, "WILL", "", WillDate, KeyRow.conWillPlace, "", If(Opt.GetBooleanValue("UseWillNote", "07"), KeyRow.conWillNote.Notetext, ""), ImageCount, "Will")
                End If
                If HasProbate Then
                    Dim ProbateNote As String = If(Opt.GetBooleanValue("Use" & ProbateWord & "Note", "07"), KeyRow.conProbateNote.Notetext, "")
                    ' Estate value usage 0 adds the value to the probate fact, here as part of its
                    ' note.
                    If Opt.GetBooleanValue("UseEstateValue", "07") AndAlso Opt.GetIntegerValue("EstateValueUsage", "07") = 0 AndAlso KeyRow.conValueNote.Notetext <> "" Then
                        ProbateNote &= If(ProbateNote = "", "", vbNewLine) & KeyRow.conValueNote.Notetext
                    End If
                    ' An admon is a probate fact unless AdmonKeyUsage asks for a custom event.
                    If ProbateWord = "Admon" AndAlso Opt.GetIntegerValue("AdmonKeyUsage", "07") = 1 Then
                        ProbateNode = AddFact(KeyID, "EVEN", "", ProbateDate, KeyRow.conProbatePlace, "", ProbateNote, ImageCount, "Custom Event:" & Opt.GetStringValue("AdmonKeyFactName", "07"), Opt.GetStringValue("AdmonKeyFactName", "07"))
                    Else
                        ProbateNode = AddFact(KeyID, "PROB", "", ProbateDate, KeyRow.conProbatePlace, "", ProbateNote, ImageCount, "Probate")
                    End If
                End If
                TagNode = If(WillNode IsNot Nothing, WillNode, ProbateNode)

                ' The testator's possessions are dated by the will, or 'before' the death or
                ' probate when there is no will date and the option asks for it.
                If Opt.GetBooleanValue("UsePossessionKey", "07") AndAlso KeyRow.conPossessionNote.Notetext <> "" Then
                    Dim PossessionDate As String = WillDate
                    If PossessionDate = "" AndAlso Opt.GetBooleanValue("PossessionKeyBeforeDeathProbate", "07") Then
                        If KeyDeathDate <> "" Then
                            PossessionDate = "BEF " & KeyDeathDate
                        ElseIf ProbateDate <> "" Then
                            PossessionDate = "BEF " & ProbateDate
                        End If
                    End If
                    AddUsageFact(KeyID, Opt.GetIntegerValue("PossessionKeyUsage", "07"), Opt.GetStringValue("PossessionKeyFactName", "07"), KeyRow.conPossessionNote.Notetext, PossessionDate, ImageCountMainFact, CustomAttributeTag)
                End If
                ' Usage 1 and 2 of the estate value are a custom attribute or event.
                If HasProbate AndAlso Opt.GetBooleanValue("UseEstateValue", "07") AndAlso Opt.GetIntegerValue("EstateValueUsage", "07") > 0 AndAlso KeyRow.conValueNote.Notetext <> "" Then
                    AddUsageFact(KeyID, Opt.GetIntegerValue("EstateValueUsage", "07"), Opt.GetStringValue("EstateValueFactName", "07"), KeyRow.conValueNote.Notetext, ProbateDate, ImageCountMainFact, CustomAttributeTag)
                End If
            End If

            ' The other people of the will, in their will and probate (or admon) roles.
            For Each Ind As ProbateMIIndividual In Individuals
                If Ind.conInd.KeyPerson Then Continue For
                Dim Row As ASProbateMIIndividual = Ind.conInd
                If HasWill Then
                    AddRole(Row, Ind.IndividualID, KeyID, Row.conWillProbateRole.cmbRole1.Text.Trim, "Will", WillNode, WillDate, KeyRow.conWillPlace, Row.conWillNote.Notetext, ImageCount, ImageCountMainFact, CustomAttributeTag)
                End If
                If HasProbate Then
                    AddRole(Row, Ind.IndividualID, KeyID, Row.conWillProbateRole.cmbRole2.Text.Trim, ProbateWord, ProbateNode, ProbateDate, KeyRow.conProbatePlace, Row.conProbateNote.Notetext, ImageCount, ImageCountMainFact, CustomAttributeTag)
                End If
                ' What they inherit is dated after the probate (or death), or after the will when
                ' neither is known.
                If Ind.IndividualID > -1 AndAlso Opt.GetBooleanValue("UsePossessionAssociated", "07") AndAlso Row.conPossessionNote.Notetext <> "" Then
                    Dim InheritanceDate As String = ""
                    Dim LaterDate As String = If(ProbateDate <> "", ProbateDate, KeyDeathDate)
                    If LaterDate <> "" Then
                        InheritanceDate = If(Opt.GetBooleanValue("PossessionAssociatedAfterProbate", "07"), "AFT " & LaterDate, LaterDate)
                    ElseIf WillDate <> "" AndAlso Opt.GetBooleanValue("PossessionAssociatedAfterWill", "07") Then
                        InheritanceDate = "AFT " & WillDate
                    End If
                    AddUsageFact(Ind.IndividualID, Opt.GetIntegerValue("PossessionAssociatedUsage", "07"), Opt.GetStringValue("PossessionAssociatedFactName", "07"), Row.conPossessionNote.Notetext, InheritanceDate, ImageCountMainFact, CustomAttributeTag)
                End If
            Next
        End If

#End Region

#Region " Inscription, residence, occupation "

        For Each Ind As ProbateMIIndividual In Individuals
            Dim ID As Long = Ind.IndividualID
            If ID <= -1 Then Continue For
            Dim Row As ASProbateMIIndividual = Ind.conInd
            Dim RowDate As String = PersonDate(Row)
            ' Ages go on residences and occupations only where the MI option asks for them.
            Dim RowAge As String = ""
            If CurrentEntryType = "08" AndAlso Opt.GetBooleanValue("OccupationResidenceRecordAge", "08") Then RowAge = Row.conAgeBirthDay.AgeGedcom

            If CurrentEntryType = "08" AndAlso Opt.GetBooleanValue("CustomFact", "08") Then
                Dim MINode As clsGEDCOMNode = GL.AddEventNode(ID, True, "EVEN", "", If(Opt.GetBooleanValue("CustomFactDate", "08"), RowDate, ""), frmMain.ConPlaceAddress.TxtPlace.Text.Trim, frmMain.ConPlaceAddress.CombAddresses.Text.Trim,
                                                              If(Opt.GetBooleanValue("CustomFactAge", "08"), Row.conAgeBirthDay.AgeGedcom, ""), "", SaveSourceID, SaveWhereInSource, SaveAssessment, ImageCount, ASImages,
                                                              SaveCitationDate, SaveCitationText, SaveNoteID, SaveRTF, SaveSourceTemplate, Opt.GetStringValue("CustomFactName", "08"), "", False).NodePtr
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Custom Event:" & Opt.GetStringValue("CustomFactName", "08"))
                If Row.KeyPerson Then TagNode = MINode
            End If

            ' ResidencePlace stays blank without a residence, and the occupation then has no place.
            Dim ResidencePlace As String = ""
            If Row.conResidence.Checked AndAlso Row.conResidence.HasPlaceorAddress Then
                ResidencePlace = Row.conResidence.ConPlaceAddress.TxtPlace.Text.Trim
                AddFact(ID, "RESI", "", RowDate, Row.conResidence, RowAge, "", ImageCount, "Residence", "", True)
            End If

            Dim Occupation As String = Row.conOccupation.cmbOccupation.Text.Trim
            If Occupation <> "" AndAlso (Occupation.ToLower <> "none" OrElse Not Opt.GetBooleanValue("OccupationNone", "00")) Then
                If Not Opt.GetBooleanValue("OccupationRecordPlace", CurrentEntryType) Then ResidencePlace = ""
                GL.AddEventNode(ID, True, "OCCU", Occupation, RowDate, ResidencePlace, "", RowAge, "", SaveSourceID, SaveWhereInSource, SaveAssessment, ImageCountMainFact, ASImages,
                                SaveCitationDate, SaveCitationText, SaveNoteID, SaveRTF, SaveSourceTemplate, "", "", True)
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Occupation")
            End If
        Next

        ' Previously copied citations go on the main fact of the key person.
        CopyCitations.AddRecordsToFact(TagNode)

#End Region

#Region " Birth, death and burial facts from frmBMDBirths "

        ' The lists have one slot per person, in the order of Individuals.
        For i As Integer = 0 To Individuals.Count - 1
            Dim ID As Long = Individuals(i).IndividualID
            If ID <= -1 Then Continue For
            If Opt.GetBooleanValue("BirthEvents", CurrentEntryType) Then
                SaveBirthDeathBurialFact(BMDFunctions.IndividualBirthList(i), ID, "BIRT", "Birth", ImageCountMainFact)
            End If
            If Opt.GetBooleanValue("DeathEvents", CurrentEntryType) Then
                SaveBirthDeathBurialFact(BMDFunctions.IndividualDeathList(i), ID, "DEAT", "Death", ImageCountMainFact)
            End If
            If CurrentEntryType = "08" AndAlso Opt.GetBooleanValue("BurialEvents", "08") Then
                If Individuals(i).conInd.BurialCremationType = "burial" Then
                    SaveBirthDeathBurialFact(BMDFunctions.IndividualBurialList(i), ID, "BURI", "Burial", ImageCountMainFact)
                Else
                    SaveBirthDeathBurialFact(BMDFunctions.IndividualBurialList(i), ID, "CREM", "Cremation", ImageCountMainFact)
                End If
            End If
        Next

#End Region

        NewIndividualsSaveCitations(CurrentEntryType, frmMain.LabSourceID.Text, WhereInSource, SaveAssessment, ImageCountMainFact, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SaveSourceTemplate)

        ' The flag goes on the testator of a will, and on everyone remembered by an inscription.
        Dim FlagText As String = Opt.GetStringValue("FlagName", CurrentEntryType)
        If FlagText <> "" Then
            Dim FlagTag As String = Opt.GetStringValue("FlagTag", CurrentEntryType)
            For Each Ind As ProbateMIIndividual In Individuals
                If Ind.IndividualID > -1 AndAlso (CurrentEntryType = "08" OrElse Ind.conInd.KeyPerson) AndAlso GL.IndividualHasFlag(Ind.IndividualID, FlagTag) = False Then
                    GL.FlagAddToIndividual(Ind.IndividualID, FlagTag, FlagText)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, Ind.IndividualID.ToString.Trim, clsLog.EntryTypesEnum.asFlag, FlagText)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds a fact with the entry's citation to an individual in the tree, logs it and returns its
    ''' node. The place and address come from PlaceControl when given.
    ''' </summary>
    Private Function AddFact(ID As Long, Tag As String, Value As String, FactDate As String, PlaceControl As ASIndividualBirthPlace, Age As String, Note As String,
                             Images As Integer, Description As String, Optional FactType As String = "", Optional DuplicateCheck As Boolean = False) As clsGEDCOMNode
        Dim Place As String = ""
        Dim Address As String = ""
        If PlaceControl IsNot Nothing AndAlso PlaceControl.Checked Then
            Place = PlaceControl.ConPlaceAddress.TxtPlace.Text.Trim
            Address = PlaceControl.ConPlaceAddress.CombAddresses.Text.Trim
        End If
        Dim Node As clsGEDCOMNode = GL.AddEventNode(ID, True, Tag, Value, FactDate, Place, Address, Age, Note, SaveSourceID, SaveWhereInSource, SaveAssessment, Images, ASImages,
                                                    SaveCitationDate, SaveCitationText, SaveNoteID, SaveRTF, SaveSourceTemplate, FactType, "", DuplicateCheck).NodePtr
        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, Description)
        Return Node
    End Function

    ''' <summary>
    ''' Records possessions, an inheritance or an estate value as the usage option chooses: 0 the
    ''' possessions attribute (PROP), 1 a custom attribute and 2 a custom event named FactName, 3
    ''' nothing. Attributes take the text as their value on one line; an event keeps it as its note.
    ''' </summary>
    Private Sub AddUsageFact(ID As Long, Usage As Integer, FactName As String, Text As String, FactDate As String, Images As Integer, CustomAttributeTag As String)
        Dim Value As String = Text.Replace(vbCrLf, " ").Replace(vbLf, " ").Trim
        Select Case Usage
            Case 0
                AddFact(ID, "PROP", Value, FactDate, Nothing, "", "", Images, "Possessions")
            Case 1
                AddFact(ID, CustomAttributeTag, Value, FactDate, Nothing, "", "", Images, "Custom Attribute:" & FactName, FactName)
            Case 2
                AddFact(ID, "EVEN", "", FactDate, Nothing, "", Text, Images, "Custom Event:" & FactName, FactName)
        End Select
    End Sub

    ''' <summary>
    ''' Records one person's will or probate/admon role (Prefix "Will", "Probate" or "Admon", which
    ''' also names the options). With the witness role option the person becomes a witness of the
    ''' testator's fact, by name only when they are not in the tree. With the fact option (1 only
    ''' when the testator is just a name, 2 always) a person in the tree gets a custom fact of their
    ''' own, an attribute holding the role or an event.
    ''' </summary>
    Private Sub AddRole(Row As ASProbateMIIndividual, ID As Long, KeyID As Long, Role As String, Prefix As String, EventNode As clsGEDCOMNode, FactDate As String,
                        PlaceControl As ASIndividualBirthPlace, NoteText As String, ImageCount As Integer, ImageCountMainFact As Integer, CustomAttributeTag As String)
        If Role = "" Then Exit Sub
        Dim Note As String = If(Opt.GetBooleanValue("Use" & Prefix & "Note", "07"), NoteText, "")

        If Opt.GetBooleanValue("Use" & Prefix & "WitnessRole", "07") AndAlso EventNode IsNot Nothing AndAlso (ID > -1 OrElse Row.conIndividual.TxtName.Text.Trim <> "") Then
            Dim WitnessLogText As String
            If ID > -1 Then
                WitnessLogText = Role & " for " & Prefix & " linked to " & GL.NameForenamesSurnameID(ID, False, "")
            Else
                WitnessLogText = Role & " for " & Prefix & " with name: " & Row.conIndividual.IndividualFriendlyName
            End If
            GL.AddWitnessNode(EventNode, ID <= -1, ID, GL.NameForenamesSurname(-1, False, Row.conIndividual.TxtName.Text.Trim), Role, Note, SaveSourceID, SaveWhereInSource, SaveAssessment, ImageCount, ASImages,
                              SaveCitationDate, SaveCitationText, SaveNoteID, SaveSourceTemplate)
            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, KeyID.ToString.Trim, clsLog.EntryTypesEnum.asWitness, WitnessLogText)
        End If

        Dim FactUsage As Integer = Opt.GetIntegerValue("Use" & Prefix & "Fact", "07")
        If ID > -1 AndAlso (FactUsage = 2 OrElse (FactUsage = 1 AndAlso KeyID <= -1)) Then
            Dim FactName As String = Opt.GetStringValue(Prefix & "FactName", "07")
            If Opt.GetBooleanValue(Prefix & "FactIsAttribute", "07") Then
                AddFact(ID, CustomAttributeTag, Role, FactDate, PlaceControl, "", Note, ImageCountMainFact, "Custom Attribute:" & FactName, FactName)
            Else
                AddFact(ID, "EVEN", "", FactDate, PlaceControl, "", Note, ImageCountMainFact, "Custom Event:" & FactName, FactName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one birth, death or burial choice made in frmBMDBirths, as clsBMD does for the other
    ''' entry types: a new fact when the person has none of this tag or an additional one was asked
    ''' for, otherwise the first existing fact is amended and cited.
    ''' </summary>
    Private Sub SaveBirthDeathBurialFact(Details As clsBMD.clsBirthDeathBurialDetails, ID As Long, Tag As String, Description As String, Images As Integer)
        With Details
            If Not (.NewEventDateCreate Or .NewEventPlaceCreate Or .NewAdditionalEventCreate Or .NewCitationOnlyEvent Or .EventAge <> "" Or .EventCause <> "") Then Exit Sub

            Dim ExistingFacts As List(Of clsGEDCOMTree.Factstruc) = GL.GetFactsForIndividual(ID, Tag)
            If ExistingFacts.Count = 0 Or .NewAdditionalEventCreate Then
                GL.AddEventNode(ID, True, Tag, "", IIf(.NewEventDateCreate, .EventDate, ""), IIf(.NewEventPlaceCreate, .EventPlace, ""), IIf(.NewEventPlaceCreate, .EventAddress, ""),
                                .EventAge, "", SaveSourceID, SaveWhereInSource, SaveAssessment, Images, ASImages, SaveCitationDate, SaveCitationText, SaveNoteID, SaveRTF, SaveSourceTemplate,
                                "", .EventCause, False)
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, Description)
            Else
                If .NewEventDateCreate Then
                    GL.AmendEventNodeElement(ExistingFacts(0).FactNode, "DATE", .EventDate)
                End If
                If .NewEventPlaceCreate Then
                    If .EventPlace.Trim <> "" Then
                        GL.AmendEventNodeElement(ExistingFacts(0).FactNode, "PLAC", .EventPlace)
                    End If
                    If .EventAddress <> "" Then
                        GL.AmendEventNodeElement(ExistingFacts(0).FactNode, "ADDR", .EventAddress)
                    End If
                End If
                If .EventAge <> "" Then
                    GL.AmendEventNodeElement(ExistingFacts(0).FactNode, "AGE", .EventAge)
                End If
                If .EventCause <> "" Then
                    GL.AmendEventNodeElement(ExistingFacts(0).FactNode, "CAUS", .EventCause)
                End If
                GL.AddEventNodeCitation(ExistingFacts(0).FactNode, SaveSourceID, SaveWhereInSource, SaveAssessment, Images, ASImages, SaveCitationDate, SaveCitationText, SaveNoteID, SaveRTF, SaveSourceTemplate)
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ID.ToString.Trim, clsLog.EntryTypesEnum.asAmendedFact, Description)
            End If
            AmendIndividualInListbox(frmMain.lstAllIndividuals, ID, Opt.GetBooleanValue("ID Only", "00"), GL, Opt.GetBooleanValue("Date and ID", "00"), Opt.GetBooleanValue("Custom ID", "00"))
        End With
    End Sub

    ''' <summary>
    ''' The date that dates a person's residence, occupation and inscription fact. On "07" it is the
    ''' testator's will date, or the probate/admon date when there is no will date. On "08" it is
    ''' the person's own death date, or their burial date.
    ''' </summary>
    Private Function PersonDate(Row As ASProbateMIIndividual) As String
        If CurrentEntryType = "07" Then
            If GetKeyPersonIndex() = -1 Then Return ""
            With Individuals(GetKeyPersonIndex() - 1).conInd.conWillProbateDate
                If _ProbateWillMode <> EnumWillProbate.ProbateOnly AndAlso _ProbateWillMode <> EnumWillProbate.AdmonOnly AndAlso .Date1GedcomValue <> "" Then Return .Date1GedcomValue
                If _ProbateWillMode <> EnumWillProbate.WillOnly Then Return .Date2GedcomValue
                Return ""
            End With
        End If
        If Row.conDeathDateCause.DateGedcomValue <> "" Then Return Row.conDeathDateCause.DateGedcomValue
        Return Row.conBurialDate.DateGedcomValue
    End Function

#End Region

#Region "Display"

    ''' <summary>
    ''' The rows fill the width of FlwMain, which fills this control, less room for its vertical
    ''' scroll bar and the row margins.
    ''' </summary>
    Private Function RowWidth() As Integer
        Return Me.ClientSize.Width - SystemInformation.VerticalScrollBarWidth - 6
    End Function

    Public Sub ASProbateMI_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        For Each Ind As ProbateMIIndividual In Individuals
            Ind.conInd.Width = RowWidth()
        Next
    End Sub

    Public Sub LoadColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        FlwMain.BackColor = ColourSchemeCurrent.ColourForm
        For Each Ind As ProbateMIIndividual In Individuals
            Ind.conInd.LoadColours()
        Next
    End Sub

#End Region

End Class
