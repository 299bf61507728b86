''' <summary>
''' Keeps a pending list of genealogy changes in the shared NewRecordsToAdd list: new individuals
''' and families, spouse and child links, and gender, name and custom ID edits. These changes can be
''' committed to the GL tree and undone again. Callers queue entries with the Create methods, which
''' refer to records not yet in the tree by temporary IDs from NewOriginalID.
''' CopyUnlinkedRecordsToTree walks the list in order, gives each new individual or family a real
''' ID, resolves later entries' temporary IDs to those numbers and marks each entry AddedToTree.
''' DeleteNewRecordToAdd and DeleteAllNewRecordsToAdd reverse committed entries in the tree and on
''' the main form. GetOriginalValue maps committed IDs back to temporary ones so that newly queued
''' entries still point at the pending record.
''' </summary>
Module modNewRecords
    Public Function NewOriginalID() As String

        ' Returns the counter value from before the increment, so a counter at 5 yields "XXX5" and
        ' is left at 6. Trim strips the leading space that Str puts on non-negative numbers, and
        ' because the counter only grows, each call gives a different temporary ID.
        NewRecordsToAddNextID += 1
        Return "XXX" & Trim(Str(NewRecordsToAddNextID - 1))

    End Function
    ''' <summary>
    ''' cycle through NewRecords list, if the name is found for the Newly created ID then replace it
    ''' otherwise return the passed name
    ''' </summary>
    Public Function GetOriginalValue(ID As String, s As strucNewRecordsToAdd.EnumRecordType) As String

        ' Maps a real ID back to the temporary ID of the pending entry that created it, matching
        ' only committed entries of the requested type. For example, if an individual entry with
        ' OriginalValue "XXX3" was committed as 12, passing "12" returns "XXX3", so a link queued
        ' now is resolved through that same pending entry.
        ID = ID.Trim

        GetOriginalValue = ""
        ' Temporary IDs are already in original form, so they skip the search and are returned
        ' unchanged.
        If Not ID.StartsWith("XXX") Then
            For Each MyStruc In NewRecordsToAdd
                If MyStruc.AddedToTree And s = MyStruc.RecordType Then
                    If MyStruc.NewValue = ID Then
                        GetOriginalValue = MyStruc.OriginalValue
                        Exit For
                    End If
                End If
            Next
        End If
        ' Falls back to the trimmed ID when nothing matched or when the matching entry's
        ' OriginalValue was empty.
        If GetOriginalValue = "" Then
            Return Trim(ID)
        Else
            Return GetOriginalValue
        End If
    End Function
    ''' <summary>
    ''' Queues a new individual under its temporary ID; NewValue stays unset until
    ''' CopyUnlinkedRecordsToTree assigns the next individual ID.
    ''' </summary>
    Public Sub CreateNewIndividualIndividual(IndividualID As String)
        Dim temp1 As New strucNewRecordsToAdd
        temp1.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual
        temp1.OriginalValue = IndividualID.Trim
        temp1.AddedToTree = False
        NewRecordsToAdd.Add(temp1)
    End Sub
    Public Sub CreateNewIndividualFamily(FamilyID As String)
        Dim temp1 As New strucNewRecordsToAdd
        temp1.RecordType = strucNewRecordsToAdd.EnumRecordType.RecFamily
        temp1.OriginalValue = FamilyID.Trim
        temp1.AddedToTree = False
        NewRecordsToAdd.Add(temp1)

    End Sub
    Public Sub CreateNewIndividualFamSorC(Keyword As String, FamilyID As String, IndividualID As String)
        FamilyID = GetOriginalValue(FamilyID, strucNewRecordsToAdd.EnumRecordType.RecFamily)
        IndividualID = GetOriginalValue(IndividualID, strucNewRecordsToAdd.EnumRecordType.RecIndividual)
        Dim temp1 As New strucNewRecordsToAdd
        temp1.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualFamSorC
        temp1.KeyWord = Keyword
        temp1.OriginalSecondValue = IndividualID
        temp1.OriginalValue = FamilyID
        temp1.FirstNode = Nothing
        temp1.AddedToTree = False
        NewRecordsToAdd.Add(temp1)
    End Sub
    ''' <summary>
    ''' Here OriginalValue holds the individual and OriginalSecondValue the family, so after
    ''' copying, NewSecondValue is the family ID that NewSpouseFamily compares against.
    ''' </summary>
    Public Sub CreateNewIndividualFamilyHUSBWIFECHILD(Keyword As String, FamilyID As String, IndividualID As String)
        FamilyID = GetOriginalValue(FamilyID, strucNewRecordsToAdd.EnumRecordType.RecFamily)
        IndividualID = GetOriginalValue(IndividualID, strucNewRecordsToAdd.EnumRecordType.RecIndividual)
        Dim temp1 As New strucNewRecordsToAdd
        temp1.RecordType = strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD
        temp1.KeyWord = Keyword
        temp1.OriginalSecondValue = FamilyID
        temp1.OriginalValue = IndividualID
        temp1.AddedToTree = False
        NewRecordsToAdd.Add(temp1)

    End Sub
    ''' <summary>
    ''' Gender, name and custom ID entries keep the trimmed value in KeyWord and the individual in
    ''' OriginalValue; these three methods differ only in RecordType.
    ''' </summary>
    Public Sub CreateNewIndividualGender(Gender As String, IndividualID As String)
        IndividualID = GetOriginalValue(IndividualID, strucNewRecordsToAdd.EnumRecordType.RecIndividual)
        Dim temp1 As New strucNewRecordsToAdd
        temp1.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualGender
        temp1.KeyWord = Gender.Trim
        temp1.OriginalValue = IndividualID.Trim
        temp1.AddedToTree = False
        NewRecordsToAdd.Add(temp1)
    End Sub
    Public Sub CreateNewIndividualNameChange(Name As String, IndividualID As String)
        IndividualID = GetOriginalValue(IndividualID, strucNewRecordsToAdd.EnumRecordType.RecIndividual)
        Dim temp1 As New strucNewRecordsToAdd
        temp1.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange
        temp1.KeyWord = Name.Trim
        temp1.OriginalValue = IndividualID.Trim
        temp1.AddedToTree = False
        NewRecordsToAdd.Add(temp1)
    End Sub
    Public Sub CreateNewIndividualCustomID(CustomID As String, IndividualID As String)
        IndividualID = GetOriginalValue(IndividualID, strucNewRecordsToAdd.EnumRecordType.RecIndividual)
        Dim temp1 As New strucNewRecordsToAdd
        temp1.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualCustomID
        temp1.KeyWord = CustomID.Trim
        temp1.OriginalValue = IndividualID.Trim
        temp1.AddedToTree = False
        NewRecordsToAdd.Add(temp1)
    End Sub
    ''' <summary>
    ''' The individual entry is queued before its name, gender and custom ID entries. This order
    ''' matters because CopyUnlinkedRecordsToTree resolves a temporary ID only against earlier
    ''' entries it has already marked AddedToTree. An empty string skips the matching entry.
    ''' </summary>
    Public Sub CreateNewIndividualGenderCustomID(IndID As String, Name As String, Gender As String, CustomID As String)
        CreateNewIndividualIndividual(IndID)
        If Name <> "" Then
            CreateNewIndividualNameChange(Name, IndID)
        End If
        If Gender <> "" Then
            CreateNewIndividualGender(Gender, IndID)
        End If
        If CustomID <> "" Then
            CreateNewIndividualCustomID(CustomID, IndID)
        End If
    End Sub
    Public Sub DeleteNewRecordToAdd(index As Integer)
        Dim temp As strucNewRecordsToAdd = NewRecordsToAdd.Item(index)
        ' Entries never copied to the tree have nothing to undo. The entry itself stays in the
        ' list either way, and only DeleteAllNewRecordsToAdd clears the list afterwards.
        If Not temp.AddedToTree Then Exit Sub
        Select Case temp.RecordType
            Case strucNewRecordsToAdd.EnumRecordType.RecFamily
                GL.DeleteNewFamily(temp.NewValue)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividual
                GL.DeleteNewIndividual(temp.NewValue)
                ' The removed individual is also taken out of the main form's bound individual
                ' list, and CheckOrRenameEntry then clears any references to it on the open entry
                ' form.
                Dim X = ListboxFindValue(frmMain.lstAllIndividuals, temp.NewValue)
                If X <> -1 Then
                    Dim ID = frmMain.SelectedIndividual
                    frmMain.sortedindividuals.RemoveAt(X)
                    frmMain.sortedindividuals.ResetBindings()
                End If
                CheckOrRenameEntry(temp.NewValue, False)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualFamSorC
                ' For this type NewValue is the family and NewSecondValue the individual, so the
                ' family pointer is built from NewValue; for example, NewValue 7 gives "@F7@". The
                ' next case is the mirror image and builds an individual pointer.
                GL.DeleteNewIndividualFamSorC(temp.NewSecondValue, temp.KeyWord, "@F" & Trim(Str(temp.NewValue)) & "@")
            Case strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD
                GL.DeleteNewFamilyHUSBWIFECHILD(temp.NewSecondValue, temp.KeyWord, "@I" & Trim(Str(temp.NewValue)) & "@")
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualGender
                GL.DeleteNewIndividualGender(temp.NewValue)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange
                ' Restores the earlier name node data when the entry recorded that one existed;
                ' otherwise the added name is simply removed.
                If temp.OriginalNodeExisted Then
                    GL.DeleteNewIndividualName(temp.NewValue, True, temp.OriginalNodeData)
                Else
                    GL.DeleteNewIndividualName(temp.NewValue, False, "")
                End If
                ' The individual's listbox row is removed and re-added so it shows the restored
                ' name. The selection is then put back: onto the individual's new row if it was
                ' the one selected, otherwise onto the old index.
                Dim X = ListboxFindValue(frmMain.lstAllIndividuals, temp.NewValue)
                Dim LBindex As Long = frmMain.lstAllIndividuals.SelectedIndex
                Dim SelectedIndividual As Boolean = False
                If X > -1 Then
                    If frmMain.lstAllIndividuals.SelectedIndex = X Then SelectedIndividual = True
                    frmMain.sortedindividuals.RemoveAt(X)
                End If
                AddIndividualToListbox(frmMain.lstAllIndividuals, temp.NewValue, Opt.GetBooleanValue("ID Only", "00"), GL, Opt.GetBooleanValue("Date and ID", "00"), Opt.GetBooleanValue("Custom ID", "00"))
                CheckOrRenameEntry(temp.NewValue, True)
                If SelectedIndividual Then
                    frmMain.lstAllIndividuals.SelectedIndex = ListboxFindValue(frmMain.lstAllIndividuals, temp.NewValue)
                Else
                    frmMain.lstAllIndividuals.SelectedIndex = LBindex
                End If
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualCustomID
                GL.DeleteNewIndividualCustomID(temp.NewValue)
            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Updates the open entry form, chosen by CurrentEntryType, after an individual was renamed or
    ''' deleted. With Rename, the form's name-change routine runs and the method returns; without
    ''' it, references are cleared only if the individual no longer exists in GL.
    ''' </summary>
    Private Sub CheckOrRenameEntry(IndividualID As Long, Rename As Boolean)
        Dim SelectedFound As Boolean = False
        If GL.FindNodeByID(IndividualID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then SelectedFound = True
        Select Case CurrentEntryType
            Case "01" ' census
                If Rename Then
                    CensusIndividualChangeName(IndividualID, CurrentCensus)
                    Exit Sub
                ElseIf Not SelectedFound Then
                    'remove from the list
                    For X = CensusIndividuals.Count - 1 To 0 Step -1
                        ' Walks backwards so that RemoveAt doesn't shift rows not yet checked. The
                        ' census list and the grid are removed at the same index, so they must
                        ' stay row-aligned.
                        If CType(CensusIndividuals.Item(X), CensusIndividual).ID = IndividualID Then
                            CensusIndividuals.RemoveAt(X)
                            frmMain.GrdCensus.Rows.RemoveAt(X)
                        End If
                    Next
                End If
            Case "02" ' BMD certificate
                If Rename Then
                    BMDFunctions.BMDIndividualChangeName(IndividualID)
                    Exit Sub
                ElseIf Not SelectedFound Then
                    ' Each name control holding the deleted ID is cleared, then linked individuals
                    ' are rechecked and the auto text is refreshed.
                    If frmMain.ConIndividualNameID.IndividualID(True) = IndividualID Then frmMain.ConIndividualNameID.Clear(True)
                    If frmMain.ConFatherNameID.IndividualID(True) = IndividualID Then frmMain.ConFatherNameID.Clear(True)
                    If frmMain.ConMotherNameID.IndividualID(True) = IndividualID Then frmMain.ConMotherNameID.Clear(True)
                    frmMain.ConLinkedIndividuals.CheckEntriesFollowingReload(False)
                    frmMain.AutoUpdateAutoText()
                End If
            Case "03" ' BMD Marriage
                If Rename Then
                    BMDFunctions.BMDIndividualChangeName(IndividualID)
                    Exit Sub
                ElseIf Not SelectedFound Then
                    If frmMain.ConIndividualNameID.IndividualID(True) = IndividualID Then frmMain.ConIndividualNameID.Clear(True)
                    If frmMain.ConSpouseNameID.IndividualID(True) = IndividualID Then frmMain.ConSpouseNameID.Clear(True)
                    If frmMain.ConFatherNameID.IndividualID(True) = IndividualID Then frmMain.ConFatherNameID.Clear(True)
                    If frmMain.ConMotherNameID.IndividualID(True) = IndividualID Then frmMain.ConMotherNameID.Clear(True)
                    If frmMain.ConSpouseFatherNameID.IndividualID(True) = IndividualID Then frmMain.ConSpouseFatherNameID.Clear(True)
                    If frmMain.ConSpouseMotherNameID.IndividualID(True) = IndividualID Then frmMain.ConSpouseMotherNameID.Clear(True)
                    frmMain.ConLinkedIndividuals.CheckEntriesFollowingReload(False)
                    frmMain.AutoUpdateAutoText()
                End If
            Case "04", "05" ' marriage banns
                If Rename Then
                    BMDFunctions.BMDIndividualChangeName(IndividualID)
                    Exit Sub
                ElseIf Not SelectedFound Then
                    If frmMain.ConIndividualNameID.IndividualID(True) = IndividualID Then frmMain.ConIndividualNameID.Clear(True)
                    If frmMain.ConSpouseNameID.IndividualID(True) = IndividualID Then frmMain.ConSpouseNameID.Clear(True)
                    If frmMain.ConFatherNameID.IndividualID(True) = IndividualID Then frmMain.ConFatherNameID.Clear(True)
                    frmMain.ConLinkedIndividuals.CheckEntriesFollowingReload(False)
                    frmMain.AutoUpdateAutoText()
                End If
            Case "06" ' death registration
                If Rename Then
                    BMDFunctions.BMDIndividualChangeName(IndividualID)
                    Exit Sub
                ElseIf Not SelectedFound Then
                    If frmMain.ConIndividualNameID.IndividualID(True) = IndividualID Then frmMain.ConIndividualNameID.Clear(True)
                    If frmMain.ConSpouseNameID.IndividualID(True) = IndividualID Then frmMain.ConSpouseNameID.Clear(True)
                    If frmMain.ConFatherNameID.IndividualID(True) = IndividualID Then frmMain.ConFatherNameID.Clear(True)
                    If frmMain.ConInformant.conInformantName.IndividualID(True) = IndividualID Then frmMain.ConInformant.conInformantName.Clear(True)
                    frmMain.ConLinkedIndividuals.CheckEntriesFollowingReload(False)
                    frmMain.AutoUpdateAutoText()
                End If
            Case "07", "08" ' probate
                If Rename Then
                    frmMain.conProbateMI.IndividualChangeName(IndividualID)
                    Exit Sub
                ElseIf Not SelectedFound Then
                    frmMain.conProbateMI.IndividualRemove(IndividualID)
                    frmMain.AutoUpdateAutoText()
                End If
            Case Else
                ' Type "10" needs no update; any other unlisted type shows a message.
                If CurrentEntryType <> "10" Then
                    MsgBox("Need to deal with rename of other entry types")
                End If
        End Select
    End Sub
    Public Sub DeleteAllNewRecordsToAdd()
        If NewRecordsToAdd.Count > 0 Then
            ' Undoes entries from last to first, so links, names and other dependent entries
            ' queued after an individual or family are reversed before the record they refer to.
            For X = NewRecordsToAdd.Count - 1 To 0 Step -1
                DeleteNewRecordToAdd(X)
            Next
            ' DeleteNewRecordToAdd leaves entries in place, so the list is emptied only here.
            NewRecordsToAdd.Clear()
        End If
    End Sub
    Public Sub SetNewRecordsToAddChangeDatesAndLogEntry()
        If NewRecordsToAdd.Count > 0 Then
            For X = 0 To NewRecordsToAdd.Count - 1
                ' GL receives each list index, and the loop covers committed and uncommitted
                ' entries alike.
                GL.UnlinkedRecordsSetChangeDateAndLogEntry(X)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns the NewValue of the first committed individual whose OriginalValue equals IDStr
    ''' exactly, with no trimming, and -1 when none does; the family version below works the same
    ''' way.
    ''' </summary>
    Public Function NewRecordsReturnIndividualIDFromTempID(IDStr As String) As Long  ' returns the new ID of the individual if found
        For Each rec In NewRecordsToAdd
            With rec
                If .AddedToTree And .RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual Then
                    If .OriginalValue = IDStr Then
                        Return .NewValue
                    End If
                End If
            End With
        Next
        Return -1
    End Function
    Public Function NewRecordsReturnFamilyIDFromTempID(IDStr As String) As Long  ' returns the new ID of the family if found
        For Each rec In NewRecordsToAdd
            With rec
                If .AddedToTree And .RecordType = strucNewRecordsToAdd.EnumRecordType.RecFamily Then
                    If .OriginalValue = IDStr Then
                        Return .NewValue
                    End If
                End If
            End With
        Next
        Return -1
    End Function
    Public Function NewSpouseFamily(SelectedFamilyID) As Boolean
        Dim I As Integer
        NewSpouseFamily = False
        If NewRecordsToAdd.Count > 0 Then
            For I = 0 To NewRecordsToAdd.Count - 1
                If NewRecordsToAdd.Item(I).RecordType = strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD Then
                    ' Any HUSB or WIFE link (any keyword other than CHIL) whose resolved family ID
                    ' equals SelectedFamilyID counts. AddedToTree is not checked, so the match
                    ' rests on NewSecondValue alone.
                    If NewRecordsToAdd.Item(I).KeyWord <> "CHIL" And NewRecordsToAdd.Item(I).NewSecondValue = SelectedFamilyID Then
                        NewSpouseFamily = True
                        Exit For
                    End If
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Commits every uncommitted entry in list order and returns the new individual IDs only;
    ''' families and other entries are committed but not returned.
    ''' </summary>
    Public Function CopyUnlinkedRecordsToTree() As List(Of Long)
        Dim ReturnList As New List(Of Long)
        For X = 0 To NewRecordsToAdd.Count - 1
            Dim temp As strucNewRecordsToAdd = NewRecordsToAdd.Item(X)
            If temp.AddedToTree Then Continue For

            ' Both result IDs start at -1 so that an unresolved link can be detected below.
            temp.NewValue = -1
            temp.NewSecondValue = -1
            Select Case temp.RecordType
                Case strucNewRecordsToAdd.EnumRecordType.RecIndividual
                    temp.NewValue = GL.NextIndividualID
                    ' The entry is stored back before calling GL, since GL is given only the index
                    ' X and the assigned ID must already be in the list.
                    NewRecordsToAdd(X) = temp
                    GL.CopyUnlinkedRecordsToTree(X)
                    ReturnList.Add(temp.NewValue)
                Case strucNewRecordsToAdd.EnumRecordType.RecFamily
                    temp.NewValue = GL.NextFamilyID
                    NewRecordsToAdd(X) = temp
                    GL.CopyUnlinkedRecordsToTree(X)
                Case strucNewRecordsToAdd.EnumRecordType.RecIndividualFamSorC, strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD
                    ' need to make up the ID for a new individual or family
                    If Left(temp.OriginalValue, 1) = "X" Then ' new record
                        ' A temporary ID is resolved by the first committed entry with the same
                        ' OriginalValue. This succeeds only if the referenced individual or family
                        ' appears earlier in the list, because AddedToTree is set as each entry is
                        ' processed. A real ID such as "12" becomes 12 through Val.
                        For Each s In NewRecordsToAdd
                            If s.OriginalValue = temp.OriginalValue And s.AddedToTree Then
                                temp.NewValue = s.NewValue
                                Exit For
                            End If
                        Next
                    Else
                        temp.NewValue = Trim(Val(temp.OriginalValue))
                    End If
                    If Left(temp.OriginalSecondValue, 1) = "X" Then ' new record
                        For Each s In NewRecordsToAdd
                            If s.OriginalValue = temp.OriginalSecondValue And s.AddedToTree Then
                                temp.NewSecondValue = s.NewValue
                                Exit For
                            End If
                        Next
                    Else
                        temp.NewSecondValue = Trim(Val(temp.OriginalSecondValue))
                    End If
                    NewRecordsToAdd.Item(X) = temp
                    ' An endpoint left at -1 means its temporary ID matched no committed entry.
                    ' The link is then not copied, yet the entry is still marked AddedToTree
                    ' below.
                    If temp.NewValue = -1 Or temp.NewSecondValue = -1 Then
                        ASMessageBox("Serious Error copying " & temp.KeyWord & " record. Please report this!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                    Else
                        GL.CopyUnlinkedRecordsToTree(X)
                    End If
                Case strucNewRecordsToAdd.EnumRecordType.RecIndividualGender, strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange, strucNewRecordsToAdd.EnumRecordType.RecIndividualCustomID
                    If Left(temp.OriginalValue, 1) = "X" Then ' new record
                        For Each s In NewRecordsToAdd
                            If s.OriginalValue = temp.OriginalValue And s.AddedToTree Then
                                temp.NewValue = s.NewValue
                                Exit For
                            End If
                        Next
                    Else
                        temp.NewValue = Trim(Val(temp.OriginalValue))
                    End If
                    NewRecordsToAdd.Item(X) = temp
                    GL.CopyUnlinkedRecordsToTree(X)
                    ' Re-reads the entry so that changes made to the stored entry during the GL
                    ' call are not overwritten by the older copy when AddedToTree is written back.
                    temp = NewRecordsToAdd.Item(X)
            End Select
            ' Every processed entry ends up marked, so a second call skips it through the check at
            ' the top of the loop.
            temp.AddedToTree = True
            NewRecordsToAdd.Item(X) = temp
        Next X
        Return ReturnList
    End Function
End Module
