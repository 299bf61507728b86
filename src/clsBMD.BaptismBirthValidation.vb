' Validates a baptism or birth entry and turns it into queued GEDCOM records before the caller
' saves it. It first checks the individual, father and mother name controls on frmMain and rejects
' an entry where two of them are the same person. It then works out which family should hold the
' individual as a child, matching, filling, choosing or creating one through message boxes and a
' family chooser, and optionally shows the birth and death detail dialogs. Every new individual,
' family and link goes onto NewRecordsToAdd, so any cancel rolls back to a snapshot of that list's
' length. On success it copies the records to the tree, turns temporary "X" IDs into real ones,
' and fills the class's ID and Marriage fields for the save step.
Partial Public Class clsBMD

    ''' <summary>
    ''' Returns True when the entry should be saved. Each early return during validation happens
    ''' before anything is queued. Every later False first rolls back the records queued since this
    ''' call began and clears frmMain.Saving.
    ''' </summary>
    Public Function ValidateAndAddIndividualsBaptismBirthEntry(ByVal EntryType As String) As Boolean

        ' Both flags start True and become False only after the user confirms that the parent
        ' control is meant to be empty. A parent typed in as a new person therefore still counts
        ' as existing here.
        Dim FatherExists As Boolean = True
        Dim MotherExists As Boolean = True
        ' -1 means no family has been picked. Later steps set it to an existing family's number,
        ' and at the end a positive value takes precedence over FamilyIDstr when the final family
        ' ID is worked out.
        Dim FamilyId As Long = -1
        ' Any EntryType other than "02" is worded as a birth, so "06" gives "birth" and "child".
        ' These strings only shape the prompts and warnings.
        Dim PersonType As String = IIf(EntryType = "02", "baptism", "birth") 'get the type of person i.e. baptism or birth
        Dim PersonTypeText As String = IIf(EntryType = "02", "baptised individual", "child") 'get the person type text
        ' The individual must pass its own check first. A failure here returns before any record
        ' has been created.
        If frmMain.ConIndividualNameID.ValidateCheckEntry($"a {PersonType} for a new individual") = False Then Return False 'check the individual
        ' A filled parent control is checked like the individual. An empty one must be confirmed
        ' as deliberately missing, or the entry is refused.
        If frmMain.ConFatherNameID.ValidateIsEntry() Then
            If frmMain.ConFatherNameID.ValidateCheckEntry($"a father for this individual") = False Then Return False 'check the father
        Else 'Father missing
            If frmMain.ConFatherNameID.ValidateConfirmNoEntry($"a father for this individual") = False Then Return False
            FatherExists = False
        End If
        If frmMain.ConMotherNameID.ValidateIsEntry() Then
            If frmMain.ConMotherNameID.ValidateCheckEntry($"a mother for this individual") = False Then Return False 'check the mother
        Else 'Mother missing
            If frmMain.ConMotherNameID.ValidateConfirmNoEntry($"a mother for this individual") = False Then Return False
            MotherExists = False
        End If

        ' IndividualID(True) is -1 for a person not yet in the tree. The guard stops two new
        ' people, both -1, from being reported as the same person.
        If MotherExists And frmMain.ConMotherNameID.IndividualID(True) <> -1 Then
            ' The individual-versus-mother test sits in the Else branch, so it runs only when the
            ' father and mother differ.
            If FatherExists And frmMain.ConFatherNameID.IndividualID(True) = frmMain.ConMotherNameID.IndividualID(True) Then 'Father and mother are the same
                ASMessageBox($"You have specified the father and mother of the {PersonTypeText} to be the same person!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, Nothing)
                Return False
            Else
                If frmMain.ConIndividualNameID.IndividualID(True) = frmMain.ConMotherNameID.IndividualID(True) Then 'Individual and mother are the same
                    ASMessageBox($"You have specified the {PersonTypeText} and their mother to be the same person!", "Ancestral Sources",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, Nothing)
                    Return False
                End If
            End If
        End If

        ' Same guard as for the mother: the individual must be an existing record before its ID is
        ' compared with the father's.
        If FatherExists And frmMain.ConIndividualNameID.IndividualID(True) > -1 And frmMain.ConIndividualNameID.IndividualID(True) = frmMain.ConFatherNameID.IndividualID(True) Then
            'Individual and father are the same
            ASMessageBox($"You have specified the {PersonTypeText} and their father to be the same person!", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        End If
        'create family record and links if not already existing for parents
        Dim IndividualFamilyParent As New List(Of clsGEDCOMTree.FamilyParentStruc)
        ' These lists stay empty for a new or missing person. The branches below rely on Count = 0
        ' meaning no families to choose from.
        Dim FatherFamilyParentAsParent As New List(Of clsGEDCOMTree.FamilyParentStruc)
        Dim MotherFamilyParentAsParent As New List(Of clsGEDCOMTree.FamilyParentStruc)
        ' Snapshot of the last queued record's index. Everything after it, including people
        ' created by AddNewIndividual just below, can be rolled back if the entry is abandoned.
        Dim NewRecordLastItemBeforeBMDEntry As Integer = NewRecordsToAdd.Count - 1
        ' An existing individual keeps its tree ID. A new one is queued by AddNewIndividual, whose
        ' returned ID is treated as temporary further down when it starts with "X".
        If frmMain.ConIndividualNameID.IndividualID(True) > -1 Then
            IndividualFamilyParent = GL.GetIndividualFamilyParents(frmMain.ConIndividualNameID.IndividualID(True)) 'get in this order for the place on hold to work
            IndividualIDstr = frmMain.ConIndividualNameID.IndividualID(True).ToString
        Else
            IndividualIDstr = frmMain.ConIndividualNameID.AddNewIndividual
        End If
        If frmMain.ConFatherNameID.IndividualID(True) > -1 Then
            FatherFamilyParentAsParent = GL.GetIndividualFamilyAsParent(frmMain.ConFatherNameID.IndividualID(True))
            FatherIDstr = frmMain.ConFatherNameID.IndividualID(True).ToString
        Else
            ' A confirmed-missing father creates nothing and leaves FatherIDstr as it is. The ID
            ' resolution at the end maps an empty FatherIDstr to -1.
            If FatherExists Then
                FatherIDstr = frmMain.ConFatherNameID.AddNewIndividual
            End If
        End If
        If frmMain.ConMotherNameID.IndividualID(True) > -1 Then
            MotherFamilyParentAsParent = GL.GetIndividualFamilyAsParent(frmMain.ConMotherNameID.IndividualID(True))
            MotherIDstr = frmMain.ConMotherNameID.IndividualID(True).ToString
        Else
            If MotherExists Then
                MotherIDstr = frmMain.ConMotherNameID.AddNewIndividual
            End If
        End If
        Dim FamilyIDstr As String = ""
        Dim FamilyFoundButError As Boolean = False
        ' Read from the "Custom ID" option and used here only to format names and list entries. It
        ' does not affect which family is chosen.
        Dim AllowInsert As Boolean = Opt.GetBooleanValue("Custom ID", "00")

        ' First branch: an existing individual already linked as a child somewhere. The ElseIf
        ' handles a new or unlinked individual with at least one parent. With neither parent
        ' given, no family work is done and FamilyIDstr stays empty.
        If frmMain.ConIndividualNameID.IndividualID(True) > -1 AndAlso IndividualFamilyParent.Count > 0 Then 'individual not entered as new and already linked as a child in a family
            Dim FamilyCheck As Boolean = False
            For Each FamilyParent In IndividualFamilyParent
                ' A family matches when the father fills one parent slot and the mother the other,
                ' in either order. A -1 slot matches a -1 control only when that parent was
                ' confirmed missing, so a brand-new parent never matches an empty slot. Example:
                ' Parent1=12, Parent2=-1, father 12, mother confirmed missing gives a match.
                If FamilyParent.Parent1 = frmMain.ConFatherNameID.IndividualID(True) And (frmMain.ConFatherNameID.IndividualID(True) > -1 Or (frmMain.ConFatherNameID.IndividualID(True) = -1 And FatherExists = False)) Then
                    'family found with the same father
                    If FamilyParent.Parent2 = frmMain.ConMotherNameID.IndividualID(True) And (frmMain.ConMotherNameID.IndividualID(True) > -1 Or (frmMain.ConMotherNameID.IndividualID(True) = -1 And MotherExists = False)) Then
                        'family found with the same mother
                        FamilyCheck = True
                        FamilyId = FamilyParent.FamilyID
                    End If
                ElseIf FamilyParent.Parent2 = frmMain.ConFatherNameID.IndividualID(True) And (frmMain.ConFatherNameID.IndividualID(True) > -1 Or (frmMain.ConFatherNameID.IndividualID(True) = -1 And FatherExists = False)) Then
                    If FamilyParent.Parent1 = frmMain.ConMotherNameID.IndividualID(True) And (frmMain.ConMotherNameID.IndividualID(True) > -1 Or (frmMain.ConMotherNameID.IndividualID(True) = -1 And MotherExists = False)) Then
                        FamilyCheck = True
                        FamilyId = FamilyParent.FamilyID
                    End If
                End If
                ' The first match wins and FamilyId keeps its number. FamilyIDstr stays empty
                ' because the child link already exists, so no second child link is queued later.
                If FamilyCheck Then
                    Exit For
                End If
            Next
            ' With no exact match, the code tries to complete the family only when the individual
            ' is a child in exactly one family. Two or more families with no match fall through to
            ' the refusal message below.
            If FamilyCheck = False And IndividualFamilyParent.Count = 1 Then ' not the same father and mother as in family link
                Dim IndividualFamilyParentSingle As clsGEDCOMTree.FamilyParentStruc = IndividualFamilyParent.Item(0)
                Dim parent1IsEmpty As Boolean = False
                Dim parent2IsEmpty As Boolean = False
                ' parent1IsEmpty means the father is to be added and parent2IsEmpty means the
                ' mother is to be added. When both slots are empty, each parent that was entered
                ' is added.
                If IndividualFamilyParentSingle.Parent1 = -1 And IndividualFamilyParentSingle.Parent2 = -1 Then 'add parents to existing individual child record
                    If FatherExists Then
                        parent1IsEmpty = True
                    End If
                    If MotherExists Then parent2IsEmpty = True
                Else
                    ' Parent1 is empty. If the filled Parent2 is the father, the mother is added;
                    ' if it is the mother, the father is added. Example: Parent1=-1, Parent2=12,
                    ' father 12 means the mother is added. A Parent2 that is neither parent
                    ' refuses the entry.
                    If IndividualFamilyParentSingle.Parent1 = -1 Then 'parent1 empty
                        If IndividualFamilyParentSingle.Parent2 = frmMain.ConFatherNameID.IndividualID(True) Then
                            parent2IsEmpty = True
                        ElseIf IndividualFamilyParentSingle.Parent2 = frmMain.ConMotherNameID.IndividualID(True) Then
                            parent1IsEmpty = True
                        Else
                            ASMessageBox($"Individual {GL.NameForenamesSurnameID(frmMain.ConIndividualNameID.IndividualID(True), AllowInsert, "")} is already linked as a child in a family and therefore this entry can not be saved with the selected parent(s).",
                                "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                            FamilyFoundButError = True
                        End If


                    ElseIf IndividualFamilyParentSingle.Parent2 = -1 Then
                        ' Mirror of the case above, for an empty Parent2 slot: the parent already
                        ' in Parent1 decides which of the two is added.
                        If IndividualFamilyParentSingle.Parent1 = frmMain.ConFatherNameID.IndividualID(True) Then
                            parent2IsEmpty = True
                        ElseIf IndividualFamilyParentSingle.Parent1 = frmMain.ConMotherNameID.IndividualID(True) Then
                            parent1IsEmpty = True
                        Else
                            ASMessageBox($"Individual {GL.NameForenamesSurnameID(frmMain.ConIndividualNameID.IndividualID(True), AllowInsert, "")} is already linked as a child in a family and therefore this entry can not be saved with the selected parent(s).",
                                "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                            FamilyFoundButError = True
                        End If
                    Else 'neither parent empty
                        ' Both slots are taken by other people, so this entry's parents cannot be
                        ' attached and the entry is refused.
                        ASMessageBox($"Individual {GL.NameForenamesSurnameID(frmMain.ConIndividualNameID.IndividualID(True), AllowInsert, "")} is already linked as a child in a family and therefore this entry can not be saved with the selected parent(s).",
                            "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                        FamilyFoundButError = True
                    End If
                End If
                ' Each added parent gets a FAMS link, and the family gets WIFE when the parent's
                ' gender is "F", otherwise HUSB. The role comes from gender, not from the parent's
                ' position on the form.
                If Not FamilyFoundButError Then
                    FamilyIDstr = IndividualFamilyParentSingle.FamilyID.ToString
                    FamilyId = IndividualFamilyParentSingle.FamilyID
                    If parent1IsEmpty Then
                        CreateNewIndividualFamSorC("FAMS", FamilyIDstr, FatherIDstr)
                        If frmMain.ConFatherNameID.IndividualGender = "F" Then
                            CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyIDstr, FatherIDstr)
                        Else
                            CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyIDstr, FatherIDstr)
                        End If
                    End If
                    If parent2IsEmpty Then
                        CreateNewIndividualFamSorC("FAMS", FamilyIDstr, MotherIDstr)
                        If frmMain.ConMotherNameID.IndividualGender = "F" Then
                            CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyIDstr, MotherIDstr)
                        Else
                            CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyIDstr, MotherIDstr)
                        End If
                    End If
                    ' Marking the family as found suppresses the refusal below. FamilyIDstr is
                    ' cleared so no duplicate child link is queued, while FamilyId still carries
                    ' the number used at the end.
                    FamilyCheck = True
                    FamilyIDstr = ""
                End If
                IndividualFamilyParentSingle = Nothing
            End If ' end single parent set not equal
            If Not FamilyFoundButError Then
                ' Reached with no match and no error, for example when the individual is a child
                ' in two families and neither matches the given parents.
                If Not FamilyCheck Then
                    ASMessageBox($"Individual {GL.NameForenamesSurnameID(frmMain.ConIndividualNameID.IndividualID(True), AllowInsert, "")} is already linked as a child in a family and therefore this entry can not be saved with the selected parent(s).",
                     "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    FamilyFoundButError = True
                End If
            End If
        ElseIf Not (Not FatherExists And Not MotherExists) Then 'individual is new or not linked as a child in a family
            ' Exactly one parent was given, because the enclosing ElseIf already excludes the case
            ' of both missing.
            If Not FatherExists Or Not MotherExists Then ' only one of the parents is missing
                ' The given parent is new, or has no families as a parent, so there is nothing to
                ' pick from. The user is simply asked whether to create a one-parent family.
                If (FatherExists And frmMain.ConFatherNameID.IndividualID(True) = -1) Or (MotherExists And frmMain.ConMotherNameID.IndividualID(True) = -1) Or
                    (FatherExists And FatherFamilyParentAsParent.Count = 0) Or (MotherExists And MotherFamilyParentAsParent.Count = 0) Then
                    'parent family record does not exist so will need to be created if parent selected
                    Dim TempFramNewParent As ASIndividualNameID
                    Dim TempFamNewParentIDstr As String
                    ' Whichever parent is present supplies the control used for gender and name,
                    ' plus its ID string.
                    If FatherExists Then
                        TempFramNewParent = frmMain.ConFatherNameID
                        TempFamNewParentIDstr = FatherIDstr
                    Else 'mother exists
                        TempFramNewParent = frmMain.ConMotherNameID
                        TempFamNewParentIDstr = MotherIDstr
                    End If
                    Dim AddOnlyChild As MsgBoxResult = ASMessageBox($"Do you want to add this Individual as a child of parent {TempFramNewParent.IndividualFriendlyName}?",
                            "Ancestral Sources", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    ' Cancel abandons the entry. No continues without any family, leaving
                    ' FamilyIDstr empty. Yes creates the family and parent link now, and the child
                    ' link is added only after all later dialogs succeed.
                    If AddOnlyChild = MsgBoxResult.Cancel Then
                        FamilyFoundButError = True
                    ElseIf AddOnlyChild = MsgBoxResult.Yes Then
                        FamilyId = Val(FamilyIDstr)
                        ' NewOriginalID supplies the new family's ID. It is queued first so the
                        ' parent links below can refer to it.
                        FamilyIDstr = NewOriginalID()
                        CreateNewIndividualFamily(FamilyIDstr)
                        CreateNewIndividualFamSorC("FAMS", FamilyIDstr, TempFamNewParentIDstr)
                        If TempFramNewParent.IndividualGender = "F" Then
                            CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyIDstr, TempFamNewParentIDstr)
                        Else
                            CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyIDstr, TempFamNewParentIDstr)
                        End If
                    End If
                Else ' the existing parent has family link records as a parent
                    ' The single given parent already heads one or more families. Those families
                    ' are listed, followed by a "New family" entry whose Value is -1.
                    Dim TempFamParentAsParent As List(Of clsGEDCOMTree.FamilyParentStruc)
                    Dim TempFamParentIDstr As String
                    Dim TempIndividualGender As String
                    Dim TempParentStruc As New ModListboxFunctions.strucListbox
                    TempParentStruc.Value = -1
                    If FatherExists Then
                        TempFamParentAsParent = FatherFamilyParentAsParent
                        TempParentStruc.Data = "New family with parent " & frmMain.ConFatherNameID.IndividualFriendlyName
                        TempFamParentIDstr = FatherIDstr
                        TempIndividualGender = frmMain.ConFatherNameID.IndividualGender
                    Else 'mother exists
                        TempFamParentAsParent = MotherFamilyParentAsParent
                        TempParentStruc.Data = "New family with parent " & frmMain.ConMotherNameID.IndividualFriendlyName
                        TempFamParentIDstr = MotherIDstr
                        TempIndividualGender = frmMain.ConMotherNameID.IndividualGender
                    End If
                    Dim NewList As New List(Of ModListboxFunctions.strucListbox)
                    ' The branch for an existing choice below uses the returned Value as an index
                    ' into TempFamParentAsParent. The entries built here must therefore carry
                    ' their position in that list.
                    GetStrucListBoxFromFamilyList(TempFamParentAsParent, AllowInsert, NewList) 'add current list of families to be used for selection
                    NewList.Add(TempParentStruc)
                    Dim frmMainChooseFamilyWithNone As New frmMainChooseFamily
                    ChangeStartUpPositionIfNecessary(frmMainChooseFamilyWithNone, frmMain)
                    frmMainChooseFamilyWithNone.Caption = "Optionally, select a family to add this individual to as a child:"
                    frmMainChooseFamilyWithNone.YesNoCancelButtons = True
                    ' Three outcomes follow. Cancelled abandons the entry. A selection either
                    ' creates a new family (Value -1) or picks an existing one. Closing without a
                    ' selection leaves the individual without a family.
                    frmMainChooseFamilyWithNone.ShowDialog(NewList, -1) 'choose family to add new sibling to
                    If frmMainChooseFamilyWithNone.Cancelled Then
                        FamilyFoundButError = True
                    ElseIf frmMainChooseFamilyWithNone.ItemSelected Then
                        Dim ParentStruc As ModListboxFunctions.strucListbox = frmMainChooseFamilyWithNone.ReturnItem
                        ' A new one-parent family is created with the chosen parent linked by
                        ' gender. For an existing family only its ID is taken, since the parent is
                        ' already linked to it.
                        If ParentStruc.Value = -1 Then
                            FamilyIDstr = NewOriginalID()
                            FamilyId = Val(FamilyIDstr)
                            CreateNewIndividualFamily(FamilyIDstr)
                            CreateNewIndividualFamSorC("FAMS", FamilyIDstr, TempFamParentIDstr)
                            If TempIndividualGender = "F" Then
                                CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyIDstr, TempFamParentIDstr)
                            Else
                                CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyIDstr, TempFamParentIDstr)
                            End If
                        Else
                            'family found use the parents to make siblings / stepsibling
                            FamilyIDstr = TempFamParentAsParent.Item(CInt(ParentStruc.Value)).FamilyID.ToString
                            FamilyId = Val(FamilyIDstr)
                        End If
                    End If
                    ' The chooser is disposed whatever the outcome, after its Cancelled,
                    ' ItemSelected and ReturnItem values have been read.
                    frmMainChooseFamilyWithNone.Dispose()
                End If
            ElseIf FatherFamilyParentAsParent.Count = 0 And MotherFamilyParentAsParent.Count = 0 Then ' both parents exist but have no family link as a parent
                Dim ParentRecordsExist As MsgBoxResult = ASMessageBox($"Do you want to add {frmMain.ConFatherNameID.IndividualFriendlyName} and {frmMain.ConMotherNameID.IndividualFriendlyName} as parents of this individual?",
                            "Ancestral Sources", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                If ParentRecordsExist = MsgBoxResult.Cancel Then
                    FamilyFoundButError = True
                ElseIf ParentRecordsExist = MsgBoxResult.Yes Then
                    ' A new family is queued and both parents get FAMS links, each with a HUSB or
                    ' WIFE role taken from their own gender.
                    FamilyIDstr = NewOriginalID()
                    FamilyId = Val(FamilyIDstr)
                    CreateNewIndividualFamily(FamilyIDstr)
                    CreateNewIndividualFamSorC("FAMS", FamilyIDstr, FatherIDstr)
                    CreateNewIndividualFamSorC("FAMS", FamilyIDstr, MotherIDstr)
                    If frmMain.ConFatherNameID.IndividualGender = "F" Then
                        CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyIDstr, FatherIDstr)
                    Else
                        CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyIDstr, FatherIDstr)
                    End If
                    If frmMain.ConMotherNameID.IndividualGender = "F" Then
                        CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyIDstr, MotherIDstr)
                    Else
                        CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyIDstr, MotherIDstr)
                    End If
                End If
            Else ' both parents exist and at least one has a family link as a parent
                ' Both parents are given and at least one already heads a family. The code first
                ' looks for a family they already share.
                Dim FatherFamFoundAsParent As clsGEDCOMTree.FamilyParentStruc = Nothing
                Dim FamilyParentAsParentSiblingFound, FamilyParentAsParentSameParents As Boolean
                FamilyParentAsParentSiblingFound = False
                FamilyParentAsParentSameParents = False
                For Each FatherFamilyAsParent In FatherFamilyParentAsParent
                    For Each MotherFamilyAsParent In MotherFamilyParentAsParent
                        ' A family listed for both parents means they are already partners there.
                        ' The last shared family found is the one offered below.
                        If FatherFamilyAsParent.FamilyID = MotherFamilyAsParent.FamilyID Then
                            FamilyParentAsParentSameParents = True
                            FatherFamFoundAsParent = FatherFamilyAsParent
                            For Each IndividualFamilyParentItem In IndividualFamilyParent
                                If IndividualFamilyParentItem.FamilyID = FatherFamilyAsParent.FamilyID Then
                                    FamilyParentAsParentSiblingFound = True
                                    FamilyId = IndividualFamilyParentItem.FamilyID
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                Next
                If Not FamilyParentAsParentSiblingFound Then
                    ' The parents already share a family, so Yes puts the individual there as a
                    ' child by setting FamilyIDstr. No leaves the individual without a family.
                    If FamilyParentAsParentSameParents Then 'add this entry to existing family as siblings
                        Dim AddAsSibling As MsgBoxResult = ASMessageBox($"Do you want to add this Individual as a child of these parents {frmMain.ConFatherNameID.IndividualFriendlyName} and {frmMain.ConMotherNameID.IndividualFriendlyName}?",
                                    "Ancestral Sources", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                        If AddAsSibling = MsgBoxResult.Cancel Then
                            FamilyFoundButError = True
                        ElseIf AddAsSibling = MsgBoxResult.Yes Then
                            FamilyIDstr = FatherFamFoundAsParent.FamilyID.ToString
                            FamilyId = FatherFamFoundAsParent.FamilyID
                        End If
                    Else 'Parents not the same family
                        'as there are no parents in common ask each parent if they have a family link record as parent
                        'if any parent has link record ask if the un-linked parent added should be in that family as the same child.
                        Dim CurrentFamilyList As List(Of clsGEDCOMTree.FamilyParentStruc) = FatherFamilyParentAsParent
                        Dim FamiliesListStruc As New List(Of ModListboxFunctions.strucListbox)
                        Dim FamilyAddParentStr As ModListboxFunctions.strucListbox
                        Dim FamilyIndex As Integer = 0
                        Dim AddNewFamily As Boolean
                        For ParentNumber As Integer = 1 To 2 'loop for both parents
                            For Each CurrentParentFamilyAsParent In CurrentFamilyList
                                ' Only families with an empty Parent2 are offered, but FamilyIndex
                                ' below still advances for every family so Values stay equal to
                                ' list positions.
                                If CurrentParentFamilyAsParent.Parent2 = -1 Then
                                    FamilyAddParentStr.Value = FamilyIndex
                                    ' A family in the father's list has him in Parent1, so the
                                    ' mother is offered as the parent to add. Otherwise the father
                                    ' is offered.
                                    If CurrentParentFamilyAsParent.Parent1 = frmMain.ConFatherNameID.IndividualID(True) Then
                                        FamilyAddParentStr.Data = "Add parent " & frmMain.ConMotherNameID.IndividualFriendlyName
                                    Else
                                        FamilyAddParentStr.Data = "Add parent " & frmMain.ConFatherNameID.IndividualFriendlyName
                                    End If
                                    FamilyAddParentStr.Data &= " to existing family ID " & CurrentParentFamilyAsParent.FamilyID.ToString & " with single parent " &
                                GL.NameForenamesSurnameID(CurrentParentFamilyAsParent.Parent1, AllowInsert, "")
                                    FamiliesListStruc.Add(FamilyAddParentStr)
                                End If
                                FamilyIndex += 1
                            Next
                            ' The second pass numbers the mother's families from 100 so they can
                            ' be told apart from the father's when a choice is returned.
                            FamilyIndex = 100
                            CurrentFamilyList = MotherFamilyParentAsParent
                        Next
                        AddNewFamily = False
                        ' With no one-parent family to complete, the only question is whether to
                        ' create a new family for both parents. Yes, No and Cancel behave as in
                        ' the other prompts.
                        If FamiliesListStruc.Count = 0 Then 'no single parent families found so ask if a new family should be created

                            Dim ParentRecordsExist As MsgBoxResult = ASMessageBox($"Do you want to add this Individual as a child of these parents {frmMain.ConFatherNameID.IndividualFriendlyName} and {frmMain.ConMotherNameID.IndividualFriendlyName}?",
                                    "Ancestral Sources", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                            If ParentRecordsExist = MsgBoxResult.Yes Then
                                AddNewFamily = True
                            ElseIf ParentRecordsExist = MsgBoxResult.Cancel Then
                                FamilyFoundButError = True
                            End If
                        Else
                            'parents have family link(s) as parent add both parents as a parent to all the existing families that parents together can be added to
                            FamilyAddParentStr.Value = -1
                            ' The "New family" entry is added last and marked with Value -1,
                            ' matching how the returned item is decoded below.
                            FamilyAddParentStr.Data = $"New family with parents {frmMain.ConFatherNameID.IndividualFriendlyName} and {frmMain.ConMotherNameID.IndividualFriendlyName}"
                            FamiliesListStruc.Add(FamilyAddParentStr)
                            'ask if new family should be added or added as a parent to an existing family
                            Dim frmMainChooseFamilyWithNone As New frmMainChooseFamily
                            frmMainChooseFamilyWithNone.Caption = "Optionally, select a family to add this individual to as a child:"
                            frmMainChooseFamilyWithNone.YesNoCancelButtons = True
                            frmMainChooseFamilyWithNone.ShowDialog(FamiliesListStruc, -1) 'choose family to add new sibling to
                            If frmMainChooseFamilyWithNone.Cancelled Then
                                FamilyFoundButError = True
                            ElseIf frmMainChooseFamilyWithNone.ItemSelected Then
                                Dim ParentStruc As ModListboxFunctions.strucListbox = frmMainChooseFamilyWithNone.ReturnItem
                                ' Decoding: -1 means create a new family. 100 or more means the
                                ' father joins the mother's family at index Value - 100. Anything
                                ' else means the mother joins the father's family at index Value.
                                If ParentStruc.Value = -1 Then
                                    AddNewFamily = True
                                ElseIf ParentStruc.Value >= 100 Then
                                    'add the father to the selected family of the mother
                                    FamilyIDstr = CStr(MotherFamilyParentAsParent(CInt(ParentStruc.Value - 100)).FamilyID)
                                    FamilyId = Val(FamilyIDstr)
                                    CreateNewIndividualFamSorC("FAMS", FamilyIDstr, FatherIDstr)
                                    If frmMain.ConFatherNameID.IndividualGender = "F" Then
                                        CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyIDstr, FatherIDstr)
                                    Else
                                        CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyIDstr, FatherIDstr)
                                    End If
                                Else
                                    'add the mother to the selected family of the father
                                    FamilyIDstr = CStr(FatherFamilyParentAsParent(CInt(ParentStruc.Value)).FamilyID)
                                    FamilyId = Val(FamilyIDstr)
                                    CreateNewIndividualFamSorC("FAMS", FamilyIDstr, MotherIDstr)
                                    If frmMain.ConMotherNameID.IndividualGender = "F" Then
                                        CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyIDstr, MotherIDstr)
                                    Else
                                        CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyIDstr, MotherIDstr)
                                    End If
                                End If
                            End If
                            frmMainChooseFamilyWithNone.Dispose()
                        End If
                        ' Set by either the plain prompt or the chooser. The new family gets both
                        ' parents, each linked by gender.
                        If AddNewFamily Then 'create family and add parents
                            FamilyIDstr = NewOriginalID()
                            FamilyId = Val(FamilyIDstr)
                            CreateNewIndividualFamily(FamilyIDstr)
                            CreateNewIndividualFamSorC("FAMS", FamilyIDstr, FatherIDstr)
                            CreateNewIndividualFamSorC("FAMS", FamilyIDstr, MotherIDstr)
                            If frmMain.ConFatherNameID.IndividualGender = "F" Then
                                CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyIDstr, FatherIDstr)
                            Else
                                CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyIDstr, FatherIDstr)
                            End If
                            If frmMain.ConMotherNameID.IndividualGender = "F" Then
                                CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyIDstr, MotherIDstr)
                            Else
                                CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyIDstr, MotherIDstr)
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The birth and death detail screens appear only once the family step has completed
        ' without a cancel. The "BirthEvents" option is looked up per CurrentEntryType.
        If FamilyFoundButError = False Then 'continue adding baptism/birth entry
            If Opt.GetBooleanValue("BirthEvents", CurrentEntryType) Then
                Dim showbirthscreen As Boolean = True
                ' For entry type "06" the birth screen is shown only when BirthPlaceParentSupport
                ' is on and a checked, filled parent control has an age, date of birth, birth
                ' place or address.
                If CurrentEntryType = "06" Then 'only show birth/baptism screen if one of the parents are fulfilled
                    showbirthscreen = False
                    If BirthPlaceParentSupport Then
                        If frmMain.ConFatherNameID.Checked And frmMain.ConFatherNameID.ValidateIsEntry() And
                           (frmMain.conFatherAgeBirthDay.HasAgeOrDOB() Or frmMain.conFatherBirthPlace.HasPlaceorAddress()) Then
                            showbirthscreen = True
                        ElseIf frmMain.ConMotherNameID.Checked And frmMain.ConMotherNameID.ValidateIsEntry() And
                            (frmMain.ConMotherAgeBirthDay.HasAgeOrDOB() Or frmMain.ConMotherBirthPlace.HasPlaceorAddress()) Then
                            showbirthscreen = True
                        End If
                    End If
                End If
                ' Cancelling the birth screen abandons the whole entry, family records included.
                If showbirthscreen Then
                    Dim frmmainBMDBirths As New frmBMDBirths
                    ChangeStartUpPositionIfNecessary(frmmainBMDBirths, frmMain)
                    frmmainBMDBirths.BirthMode = frmBMDBirths.Modetypes.Birth
                    frmmainBMDBirths.ShowDialog()
                    If frmmainBMDBirths.Cancelled Then
                        FamilyFoundButError = True
                    End If
                    frmmainBMDBirths.Dispose()
                End If
            End If
        End If
        If FamilyFoundButError = False Then
            ' The same form class runs in Death mode when BMDDeathsToRecord() reports something to
            ' record and the "DeathEvents" option is set for this entry type.
            If BMDDeathsToRecord() And Opt.GetBooleanValue("DeathEvents", CurrentEntryType) Then
                Dim frmmainBMDDeath As New frmBMDBirths
                ChangeStartUpPositionIfNecessary(frmmainBMDDeath, frmMain)
                frmmainBMDDeath.BirthMode = frmBMDBirths.Modetypes.Death
                frmmainBMDDeath.ShowDialog()
                If frmmainBMDDeath.Cancelled Then
                    FamilyFoundButError = True
                End If
                frmmainBMDDeath.Dispose()
            End If
        End If
        ' A GEDCOM file with a later change date than the one recorded at load also abandons the
        ' entry.
        If GetFileChangeDate(CurrentGEDCOMFilePath) > CurrentGEDCOMFileChangeDate Then FamilyFoundButError = True
        ' The rollback drops every record queued after the snapshot, including new individuals,
        ' families and parent links, and clears the birth, death and burial details gathered
        ' above.
        If FamilyFoundButError Then
            'clear local GEDCOM structure
            BMDFunctions.ClearIndividualBirthDeathBurialDetails()
            'clear current individual and family record additions
            RollBackNewIndividualRecords(NewRecordLastItemBeforeBMDEntry)
            frmMain.Saving = False
            Return False
        End If

        'Add Family Details if Entered
        If FamilyIDstr <> "" Then
            ' Runs only when a family was chosen or created for this entry. When the individual
            ' already belonged to the family, FamilyIDstr was cleared earlier and no duplicate
            ' child link is made.
            CreateNewIndividualFamSorC("FAMC", FamilyIDstr, IndividualIDstr)
            CreateNewIndividualFamilyHUSBWIFECHILD("CHIL", FamilyIDstr, IndividualIDstr) 'add individual as a child to the family
        End If
        'Add All Added Unlinked Records to Saved GEDCOM Tree - No Unlinked Records Should Now Exist
        Dim newaddedrecords As List(Of Long) = CopyUnlinkedRecordsToTree()
        ' Index of the last record this entry added. The renames below come after it and stay
        ' when the marriage dialog is cancelled, so the names on the screen still match the tree.
        Dim NewRecordLastItemOfBMDEntry As Integer = NewRecordsToAdd.Count - 1
        'Add New Individual To Global GEDCOMTree and List box
        frmMain.ConIndividualNameID.NameChangeCreateRecord()
        frmMain.ConFatherNameID.NameChangeCreateRecord() 'add record to GEDCOM tree if new record
        frmMain.ConMotherNameID.NameChangeCreateRecord() 'add record to GEDCOM tree if new record
        ' Each record ID returned by CopyUnlinkedRecordsToTree is added to the main individuals
        ' list using the ID-only and date-and-ID display options.
        For Each addedindividual In newaddedrecords
            AddIndividualToListbox(frmMain.lstAllIndividuals, addedindividual, Opt.GetBooleanValue("ID Only", "00"), GL, Opt.GetBooleanValue("Date and ID", "00"), AllowInsert)
        Next
        ' IDs starting with "X" belong to records queued in this call and are mapped to their tree
        ' IDs. Other IDs are parsed with Val, so "57" becomes 57.
        If IndividualIDstr.StartsWith("X") Then
            IndividualID = NewRecordsReturnIndividualIDFromTempID(IndividualIDstr)
        Else
            IndividualID = Val(IndividualIDstr)
        End If
        ' An empty ID string means no father was given, so FatherID is -1.
        If FatherIDstr = "" Then
            FatherID = -1
        Else
            If FatherIDstr.StartsWith("X") Then
                FatherID = NewRecordsReturnIndividualIDFromTempID(FatherIDstr)
            Else
                FatherID = Val(FatherIDstr)
            End If
        End If

        If MotherIDstr = "" Then
            MotherID = -1
        Else
            If MotherIDstr.StartsWith("X") Then
                MotherID = NewRecordsReturnIndividualIDFromTempID(MotherIDstr)
            Else
                MotherID = Val(MotherIDstr)
            End If
        End If
        ' A positive FamilyId holds a matched, completed or chosen existing family and takes
        ' precedence over FamilyIDstr, which may have been cleared. Example: a matched family 34
        ' with FamilyIDstr empty resolves to 34. When NewOriginalID gave an ID starting with "X",
        ' Val returned 0 earlier, so the string is kept and resolved as a temporary ID.
        If FamilyId > 0 Then FamilyIDstr = FamilyId.ToString
        If FamilyIDstr = "" Then
            FamilyId = -1
        Else
            If FamilyIDstr.StartsWith("X") Then
                FamilyId = NewRecordsReturnFamilyIDFromTempID(FamilyIDstr)
            Else
                FamilyId = Val(FamilyIDstr)
            End If
        End If
        ' Marriage data is gathered only for entry type "06" with a marriage place or date and a
        ' resolved family. Without an existing marriage node, a new marriage is recorded with the
        ' screen's place, address, date and a citation.
        If CurrentEntryType = "06" And (frmMain.conMarriagePlace.HasPlaceorAddress() Or frmMain.conMarriageDate.DateGedcomValue <> "") And FamilyId <> -1 Then
            MarriageFact = GL.GetMarriageNode(FamilyId)
            If MarriageFact Is Nothing Then
                MarriageNew = True
                MarriageRecord = True
                MarriageFamilyIDStr = FamilyId.ToString
                MarriagePlace = frmMain.conMarriagePlace.ConPlaceAddress.TxtPlace.Text
                MarriageAddress = frmMain.conMarriagePlace.ConPlaceAddress.CombAddresses.Text
                MarriageDate = frmMain.conMarriageDate.DateGedcomValue
                MarriageCitation = True
            Else
                MarriageNew = False
                Dim MarriageFact1 As clsGEDCOMTree.Factstruc = GL.GetMarriageFactFromNode(MarriageFact)
                Dim MarriageUpdateCheck As Boolean = False
                ' Only non-empty screen values count as differences, and the ElseIf chain stops at
                ' the first one found. The date is compared as DateText, but DateGedcomValue is
                ' the value stored.
                If MarriageFact1.FactDate <> frmMain.conMarriageDate.DateText And frmMain.conMarriageDate.DateGedcomValue <> "" Then
                    MarriageUpdateCheck = True
                ElseIf MarriageFact1.Place <> frmMain.conMarriagePlace.ConPlaceAddress.TxtPlace.Text And
                      frmMain.conMarriagePlace.ConPlaceAddress.TxtPlace.Text <> "" Then
                    MarriageUpdateCheck = True
                ElseIf MarriageFact1.Address <> frmMain.conMarriagePlace.ConPlaceAddress.CombAddresses.Text And
                    frmMain.conMarriagePlace.ConPlaceAddress.CombAddresses.Text <> "" Then
                    MarriageUpdateCheck = True
                End If
                ' When something differs, the dialog lets the user pick what to update. OK applies
                ' the chosen parts, Cancel abandons the entry, and any other result records
                ' nothing for the marriage.
                If MarriageUpdateCheck = True Then
                    Dim MarriageCitationFrm As New frmMarriageExisting
                    MarriageCitationFrm.StartPosition = FormStartPosition.WindowsDefaultLocation
                    MarriageCitationFrm.Owner = frmMain
                    MarriageCitationFrm.ShowDialog(FamilyId)
                    If MarriageCitationFrm.DialogResult = DialogResult.OK Then
                        If MarriageCitationFrm.UpdateCitation Then
                            MarriageCitation = True
                            MarriageRecord = True
                            MarriageFamilyIDStr = FamilyId.ToString
                        End If
                        If MarriageCitationFrm.UpdateDate Then
                            MarriageRecord = True
                            MarriageFamilyIDStr = FamilyId.ToString
                            MarriageDate = frmMain.conMarriageDate.DateGedcomValue
                        End If
                        If MarriageCitationFrm.UpdatePlaceAddress Then
                            MarriageRecord = True
                            MarriageFamilyIDStr = FamilyId.ToString
                            MarriageAddress = frmMain.conMarriagePlace.ConPlaceAddress.CombAddresses.Text
                            MarriagePlace = frmMain.conMarriagePlace.ConPlaceAddress.TxtPlace.Text
                        End If
                    ElseIf MarriageCitationFrm.DialogResult = DialogResult.Cancel Then
                        FamilyFoundButError = True
                    End If
                    MarriageCitationFrm.Dispose()
                Else
                    ' Nothing differs from the existing marriage, so only a citation of it is
                    ' recorded.
                    MarriageCitation = True
                    MarriageRecord = True
                    MarriageFamilyIDStr = FamilyId.ToString
                End If
            End If
        End If
        ' Cancelling the marriage dialog abandons the entry. The records it already copied to the
        ' tree are taken out again, so saving it once more does not add them twice.
        If FamilyFoundButError Then
            ' Walks backwards so each RemoveAt leaves the indexes still to be visited unchanged.
            ' DeleteNewRecordToAdd removes the copied record before its queue entry is dropped.
            For ItemPos As Integer = NewRecordLastItemOfBMDEntry To NewRecordLastItemBeforeBMDEntry + 1 Step -1
                DeleteNewRecordToAdd(ItemPos)
                NewRecordsToAdd.RemoveAt(ItemPos)
            Next
            BMDFunctions.ClearIndividualBirthDeathBurialDetails()
            frmMain.Saving = False
            Return False
        End If

        ' The resolved IDs and Marriage fields set above stay on the instance for the save that
        ' follows.
        Return True 'save entry

    End Function

End Class
