' Answers family-relationship, marriage, age, occupation and source questions for a GEDCOM tree
' held by clsGEDCOMTree. Each method starts from a top-level record, found either by FindNodeByID
' or by indexing the families or sources collections. It reads keyword nodes one level below that
' record, and it reaches repeated tags through FindKeywordAfterNodeAtSameLevel. The relationship
' lookups combine the parent, child and sibling lists, and FindRelationship tests them in a fixed
' order where the first match wins. GetIndividualsMarriages builds one entry per marriage, taking
' the end date from the partner's death, and SuggestMarriageStatus, SuggestMarriedName and
' GetIndividualMarriageFacts all work from its output.
Option Strict On

Partial Public Class clsGEDCOMTree
    Implements System.Collections.IEnumerable, IDisposable

    'GEDCOM Node Pointer indexed by GEDCOM_ID

    Public Function GetIndividualsGrandParents(ByVal ID As Long) As List(Of Long)
        ' Collects the distinct IDs of the parents of each of this individual's parents. If the
        ' individual is not found, the list comes back empty.
        Dim rowGEDCOMNode As clsGEDCOMNode
        Dim IDs As New List(Of Long)

        rowGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        If Not rowGEDCOMNode Is Nothing Then
            For Each ParentRelationship In GetIndividualsParents(ID)
                ' Relationships with an IndividualID of zero or below are skipped, so such an ID
                ' is never looked up as a parent.
                If ParentRelationship.IndividualID > 0 Then
                    For Each GrandParentRelationship In GetIndividualsParents(ParentRelationship.IndividualID)
                        If GrandParentRelationship.IndividualID > 0 Then
                            ' A grandparent reached through more than one parent is added only
                            ' once.
                            If Not IDs.Contains(GrandParentRelationship.IndividualID) Then
                                IDs.Add(GrandParentRelationship.IndividualID)
                            End If
                        End If
                    Next
                End If
            Next
        End If
        Return IDs
    End Function

    ''' <summary>
    ''' Mirrors GetIndividualsGrandParents in the other direction. The outer loop holds
    ''' relationships returned by GetIndividualsChildren, and the inner loop takes each child's own
    ''' children. The result is deduplicated, and it is empty for an unknown individual.
    ''' </summary>
    Public Function GetIndividualsGrandChildren(ByVal ID As Long) As List(Of Long)
        Dim rowGEDCOMNode As clsGEDCOMNode
        Dim IDs As New List(Of Long)

        rowGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        If Not rowGEDCOMNode Is Nothing Then
            For Each SpouseRelationship In GetIndividualsChildren(ID)
                If SpouseRelationship.IndividualID > 0 Then
                    For Each ChildRelationship In GetIndividualsChildren(SpouseRelationship.IndividualID)
                        If ChildRelationship.IndividualID > 0 Then
                            If Not IDs.Contains(ChildRelationship.IndividualID) Then
                                IDs.Add(ChildRelationship.IndividualID)
                            End If
                        End If
                    Next
                End If
            Next
        End If
        Return IDs
    End Function

    ''' <summary>
    ''' Returns the SEX value upper-cased, so a stored "m" still matches the "M" tests in
    ''' FindRelationship. It returns "" when there is no SEX node.
    ''' </summary>
    Public Function GetIndividualGender(ByVal ID As Long) As String
        Dim rowGEDCOMNode As clsGEDCOMNode
        Dim sexnode As clsGEDCOMNode

        rowGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        sexnode = FindKeywordUnderNodeAtOneLevelBelow(rowGEDCOMNode, "SEX", False)
        If sexnode Is Nothing Then
            Return ""
        Else
            Return UCase(sexnode.value)
        End If
    End Function

    ''' <summary>
    ''' Reads the DATE under the first MARR of the family. The empty default is kept when the
    ''' family, the MARR node or the DATE node is missing.
    ''' </summary>
    Public Function GetFirstMarriageDateForFamilyRecord(ByVal FamilyID As Long) As String
        Dim rowGEDCOMNode As clsGEDCOMNode
        Dim marrnode As clsGEDCOMNode
        Dim datenode As clsGEDCOMNode

        GetFirstMarriageDateForFamilyRecord = ""

        rowGEDCOMNode = FindNodeByID(FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily)
        If Not rowGEDCOMNode Is Nothing Then
            marrnode = FindKeywordUnderNodeAtOneLevelBelow(rowGEDCOMNode, "MARR", False)
            If Not marrnode Is Nothing Then
                datenode = FindKeywordUnderNodeAtOneLevelBelow(marrnode, "DATE", False)
                If Not datenode Is Nothing Then
                    GetFirstMarriageDateForFamilyRecord = datenode.value
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the family's first MARR node, or Nothing when the family or the MARR node is absent.
    ''' </summary>
    Public Function GetMarriageNode(ByVal FamilyID As Long) As clsGEDCOMNode
        Dim rowGEDCOMNode As clsGEDCOMNode
        GetMarriageNode = Nothing

        rowGEDCOMNode = FindNodeByID(FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily)
        If Not rowGEDCOMNode Is Nothing Then
            GetMarriageNode = FindKeywordUnderNodeAtOneLevelBelow(rowGEDCOMNode, "MARR", False)
        End If
    End Function

    Public Function GetMarriageFactFromNode(ByVal MarrNode As clsGEDCOMNode) As Factstruc
        Return ReturnFactDetails(MarrNode)
    End Function

    ''' <summary>
    ''' Builds one fact per marriage entry that has a MARR node, and tags each fact with the
    ''' partner's ID. Entries built for families with no MARR have a Nothing node and add no fact.
    ''' </summary>
    Public Function GetIndividualMarriageFacts(ByVal ID As Long) As List(Of Factstruc)
        Dim Marriages As List(Of StrucMarriageInfo)
        Dim Fact As Factstruc
        Dim factsList As List(Of Factstruc) = New List(Of Factstruc)

        Marriages = GetIndividualsMarriages(ID)
        For Each MarriageItem In Marriages
            If Not MarriageItem.MarriageNode Is Nothing Then
                Fact = ReturnFactDetails(MarriageItem.MarriageNode)
                Fact.PartnerID = MarriageItem.IndividualID
                factsList.Add(Fact)
            End If
        Next
        Return factsList
    End Function

    ''' <summary>
    ''' Builds one entry per marriage event for each FAMS family of the individual. The loop first
    ''' finds the partner in that family and then reads each MARR node. A second pass sets each
    ''' entry's latest end date from the partner's first death fact.
    ''' </summary>
    Private Function GetIndividualsMarriages(ByVal ID As Long) As List(Of StrucMarriageInfo)
        Dim rowGEDCOMNode As clsGEDCOMNode
        Dim spouseIDintGEDCOMFormat As Long
        Dim SpouseNode As clsGEDCOMNode
        Dim FamilyNode As clsGEDCOMNode
        Dim FamsNode As clsGEDCOMNode
        Dim FamilyID As Long
        Dim MarrNode As clsGEDCOMNode
        Dim TempDateNode As clsGEDCOMNode
        Dim TempStartEarliestDate As Date
        Dim TempStartLatestDate As Date
        Dim TempStrucMarriage As StrucMarriageInfo
        Dim n As Integer
        Dim DeathEarliestDate As Date
        Dim DeathLatestDate As Date
        Dim DeathFacts As List(Of Factstruc)

        rowGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        GetIndividualsMarriages = New List(Of StrucMarriageInfo)
        If Not rowGEDCOMNode Is Nothing Then
            FamsNode = FindKeywordUnderNodeAtOneLevelBelow(rowGEDCOMNode, "FAMS", False)
            While Not FamsNode Is Nothing
                ' FamilyID is reset for each FAMS link. It holds the partner's individual ID, not
                ' the family's, and -1 means no partner has been found yet.
                FamilyID = -1
                ' The FAMS value is a pointer, and GetTopLevelID turns it into the numeric family
                ' ID.
                FamilyNode = FindNodeByID(GetTopLevelID(FamsNode.value), clsGEDCOMNode.TopLevelNodeTypes.gcFamily)
                SpouseNode = FindKeywordUnderNodeAtOneLevelBelow(FamilyNode, "HUSB", False)
                While Not SpouseNode Is Nothing
                    spouseIDintGEDCOMFormat = GetTopLevelID(SpouseNode.value)
                    ' Skipping the individual's own ID leaves only the partner. Because the WIFE
                    ' scan runs after the HUSB scan, a partner found under WIFE replaces one found
                    ' under HUSB. When there are several partners, the last one read is kept.
                    If spouseIDintGEDCOMFormat <> ID Then
                        FamilyID = spouseIDintGEDCOMFormat
                    End If
                    SpouseNode = FindKeywordAfterNodeAtSameLevel(SpouseNode, "HUSB")
                End While
                SpouseNode = FindKeywordUnderNodeAtOneLevelBelow(FamilyNode, "WIFE", False)
                While Not SpouseNode Is Nothing
                    spouseIDintGEDCOMFormat = GetTopLevelID(SpouseNode.value)
                    If spouseIDintGEDCOMFormat <> ID Then
                        FamilyID = spouseIDintGEDCOMFormat
                    End If
                    SpouseNode = FindKeywordAfterNodeAtSameLevel(SpouseNode, "WIFE")
                End While
                ' A family listing no one but this individual, such as one with only this person
                ' as HUSB, adds no entry.
                If FamilyID <> -1 Then
                    MarrNode = FindKeywordUnderNodeAtOneLevelBelow(FamilyNode, "MARR", False)
                    ' With no MARR node, one dateless entry still records the partner, so the
                    ' marriage is counted even without an event.
                    If MarrNode Is Nothing Then
                        TempStrucMarriage = New StrucMarriageInfo
                        TempStrucMarriage.IndividualID = FamilyID
                        TempStrucMarriage.MarriageStartDate = ""
                        TempStrucMarriage.MarriageStartEarliestDate = Nothing
                        TempStrucMarriage.MarriageStartLatestDate = Nothing
                        TempStrucMarriage.MarriageEndDate = ""
                        TempStrucMarriage.MarriageEndEarliestDate = Nothing
                        TempStrucMarriage.MarriageEndLatestDate = Nothing
                        TempStrucMarriage.MarriageNode = Nothing
                        GetIndividualsMarriages.Add(TempStrucMarriage)
                    Else
                        ' Each MARR node becomes its own entry, so a family with two MARR nodes
                        ' gives two entries for the same partner.
                        While Not MarrNode Is Nothing
                            TempDateNode = FindKeywordUnderNodeAtOneLevelBelow(MarrNode, "DATE", False)
                            If Not TempDateNode Is Nothing Then
                                TempStrucMarriage = New StrucMarriageInfo
                                TempStrucMarriage.IndividualID = FamilyID
                                ' The DATE was found directly under MarrNode, so its parent is the
                                ' MARR node the entry refers to.
                                TempStrucMarriage.MarriageNode = TempDateNode.Parent
                                TempStrucMarriage.MarriageStartDate = TempDateNode.value
                                ' Both dates are reset before each parse, so values from the
                                ' previous MARR cannot carry over into this entry.
                                TempStartEarliestDate = Nothing
                                TempStartLatestDate = Nothing
                                If Not TempDateNode.value = "" Then
                                    ReturnEarliestLatestDate(TempDateNode.value, TempStartEarliestDate, TempStartLatestDate)
                                End If
                                ' A Date compared with Nothing tests against 1 Jan 0001. A parsed
                                ' date in year 1 is also treated as no start date.
                                If Not TempStartEarliestDate = Nothing AndAlso TempStartEarliestDate.Year <> 1 Then
                                    TempStrucMarriage.MarriageStartEarliestDate = TempStartEarliestDate
                                Else
                                    TempStrucMarriage.MarriageStartEarliestDate = Nothing
                                End If
                                GetIndividualsMarriages.Add(TempStrucMarriage)
                            Else
                                'No date in GEDCOM
                                TempStrucMarriage = New StrucMarriageInfo
                                TempStrucMarriage.IndividualID = FamilyID
                                TempStrucMarriage.MarriageStartDate = ""
                                TempStrucMarriage.MarriageStartEarliestDate = Nothing
                                TempStrucMarriage.MarriageStartLatestDate = Nothing
                                TempStrucMarriage.MarriageEndDate = ""
                                TempStrucMarriage.MarriageEndEarliestDate = Nothing
                                TempStrucMarriage.MarriageEndLatestDate = Nothing
                                TempStrucMarriage.MarriageNode = MarrNode
                                GetIndividualsMarriages.Add(TempStrucMarriage)
                            End If
                            MarrNode = FindKeywordAfterNodeAtSameLevel(MarrNode, "MARR")
                        End While
                    End If
                End If
                FamsNode = FindKeywordAfterNodeAtSameLevel(FamsNode, "FAMS")
            End While
        End If
        ' Second pass: each entry's end is bounded by the partner's death. The changed entry is
        ' written back at index n so the list holds the new value.
        If GetIndividualsMarriages.Count > 0 Then
            For n = 0 To GetIndividualsMarriages.Count - 1
                TempStrucMarriage = GetIndividualsMarriages.Item(n)
                DeathFacts = GetFactsForIndividual(TempStrucMarriage.IndividualID, "DEAT")
                DeathEarliestDate = Nothing
                DeathLatestDate = Nothing
                ' Only the first DEAT fact is used, and only when its date text is non-empty.
                ' Otherwise MarriageEndLatestDate keeps whatever the first pass set.
                If DeathFacts.Count > 0 AndAlso DeathFacts(0).FactDate <> "" Then
                    ReturnEarliestLatestDate(DeathFacts(0).FactDate, DeathEarliestDate, DeathLatestDate)
                    ' A latest date in year 9999 or later is treated as having no upper bound and
                    ' clears the end date.
                    If Not DeathLatestDate = Nothing AndAlso DeathLatestDate.Year < 9999 Then
                        TempStrucMarriage.MarriageEndLatestDate = DeathLatestDate
                        GetIndividualsMarriages.Item(n) = TempStrucMarriage
                    Else
                        TempStrucMarriage.MarriageEndLatestDate = Nothing
                        GetIndividualsMarriages.Item(n) = TempStrucMarriage
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Linear scan that tests whether any relationship in the list has the given IndividualID. It
    ''' returns False for an empty list.
    ''' </summary>
    Private Function IndividualIDAndFamilyIDStrucContainsIndividual(ByRef l As List(Of IndividualIDAndFamilyIDStruc), ByRef IndId As Long) As Boolean
        Dim s As IndividualIDAndFamilyIDStruc
        IndividualIDAndFamilyIDStrucContainsIndividual = False
        For Each s In l
            If s.IndividualID = IndId Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Names what Individual2 is to Individual1, for example "Father" when Individual2 is among
    ''' Individual1's parents. The checks run in this order: siblings, parents, spouses, children,
    ''' uncles and aunts, nephews and nieces, grandchildren, grandparents, then cousins. The first
    ''' match decides the result, and "" is returned when none match. Gender is read from
    ''' Individual2. In the first six checks only "M" picks the male word. For grandchildren and
    ''' grandparents, a gender other than M or F picks a neutral word.
    ''' </summary>
    Public Function FindRelationship(ByVal Individual1 As Long, ByVal Individual2 As Long) As String
        Dim IndividualGender As String = GetIndividualGender(Individual2)
        Dim searchList As List(Of IndividualIDAndFamilyIDStruc)
        ' The sibling, uncle, nephew, grandchild and cousin lookups are tested with Contains on
        ' their results. The parent, spouse and child lists hold relationship structures, so they
        ' go through the helper.
        If GetIndividualsSiblings(Individual1).Contains(Individual2) Then
            If IndividualGender = "M" Then
                Return "Brother"
            Else
                Return "Sister"
            End If
        End If
        searchList = GetIndividualsParents(Individual1)
        If IndividualIDAndFamilyIDStrucContainsIndividual(searchList, Individual2) Then
            If IndividualGender = "M" Then
                Return "Father"
            Else
                Return "Mother"
            End If
        End If
        searchList = GetIndividualsSpouses(Individual1)
        If IndividualIDAndFamilyIDStrucContainsIndividual(searchList, Individual2) Then
            If IndividualGender = "M" Then
                Return "Husband"
            Else
                Return "Wife"
            End If
        End If
        searchList = GetIndividualsChildren(Individual1)
        If IndividualIDAndFamilyIDStrucContainsIndividual(searchList, Individual2) Then
            If IndividualGender = "M" Then
                Return "Son"
            Else
                Return "Daughter"
            End If
        End If
        If GetIndividualsUnclesAunts(Individual1).Contains(Individual2) Then
            If IndividualGender = "M" Then
                Return "Uncle"
            Else
                Return "Aunt"
            End If
        End If

        If GetIndividualsNephewsNieces(Individual1).Contains(Individual2) Then
            If IndividualGender = "M" Then
                Return "Nephew"
            Else
                Return "Niece"
            End If
        End If

        If GetIndividualsGrandChildren(Individual1).Contains(Individual2) Then
            If IndividualGender = "M" Then
                Return "Grandson"
            ElseIf IndividualGender = "F" Then
                Return "Granddaughter"
            Else
                Return "Grandchild"
            End If
        End If

        If GetIndividualsGrandParents(Individual1).Contains(Individual2) Then
            If IndividualGender = "M" Then
                Return "Grandfather"
            ElseIf IndividualGender = "F" Then
                Return "Grandmother"
            Else
                Return "Grandparent"
            End If
        End If

        If GetIndividualsCousins(Individual1).Contains(Individual2) Then
            Return "Cousin"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Suggests "Married", "Widow" or "Single" for the individual on ChosenDate. The loop finds the
    ''' earliest marriage start on or before that date and the latest partner-death end among those
    ''' marriages. Fallbacks then use PotentialIDs, Row and the individual's age. An individual with
    ''' no marriage entries is always "Single".
    ''' </summary>
    Public Function SuggestMarriageStatus(ByVal IndividualID As Long, ByVal ChosenDate As Date, ByRef PotentialIDs As ArrayList, ByVal Row As Integer) As String
        Dim Marriages As List(Of StrucMarriageInfo)
        Dim PotentialFound As Boolean
        Dim EarliestMarriageStartDate As Date
        Dim LastMarriageEndDate As Date
        Dim SuggestedStatus As String
        Dim SuggestedAge As String
        Dim Years As Integer
        Dim Months As Integer
        Dim Days As Integer
        Dim Adult As Boolean
        Dim OkToMarry As Boolean

        PotentialFound = False
        Marriages = GetIndividualsMarriages(IndividualID)
        If Marriages.Count > 0 Then
            EarliestMarriageStartDate = Nothing
            LastMarriageEndDate = Nothing
            SuggestedStatus = ""
            For Each m In Marriages
                OkToMarry = False
                If Not PotentialIDs Is Nothing Then
                    ' PotentialFound records whether any partner appears in the caller's
                    ' PotentialIDs. It is only consulted when no dated status was found.
                    If PotentialIDs.Contains(m.IndividualID) Then
                        PotentialFound = True
                    End If
                End If
                ' A marriage that starts after ChosenDate is left out of the earliest-start
                ' search. Its OkToMarry flag then keeps its end date out of LastMarriageEndDate.
                If m.MarriageStartEarliestDate <> Nothing Then
                    'OK  But if no start date they can't be still married. (Divorced?)
                    If m.MarriageStartEarliestDate > ChosenDate Then
                        OkToMarry = True
                    Else
                        If EarliestMarriageStartDate = Nothing Then
                            EarliestMarriageStartDate = m.MarriageStartEarliestDate
                        Else
                            If m.MarriageStartEarliestDate < EarliestMarriageStartDate Then
                                EarliestMarriageStartDate = m.MarriageStartEarliestDate
                            End If
                        End If
                    End If
                End If
                ' Only marriages with no start date, or a start on or before ChosenDate,
                ' contribute their partner-death date. The latest such date is kept.
                If m.MarriageEndLatestDate <> Nothing And Not OkToMarry Then
                    If LastMarriageEndDate = Nothing Then
                        LastMarriageEndDate = m.MarriageEndLatestDate
                    Else
                        If m.MarriageEndLatestDate > LastMarriageEndDate Then
                            LastMarriageEndDate = m.MarriageEndLatestDate
                        End If
                    End If
                End If
            Next
            'No date for IVP in Family record so assume can marry
            OkToMarry = True
            ' Example: a start of 1 Jun 1850 with ChosenDate 1 Jan 1860 gives "Married".
            If EarliestMarriageStartDate <> Nothing Then
                If ChosenDate >= EarliestMarriageStartDate Then
                    SuggestedStatus = "Married"
                Else
                    OkToMarry = False
                End If
            End If
            ' Example: married 1850, partner died 1870, ChosenDate 1881. The "Married" set above
            ' becomes "Widow", because 1881 is on or after 1870 and the start precedes both dates.
            ' With no dated start, reaching the death date alone gives "Widow".
            If LastMarriageEndDate <> Nothing Then
                If ChosenDate >= LastMarriageEndDate Then
                    If EarliestMarriageStartDate = Nothing Then
                        SuggestedStatus = "Widow"
                    Else
                        If EarliestMarriageStartDate < ChosenDate And EarliestMarriageStartDate < LastMarriageEndDate Then
                            SuggestedStatus = "Widow"
                        End If
                    End If
                End If
            End If
            ' The fallbacks apply only when the dates gave no status. OkToMarry is True here
            ' unless the start-date check cleared it.
            If SuggestedStatus = "" Then
                If PotentialFound And OkToMarry Then
                    SuggestedStatus = "Married"
                Else
                    'If no Spouse Names entered but there is a Marriage record the fact will be in position zero in all Individual's other fact arrays of the names found in the record.
                    If Row = 0 And OkToMarry Then
                        'First line or more than one spouse but no names assigned in Case/Source Spouse Names.
                        SuggestedStatus = "Married"
                    Else
                        ' SuggestAge returns "" when there is no dated birth, and that gives
                        ' "Single". Otherwise the age is split into parts, and an adult aged 20 or
                        ' more is "Married".
                        SuggestedAge = SuggestAge(IndividualID, ChosenDate, False, False)
                        If SuggestedAge <> "" Then
                            ReturnAgeParts(SuggestedAge, Years, Months, Days, Adult, False)
                            If Adult And Years >= 20 And OkToMarry Then
                                'Assuming marriage couldn't take place before the age of 20.
                                SuggestedStatus = "Married"
                            Else
                                SuggestedStatus = "Single"
                            End If
                        Else
                            SuggestedStatus = "Single"
                        End If
                    End If
                End If
            End If
            Return SuggestedStatus
        Else
            Return "Single"
        End If
    End Function

    ''' <summary>
    ''' Returns the individual's name with a partner's married surname applied on the given date, or
    ''' the plain name when no marriage applies. NameFormat "1" gives surname first, and any other
    ''' value gives forenames first.
    ''' </summary>
    Public Function SuggestMarriedName(ByVal IndividualID As Long, ByVal ChosenDatestr As String, ByRef PotentialIDs As ArrayList, ByVal NameFormat As String) As String
        Dim ChosenDate As Date
        ' A bare four-digit year is taken as 1 January of that year, so "1881" becomes 1 Jan 1881.
        ' Any other string goes through DateValue, which parses by the current culture. A string
        ' that is no date there, such as "1" or "185" typed on the way to a full date, gives the
        ' name unmarried.
        If ChosenDatestr.Length = 4 And IsNumeric(ChosenDatestr) Then
            ChosenDate = DateSerial(CInt(ChosenDatestr), 1, 1)
        ElseIf IsDate(ChosenDatestr) Then
            ChosenDate = DateValue(ChosenDatestr)
        Else
            Return If(NameFormat = "1", NameSurnameForenames(IndividualID, False, True, ""), NameForenamesSurname(IndividualID, False, ""))
        End If

        Dim Marriages As List(Of StrucMarriageInfo)
        ' An unparsable date has already returned the plain name, so ChosenDate is valid from here
        ' on.
        Marriages = GetIndividualsMarriages(IndividualID)
        If Marriages.Count > 0 Then
            Dim EarliestMarriageStartDate As Date = Nothing
            Dim LastMarriageEndDate As Date = Nothing
            Dim SuggestedStructure As StrucMarriageInfo = Nothing
            Dim PotentialID As Long = -1

            ' Each marriage's key date is its start, or the partner's death when there is no
            ' start. The marriage whose key date is the latest one not after ChosenDate is kept.
            ' Example: starts of 1850 and 1865 with ChosenDate 1870 pick the 1865 partner, and
            ' ChosenDate 1860 picks the 1850 partner.
            For Each m In Marriages
                If Not m.MarriageStartEarliestDate = Nothing Then
                    'OK  But if no start date they can't be still married. (Divorced?)
                    If m.MarriageStartEarliestDate <= ChosenDate Then
                        If EarliestMarriageStartDate = Nothing Then
                            EarliestMarriageStartDate = CDate(m.MarriageStartEarliestDate)
                            SuggestedStructure = m
                        Else
                            If m.MarriageStartEarliestDate > EarliestMarriageStartDate Then
                                EarliestMarriageStartDate = CDate(m.MarriageStartEarliestDate)
                                SuggestedStructure = m
                            End If
                        End If
                    End If
                Else
                    ' A marriage with no start date qualifies only through its partner-death date,
                    ' which must be on or before ChosenDate.
                    If Not m.MarriageEndLatestDate = Nothing Then
                        If m.MarriageEndLatestDate <= ChosenDate Then
                            If EarliestMarriageStartDate = Nothing Then
                                EarliestMarriageStartDate = CDate(m.MarriageEndLatestDate)
                                SuggestedStructure = m
                            Else
                                If m.MarriageEndLatestDate > EarliestMarriageStartDate Then
                                    EarliestMarriageStartDate = CDate(m.MarriageEndLatestDate)
                                    SuggestedStructure = m
                                End If
                            End If
                        End If
                    End If
                End If

                ' PotentialID ends as the last partner found in PotentialIDs. It is used only when
                ' no dated marriage qualified.
                If Not PotentialIDs Is Nothing Then
                    If PotentialIDs.Contains(m.IndividualID) Then
                        PotentialID = m.IndividualID
                    End If
                End If
            Next

            ' SuggestedStructure is assigned together with EarliestMarriageStartDate, so it is set
            ' whenever this date is set.
            If Not EarliestMarriageStartDate = Nothing Then
                'Something found
                If NameFormat = "1" Then
                    'Surname, Forenames
                    Return MarriedNameSurnameForenames(IndividualID, SuggestedStructure.IndividualID)
                Else
                    'Forenames Surname
                    Return MarriedNameForenamesSurname(IndividualID, SuggestedStructure.IndividualID)
                End If
            Else
                'Nothing with date.
                If Not PotentialID = -1 Then
                    If NameFormat = "1" Then
                        'Surname, Forenames
                        Return MarriedNameSurnameForenames(IndividualID, PotentialID)
                    Else
                        'Forenames Surname
                        Return MarriedNameForenamesSurname(IndividualID, PotentialID)
                    End If
                Else
                    ' When there is only one marriage and it has no start date, that partner's
                    ' name is used without any date check. Every other undated case falls through
                    ' to the plain name.
                    If Marriages.Count = 1 Then
                        If Not Marriages(0).IndividualID = -1 Then
                            If Marriages(0).MarriageStartEarliestDate = Nothing Then
                                'Only one so no date needed
                                If NameFormat = "1" Then
                                    'Surname, Forenames
                                    Return MarriedNameSurnameForenames(IndividualID, Marriages(0).IndividualID)
                                Else
                                    'Forenames Surname
                                    Return MarriedNameForenamesSurname(IndividualID, Marriages(0).IndividualID)
                                End If
                            End If
                        End If
                    End If

                    If NameFormat = "1" Then
                        'Surname, Forenames
                        Return NameSurnameForenames(IndividualID, False, True, "")
                    Else
                        'Forenames Surname
                        Return NameForenamesSurname(IndividualID, False, "")
                    End If
                End If
            End If
        Else
            'No marriages.
            If NameFormat = "1" Then
                'Surname, Forenames
                Return NameSurnameForenames(IndividualID, False, True, "")
            Else
                'Forenames Surname
                Return NameForenamesSurname(IndividualID, False, "")
            End If
        End If
    End Function

    ''' <summary>
    ''' Gives the individual's age on ChosenDate from the first BIRT fact only. ChosenDate is
    ''' converted to a GEDCOM date before the age calculation, and NextBirthDay and IncludeMonths
    ''' are passed through to it. The result is "" when there is no birth fact or its date is empty.
    ''' </summary>
    Public Function SuggestAge(ByVal IndividualID As Long, ByVal ChosenDate As Date, Optional ByVal NextBirthDay As Boolean = False,
                               Optional IncludeMonths As Boolean = False) As String

        Dim BirtheventList As List(Of Factstruc)
        Dim SuggestedDOB As String

        SuggestAge = ""
        BirtheventList = GetFactsForIndividual(IndividualID, "BIRT")
        If BirtheventList.Count > 0 Then
            If Not BirtheventList(0).FactDate = "" Then
                SuggestedDOB = ReturnGEDCOMAgeAtDate(BirtheventList(0).FactDate, ConvertDateToGEDCOMDate(ChosenDate),
                                                     NextBirthDay, IncludeMonths)
                Return SuggestedDOB
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns False only when the earliest possible birth is after the latest possible event date.
    ''' Overlapping ranges count as born before. For example, an earliest birth of 1 Mar 1850
    ''' against an event ending 31 Dec 1849 gives False.
    ''' </summary>
    Public Function BornBeforeEvent(ByVal IndividualID As Long, ByVal GedcomDateStr As String) As Boolean
        Dim BirtheventList As List(Of Factstruc)
        Dim ReturnBool As Boolean
        Dim ChosenEarliestDate As Date
        Dim ChosenLatestDate As Date
        Dim IndEarliestCellDate As Date
        Dim IndLatestCellDate As Date

        ' An empty event date returns True at once. True is also the result when there is no dated
        ' birth fact.
        If GedcomDateStr = "" Then
            Return True
        End If
        ReturnBool = True
        BirtheventList = GetFactsForIndividual(IndividualID, "BIRT")
        If BirtheventList.Count > 0 Then
            If Not BirtheventList(0).FactDate = "" Then
                ReturnEarliestLatestDate(GedcomDateStr, ChosenEarliestDate, ChosenLatestDate)
                ReturnEarliestLatestDate(BirtheventList(0).FactDate, IndEarliestCellDate, IndLatestCellDate)
                If IndEarliestCellDate > ChosenLatestDate Then
                    ReturnBool = False
                End If
            End If
        End If
        Return ReturnBool
    End Function

    ''' <summary>
    ''' Builds a GEDCOM date from the parts of the birth range whose earliest and latest values
    ''' agree, then returns the description of that date. Example: 1 Mar 1850 to 31 Mar 1850 share
    ''' the year and month but not the day, giving the month name for 3 followed by "1850".
    ''' Different years give an empty date string.
    ''' </summary>
    Public Function SuggestDOB(ByVal IndividualID As Long) As String
        Dim gedcomStartDate As String
        Dim IndEarliestCellDate As Date
        Dim IndLatestCellDate As Date
        Dim Defaultstr As String
        gedcomStartDate = GetBirthDateGedcomFormat(IndividualID)
        If gedcomStartDate = "" Then
            SuggestDOB = ""
        Else
            ReturnEarliestLatestDate(gedcomStartDate, IndEarliestCellDate, IndLatestCellDate)
            ' A birth year below 10 is treated as unusable and gives "".
            If IndEarliestCellDate.Year < 10 Then
                Return ""
            Else
                Defaultstr = ""
                If IndEarliestCellDate.Year = IndLatestCellDate.Year Then
                    Defaultstr = CStr(IndEarliestCellDate.Year)
                    If IndEarliestCellDate.Month = IndLatestCellDate.Month Then
                        Defaultstr = GedcomMonthName(IndEarliestCellDate.Month) & " " & Defaultstr
                        If IndEarliestCellDate.Day = IndLatestCellDate.Day Then
                            Defaultstr = CStr(IndEarliestCellDate.Day) & " " & Defaultstr
                        End If
                    End If
                End If
                Return ReturnDateDescriptionFromGEDCOMDate(Defaultstr)
            End If
        End If
    End Function

    ''' <summary>
    ''' Lists the distinct occupation texts in fact order, skipping blank and rejected facts. The
    ''' blank test trims the text, but the duplicate test compares the untrimmed text, so values
    ''' that differ only in spacing are both kept.
    ''' </summary>
    Public Function GetIndividualOccupations(ByVal IndividualID As Long) As List(Of String)
        Dim Occupations As New List(Of String)
        Dim OccupationList As List(Of Factstruc)

        OccupationList = GetFactsForIndividual(IndividualID, "OCCU")
        For Each OccupationFact In OccupationList
            If Len(Trim(OccupationFact.Attribute)) > 0 And Not Occupations.Contains(OccupationFact.Attribute) And Not OccupationFact.Rejected Then
                Occupations.Add(OccupationFact.Attribute)
            End If
        Next
        Return Occupations
    End Function

    ''' <summary>
    ''' A single occupation fact is returned as it stands, whatever its date or rejection state.
    ''' With several facts, the text is taken from the fact whose earliest or latest date is fewest
    ''' whole months from CurrentDate. Because the test is strict, a tie keeps the fact that came
    ''' first. The result is "" when no fact has a usable date.
    ''' </summary>
    Public Function GetIndividualNearestOccupation(ByVal IndividualID As Long, ByVal CurrentDate As Date) As String
        Dim Occupations As List(Of Factstruc)
        Dim NearestOccupation As String = ""
        Dim NearestMonths As Integer
        Dim EarliestFactDate As Date
        Dim LatestFactDate As Date

        Occupations = GetFactsForIndividual(IndividualID, "OCCU")
        If Occupations.Count = 1 Then
            Return Occupations.Item(0).Attribute
        End If
        If Occupations.Count > 1 Then
            ' 99999 months is the starting bound. Example: a fact 40 months away then beats one 90
            ' months away.
            NearestMonths = 99999
            For Each o In Occupations
                ReturnEarliestLatestDate(o.FactDate, EarliestFactDate, LatestFactDate)
                If EarliestFactDate <> Nothing Then
                    If Math.Abs(DateDiff(DateInterval.Month, EarliestFactDate, CurrentDate)) < NearestMonths Then
                        NearestMonths = CInt(Math.Abs(DateDiff(DateInterval.Month, EarliestFactDate, CurrentDate)))
                        NearestOccupation = o.Attribute
                    End If
                End If
                If LatestFactDate <> Nothing Then
                    If Math.Abs(DateDiff(DateInterval.Month, LatestFactDate, CurrentDate)) < NearestMonths Then
                        NearestMonths = CInt(Math.Abs(DateDiff(DateInterval.Month, LatestFactDate, CurrentDate)))
                        NearestOccupation = o.Attribute
                    End If
                End If
            Next
        End If
        Return NearestOccupation
    End Function

    ''' <summary>
    ''' Returns the first two partner IDs of a family, filling Individual1ID first. HUSB nodes are
    ''' read before WIFE nodes, and a slot stays -1 when no one fills it. With two HUSB nodes, WIFE
    ''' is never read. With one HUSB and one WIFE, the husband goes to Individual1ID and the wife to
    ''' Individual2ID.
    ''' </summary>
    Public Sub ReturnFamilyParents(ByVal FamilyID As Long, ByRef Individual1ID As Long, ByRef Individual2ID As Long)
        Individual1ID = -1
        Individual2ID = -1
        Dim SpouseNode As clsGEDCOMNode
        ' The family is fetched straight from the families collection by FamilyID, not through
        ' FindNodeByID.
        SpouseNode = FindKeywordUnderNodeAtOneLevelBelow(families.Item(FamilyID), "HUSB", False)
        If Not SpouseNode Is Nothing Then
            Individual1ID = GetTopLevelID(SpouseNode.value)
            SpouseNode = FindKeywordAfterNodeAtSameLevel(SpouseNode, "HUSB")
            If Not SpouseNode Is Nothing Then
                Individual2ID = GetTopLevelID(SpouseNode.value)
                Exit Sub
            End If
        End If
        SpouseNode = FindKeywordUnderNodeAtOneLevelBelow(families.Item(FamilyID), "WIFE", False)
        If Not SpouseNode Is Nothing Then
            If Individual1ID = -1 Then
                Individual1ID = GetTopLevelID(SpouseNode.value)
            Else
                Individual2ID = GetTopLevelID(SpouseNode.value)
                Exit Sub
            End If
            SpouseNode = FindKeywordAfterNodeAtSameLevel(SpouseNode, "WIFE")
            If Not SpouseNode Is Nothing Then
                Individual2ID = GetTopLevelID(SpouseNode.value)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the ByRef outputs from the source record. TITL, _TYPE and ABBR give texts, with ""
    ''' when a node is missing. OBJE and TEXT set presence flags, and a TEXT with _FMT "1" marks the
    ''' text as rich. The _SRCT presence and its template's entry in
    ''' sourcetemplatesWithCitationFields set the template flags.
    ''' </summary>
    Public Sub GetSourceTitleAndType(ByVal SourceID As Long, ByRef SourceTitle As String, ByRef SourceType As String, ByRef SourceShortTitle As String, ByRef ImagesAttached As Boolean, Optional ByRef HasSourceText As Boolean = False, Optional ByRef HasRichSourceText As Boolean = False, Optional ByRef HasTemplatedSource As Boolean = False, Optional ByRef HasTemplatedSourceCitationFields As Boolean = False)
        Dim SourceNode As clsGEDCOMNode
        Dim Mainnode As clsGEDCOMNode
        Dim childnode As clsGEDCOMNode

        SourceNode = sources.Item(SourceID)

        Mainnode = FindKeywordUnderNodeAtOneLevelBelow(SourceNode, "TITL", False)
        If Not Mainnode Is Nothing Then
            SourceTitle = Mainnode.value
        Else
            SourceTitle = ""
        End If
        Mainnode = FindKeywordUnderNodeAtOneLevelBelow(SourceNode, "_TYPE", False)
        If Not Mainnode Is Nothing Then
            SourceType = Mainnode.value
        Else
            SourceType = ""
        End If
        Mainnode = FindKeywordUnderNodeAtOneLevelBelow(SourceNode, "ABBR", False)
        If Not Mainnode Is Nothing Then
            SourceShortTitle = Mainnode.value
        Else
            SourceShortTitle = ""
        End If
        Mainnode = FindKeywordUnderNodeAtOneLevelBelow(SourceNode, "OBJE", False)
        If Not Mainnode Is Nothing Then
            ImagesAttached = True
        Else
            ImagesAttached = False
        End If
        Mainnode = FindKeywordUnderNodeAtOneLevelBelow(SourceNode, "TEXT", False)
        If Not Mainnode Is Nothing Then
            HasSourceText = True
            childnode = FindKeywordUnderNodeAtOneLevelBelow(Mainnode, "_FMT", False)
            If Not childnode Is Nothing Then
                If childnode.value = "1" Then
                    HasRichSourceText = True
                Else
                    HasRichSourceText = False
                End If
            Else
                HasRichSourceText = False
            End If
        Else
            HasSourceText = False
            HasRichSourceText = False
        End If
        Mainnode = FindKeywordUnderNodeAtOneLevelBelow(SourceNode, "_SRCT", False)
        If Not Mainnode Is Nothing Then
            HasTemplatedSource = True
            If sourcetemplatesWithCitationFields.ContainsKey(GetTopLevelID(Mainnode.value)) Then
                HasTemplatedSourceCitationFields = True
            Else
                HasTemplatedSourceCitationFields = False
            End If
        Else
            ' When there is no _SRCT node, HasTemplatedSourceCitationFields is not assigned and
            ' keeps the value the caller passed in.
            HasTemplatedSource = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the numeric ID of the source's _SRCT template, or -1 when the source has none.
    ''' </summary>
    Public Function GetSourceTemplateIDofSource(ByVal SourceID As Long) As Long
        Dim SourceNode As clsGEDCOMNode
        Dim Mainnode As clsGEDCOMNode

        SourceNode = sources.Item(SourceID)
        Mainnode = FindKeywordUnderNodeAtOneLevelBelow(SourceNode, "_SRCT", False)
        If Not Mainnode Is Nothing Then
            Return GetTopLevelID(Mainnode.value)
        Else
            Return -1
        End If
    End Function


    ''' <summary>
    ''' Returns the PUBL text, or Nothing rather than "" when the source has no PUBL node.
    ''' </summary>
    Public Function GetSourcePublicationInformation(ByVal SourceID As Long) As String
        Dim SourceNode As clsGEDCOMNode
        Dim Mainnode As clsGEDCOMNode

        SourceNode = sources.Item(SourceID)
        Mainnode = FindKeywordUnderNodeAtOneLevelBelow(SourceNode, "PUBL", False)
        If Not Mainnode Is Nothing Then
            Return Mainnode.value
        Else
            Return Nothing
        End If
    End Function


End Class
