' Edits an in-memory GEDCOM tree: adds event, association and citation lines under individual and
' family records, rewrites a source's text, and applies or reverses queued record changes. The add
' methods find the owning record in the individuals, families or sources dictionaries, place new
' lines with the shared node helpers, and pass citations to AddEventNodeCitation. Multi-line text
' goes through AddTextNodesBelowAfterReplace, which splits it into CONT and CONC lines of at most
' 240 characters and can then drop an identical sibling. Queued changes in NewRecordsToAdd are
' applied by CopyUnlinkedRecordsToTree, logged and date-stamped by
' UnlinkedRecordsSetChangeDateAndLogEntry, and undone by the DeleteNew methods, which also keep
' lastindividual and lastfamily pointing at records still in the tree.
Option Explicit On
Partial Public Class clsGEDCOMTree

    ''' <summary>
    ''' Builds one fact under an individual or family record and returns it in NodePtr. When
    ''' DuplicateCheck finds a matching individual event, that event is reused and only the citation
    ''' and note are added. Otherwise a new event line is placed by FindPositionForNewFact. Its
    ''' sub-lines are then added in the order TYPE, DATE, PLAC, ADDR, AGE, CAUS, and each one is
    ''' added only when its value is non-empty.
    ''' </summary>
    Public Function AddEventNode(ByVal NodeID As Long, ByVal IndividualEvent As Boolean, ByVal EventTitle As String, ByVal AttributeValue As String, ByVal EventDate As String, ByVal EventPlace As String, ByVal EventAddress As String, ByVal EventAge As String, ByRef EventLocalNote As String,
          ByVal EventCitationSourceID As Long, ByVal CitationWhereInSource As String, ByVal CitationCertaintyAssessment As String, ByVal LinkObject As Integer, ByRef ASImages As clsImages,
          ByRef CitationDate As String, ByRef CitationText As String, ByVal CitationNoteID As Long, ByVal RTFModeOn As Boolean, ByVal SourceTemplateCitationToAdd As clsSourceTemplateAS, Optional ByVal EventType As String = "", Optional ByVal EventCause As String = "",
          Optional ByVal DuplicateCheck As Boolean = False) As GedcomTreeresult
        Dim Parent As clsGEDCOMNode = Nothing
        ' IndividualEvent chooses which dictionary NodeID is looked up in, so the same number can
        ' refer to an individual or to a family.
        If IndividualEvent Then
            Parent = individuals(NodeID)
            individuals.TryGetValue(NodeID, Parent)
        Else
            families.TryGetValue(NodeID, Parent)
        End If
        Dim EventNode As clsGEDCOMNode = Nothing

        ' Duplicate lookup is done only for individual events; family events always get a new
        ' line.
        If DuplicateCheck And IndividualEvent Then
            EventNode = GetDuplicateEvent(NodeID, EventTitle, AttributeValue, EventDate, EventPlace, EventAddress, EventAge, EventCause)
        End If

        Dim NewNode As clsGEDCOMNode
        Dim NewEvent As Boolean = True
        If EventNode Is Nothing Then
            ' NewEvent ends up True only when GetDuplicateEvent returned an existing event. That
            ' flag is passed to the note step as ReplaceIfDuplicate, so a reused event can shed a
            ' note identical to the one just added.
            NewEvent = False
            ' If not found, a new record will be created.
            Dim NodeAfterWhichToAdd As clsGEDCOMNode = FindPositionForNewFact(Parent, EventDate)
            ' FindPositionForNewFact returns the sibling to insert after; Nothing means the event
            ' is appended as the last child of the record.
            If NodeAfterWhichToAdd Is Nothing Then
                EventNode = AddNewNodeBelow(Parent, EventTitle, AttributeValue, False)
            Else
                EventNode = AddNewNodeAfter(NodeAfterWhichToAdd, EventTitle, AttributeValue)
            End If

            If EventType <> "" Then
                NewNode = AddNewNodeBelow(EventNode, "TYPE", EventType, False)
            End If

            If EventDate <> "" Then
                NewNode = AddNewNodeBelow(EventNode, "DATE", EventDate, False)
            End If

            currentplacelevel = -1 ' tracks the current place level, as a restore may have gone down a few levels
            currentaddresslevel = -1 ' tracks the current address level, as a restore may have gone down a few levels
            If EventPlace <> "" Then
                NewNode = AddNewNodeBelow(EventNode, "PLAC", EventPlace, False)
                ' PlaceAdd receives both the text and the new PLAC node, so the place index can
                ' point back at this line.
                PlaceAdd(EventPlace, NewNode)
            End If
            If EventAddress <> "" Then
                ' NLReplace is True here, so any NewLineChar markers in the address turn into
                ' separate CONT lines under ADDR before AddressAdd indexes the node.
                NewNode = AddTextNodesBelowAfterReplace(EventNode, enumAddTextNodeType.Below, "ADDR", EventAddress, False, True)
                AddressAdd(NewNode)
            End If

            If EventAge <> "" Then
                NewNode = AddNewNodeBelow(EventNode, "AGE", EventAge, False)
            End If

            If EventCause <> "" Then
                NewNode = AddNewNodeBelow(EventNode, "CAUS", EventCause, False)
            End If
        End If
        'Now create the Citation and Note
        AddEventNodeCitation(EventNode, EventCitationSourceID, CitationWhereInSource, CitationCertaintyAssessment, LinkObject, ASImages, CitationDate, CitationText, CitationNoteID, RTFModeOn, SourceTemplateCitationToAdd)
        ' The note is right-trimmed so trailing blanks or line breaks do not create empty CONT
        ' lines.
        If EventLocalNote <> "" Then
            NewNode = AddTextNodesBelowAfterReplace(EventNode, enumAddTextNodeType.Below, "NOTE", RTrim(EventLocalNote), False, False, False, NewEvent)
        End If

        ' ErrorCode is set to 0 on every path; the caller tells the result apart by NodePtr.
        AddEventNode.ErrorCode = 0
        AddEventNode.NodePtr = EventNode

    End Function

    ''' <summary>
    ''' Adds HUSB/AGE and WIFE/AGE lines under a family event, giving each spouse the age passed for
    ''' them. The spouses are found by reading the HUSB and WIFE links of the family record that
    ''' owns the event.
    ''' </summary>
    Public Sub AddAgesToFamilyEvent(ByVal FamilyEventNode As clsGEDCOMNode, ByVal IndividualID As Long, ByVal SpouseID As Long, ByVal IndividualAgeVal As String,
                                    ByVal SpouseAgeVal As String)
        Dim Husband As Long = -1
        Dim Wife As Long = -1
        Dim Childnode As clsGEDCOMNode
        ' Walking from the event's parent's first child scans the family record's own lines, where
        ' the spouse links are.
        Childnode = FamilyEventNode.Parent.FirstChild
        Do Until Childnode Is Nothing
            ' A second HUSB link is treated as the wife slot and a second WIFE link pushes the
            ' first one into the husband slot, so a family with two links under the same tag still
            ' fills both slots. For example, WIFE @I3@ then WIFE @I8@ gives Husband = 3 and Wife =
            ' 8.
            If Childnode.keyword.Equals("HUSB", StringComparison.CurrentCultureIgnoreCase) Then
                If Husband = -1 Then
                    Husband = GetTopLevelID(Childnode.value)
                Else
                    Wife = GetTopLevelID(Childnode.value)
                End If
            ElseIf Childnode.keyword.Equals("WIFE", StringComparison.CurrentCultureIgnoreCase) Then
                If Wife = -1 Then
                    Wife = GetTopLevelID(Childnode.value)
                Else
                    Husband = Wife
                    Wife = GetTopLevelID(Childnode.value)
                End If
            End If
            If Husband > -1 And Wife > -1 Then Exit Do 'we've got both individuals in the event so we can now carry out the needed adding
            Childnode = Childnode.NextNode
        Loop
        ' Without both spouse IDs the ages cannot be matched to roles, so the user is told and
        ' nothing is added.
        If Husband = -1 Or Wife = -1 Then
            ASMessageBox("Unexpected error adding Ages to Family Event - did not find both individuals", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If
        Dim HusbandAge As String = ""
        Dim WifeAge As String = ""

        ' Any IndividualID that is not the husband slot is treated as the wife. In the two-WIFE
        ' example, IndividualID 3 gets its age under HUSB.
        If Husband = IndividualID Then
            HusbandAge = IndividualAgeVal
            WifeAge = SpouseAgeVal
        Else
            HusbandAge = SpouseAgeVal
            WifeAge = IndividualAgeVal
        End If

        Dim NewNode As clsGEDCOMNode = Nothing
        Dim NewHusbandNode As clsGEDCOMNode
        Dim NewWifeNode As clsGEDCOMNode

        ' An empty age skips both the spouse line and its AGE child, so only spouses with a known
        ' age appear under the event.
        If HusbandAge <> "" Then
            NewHusbandNode = AddNewNodeBelow(FamilyEventNode, "HUSB", "", False)
            NewNode = AddNewNodeBelow(NewHusbandNode, "AGE", HusbandAge, False)
        End If

        If WifeAge <> "" Then
            NewWifeNode = AddNewNodeBelow(FamilyEventNode, "WIFE", "", False)
            NewNode = AddNewNodeBelow(NewWifeNode, "AGE", WifeAge, False)
        End If

    End Sub

    ''' <summary>
    ''' Adds an ASSO line linking individual IndID to LinkedToIndID, with a RELA child, an optional
    ''' note and a citation, and returns the ASSO node.
    ''' </summary>
    Public Function AddAssociationNode(ByVal IndID As Long, ByVal LinkedToIndID As Long, ByVal RelationshipDescription As String, ByRef EventLocalNote As String, ByRef EventNoteID As Long, ByVal EventCitationSourceID As Long, ByVal CitationWhereInSource As String,
           ByVal CitationCertaintyAssessment As String, ByVal LinkObject As Integer, ByRef ASImages As clsImages, ByRef CitationDate As String, ByRef CitationText As String,
           ByVal CitationNoteID As Long, ByVal RTFModeOn As Boolean, ByVal SourceTemplateCitationToAdd As clsSourceTemplateAS) As GedcomTreeresult
        Dim currindividual As clsGEDCOMNode = Nothing
        individuals.TryGetValue(IndID, currindividual)
        Dim NodeAfterWhichToAdd As clsGEDCOMNode = FindPositionForNewAssociation(currindividual)
        Dim AboveNode As clsGEDCOMNode
        ' FindPositionForNewAssociation gives the node the ASSO line must go in front of; Nothing
        ' means it is appended as the last child of the individual.
        If NodeAfterWhichToAdd Is Nothing Then
            AboveNode = AddNewNodeBelow(currindividual, "ASSO", "@I" & LinkedToIndID.ToString & "@", False)
        Else
            AboveNode = AddNewNodeBefore(NodeAfterWhichToAdd, "ASSO", "@I" & LinkedToIndID.ToString & "@")
        End If
        AddNewNodeBelow(AboveNode, "RELA", RelationshipDescription, False)
        ' Inline note text wins over a note record. A non-negative EventNoteID is written as a
        ' pointer, e.g. 5 gives "@N5@".
        If EventLocalNote <> "" Then
            AddTextNodesBelowAfterReplace(AboveNode, enumAddTextNodeType.Below, "NOTE", RTrim(EventLocalNote), False)
        ElseIf EventNoteID >= 0 Then
            AddTextNodesBelowAfterReplace(AboveNode, enumAddTextNodeType.Below, "NOTE", "@N" & EventNoteID.ToString & "@", False)
        End If
        AddEventNodeCitation(AboveNode, EventCitationSourceID, CitationWhereInSource, CitationCertaintyAssessment, LinkObject, ASImages, CitationDate, CitationText, CitationNoteID, RTFModeOn, SourceTemplateCitationToAdd)
        AddAssociationNode.ErrorCode = 0
        AddAssociationNode.NodePtr = AboveNode

    End Function

    ''' <summary>
    ''' Attaches a citation to an individual, either to the whole record or to its first NAME line,
    ''' and returns what AddEventNodeCitation returns.
    ''' </summary>
    Public Function AddIndividualCitation(ByVal NodeID As Long, ByVal WholePersonCitation As Boolean, ByVal EventCitationSourceID As Long, ByVal CitationWhereInSource As String,
         ByVal CitationCertaintyAssessment As String, ByVal LinkObject As Integer, ByRef ASImages As clsImages, ByRef CitationDate As String, ByRef CitationText As String,
         ByVal CitationNoteID As Long, ByVal RTFModeOn As Boolean, ByVal SourceTemplateCitationToAdd As clsSourceTemplateAS) As GedcomTreeresult
        Dim Individual As clsGEDCOMNode = Nothing
        individuals.TryGetValue(NodeID, Individual)
        Dim Result As GedcomTreeresult

        If WholePersonCitation Then
            Result = AddEventNodeCitation(Individual, EventCitationSourceID, CitationWhereInSource, CitationCertaintyAssessment, LinkObject, ASImages, CitationDate, CitationText, CitationNoteID,
                 RTFModeOn, SourceTemplateCitationToAdd)
        Else
            Dim NameNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(Individual, "NAME", False)
            If Not NameNode Is Nothing Then
                Result = AddEventNodeCitation(NameNode, EventCitationSourceID, CitationWhereInSource, CitationCertaintyAssessment, LinkObject, ASImages, CitationDate, CitationText,
                   CitationNoteID, RTFModeOn, SourceTemplateCitationToAdd)
            Else
                Result.ErrorCode = 0
                Result.NodePtr = Nothing
            End If
        End If
        Return Result

    End Function

    ''' <summary>
    ''' Replaces a source's TEXT line, converting rich-text individual links into numbered _LINK_I
    ''' entries stored under the new TEXT.
    ''' </summary>
    Public Sub replaceSourceText(ByVal SourceID As Long, ByVal SourceText As String)
        Dim Source As clsGEDCOMNode
        Source = sources(SourceID)
        Dim NodeAfterWhichToAdd As clsGEDCOMNode
        Dim textnode As clsGEDCOMNode
        'first delete the existing text
        textnode = FindKeywordUnderNodeAtOneLevelBelow(Source, "TEXT", False)
        ' The previous sibling is saved before the delete so the new TEXT can be put back at the
        ' same spot with an After insert. This expects the source to already have a TEXT line.
        NodeAfterWhichToAdd = textnode.PrevNode
        DeleteNode(textnode, False)
        Dim LinkedIndividuals As List(Of String) = New List(Of String)
        ' SourceText is passed ByRef, so the text stored below is the rewritten one in which each
        ' linked individual ID has been replaced by its 1-based list position.
        ProcessRichTextLinks(SourceText, LinkedIndividuals)

        Dim NewNode As clsGEDCOMNode
        NewNode = AddTextNodesBelowAfterReplace(NodeAfterWhichToAdd, enumAddTextNodeType.After, "TEXT", RTrim(SourceText))
        ' _FMT 1 is added as the first child of the new TEXT. Each _LINK_I is then chained after
        ' the previous line, so the links follow _FMT in list order.
        NewNode = AddNewNodeBelow(NewNode, "_FMT", "1", False)
        If LinkedIndividuals.Count > 0 Then
            For i As Integer = 0 To LinkedIndividuals.Count - 1
                NewNode = AddNewNodeAfter(NewNode, "_LINK_I", "@I" & LinkedIndividuals(i) & "@")
                ' _LKID i + 1 matches the number ProcessRichTextLinks wrote into the text. For
                ' example, the first distinct individual gets _LKID 1.
                AddNewNodeBelow(NewNode, "_LKID", CStr(i + 1), False)
            Next
        End If
        AddChangeDateTimeBelow(Source)
    End Sub

#Region "Individuals functions to add information to tree already created and linked"
    ''' <summary>
    ''' Scans NoteText for "&lt;rec=ID," markers and rewrites each ID as a 1-based index into
    ''' LinkedIndividuals, adding IDs not already listed. For example, "&lt;rec=42,…" followed later
    ''' by "&lt;rec=42,…" lists "42" once and both markers become "&lt;rec=1,…".
    ''' </summary>
    Private Sub ProcessRichTextLinks(ByRef NoteText As String, ByVal LinkedIndividuals As List(Of String))
        Dim IndividualStartPos As Integer = 0
        Dim IndividualEndPos As Integer = 0
        Dim ConvertedIndividual As Integer
        Dim Individual As String
        Do
            IndividualStartPos = NoteText.IndexOf("<rec=", IndividualStartPos)
            ' A marker preceded by a backslash is escaped. The search just moves one character on
            ' and the marker is left unchanged.
            If IndividualStartPos > 0 AndAlso NoteText.Substring(IndividualStartPos - 1, 1) = "\" Then
                IndividualStartPos += 1
            ElseIf IndividualStartPos <> -1 Then '= -1 means not found, ">-1" means viewing a link to a note
                IndividualStartPos += 5
                ' A marker with no following comma, or with a non-numeric ID, is skipped. The
                ' search resumes after "<rec=".
                IndividualEndPos = NoteText.IndexOf(",", IndividualStartPos)
                If IndividualEndPos > -1 Then
                    Individual = NoteText.Substring(IndividualStartPos, IndividualEndPos - IndividualStartPos)
                    If IsNumeric(Individual) Then
                        ConvertedIndividual = LinkedIndividuals.IndexOf(Individual)
                        If ConvertedIndividual = -1 Then
                            LinkedIndividuals.Add(Individual)
                            ConvertedIndividual = LinkedIndividuals.Count - 1
                        End If
                        ' The text is rebuilt around the ID, so its length can change. The next
                        ' IndexOf starts at the index digits, which cannot match "<rec=" again.
                        NoteText = NoteText.Substring(0, IndividualStartPos) & CStr(ConvertedIndividual + 1) & NoteText.Substring(IndividualEndPos)
                    End If
                End If
            End If

        Loop Until IndividualStartPos = -1 Or IndividualStartPos >= (NoteText.Length - 1)


    End Sub

#End Region

    ''' <summary>
    ''' Writes s as one GEDCOM line plus CONT children for each further CRLF-separated line and CONC
    ''' children for every 240-character overflow, and returns the first line's node. AddNodeType
    ''' picks whether that first line goes below ExistingNode, after it, or overwrites ExistingNode
    ''' in place. An empty s adds nothing and returns Nothing.
    ''' </summary>
    Public Function AddTextNodesBelowAfterReplace(ByRef ExistingNode As clsGEDCOMNode, ByVal AddNodeType As enumAddTextNodeType, ByVal StartingKeyword As String,
                                                  ByVal s As String,
                                                  Optional ByVal NoteRecord As Boolean = False, Optional ByVal NLReplace As Boolean = False, Optional ByVal AddBelowAtStart As Boolean = False, Optional ReplaceIfDuplicate As Boolean = False) As clsGEDCOMNode
        Dim Newline As Long = 0
        Dim SingleLine As String = ""

        Dim MultipleLines As Boolean = False
        Dim ReturnNode As clsGEDCOMNode = Nothing
        Dim NewNode As clsGEDCOMNode
        If NLReplace Then
            ' to use replace it is easiest to use one character not used for any other purpose
            s = s.Replace(NewLineChar, vbCrLf)
        End If
        Do While Len(s) > 0
            ' InStr is 1-based. For "ab" & vbCrLf & "cd" it returns 3, so SingleLine becomes "ab"
            ' and Right keeps the last 6 - 4 = 2 characters, "cd".
            Newline = InStr(s, vbCrLf)
            If Newline = 0 Then
                SingleLine = s
                s = ""
            Else
                SingleLine = Left$(s, CInt(Newline - 1))
                s = Right$(s, CInt(Len(s) - (Newline + 1))) 'remove the <nl> plus the previous character
            End If
            If MultipleLines = False Then
                MultipleLines = True
                If AddNodeType = enumAddTextNodeType.Below Then
                    ReturnNode = AddNewNodeBelow(ExistingNode, StartingKeyword, Left(SingleLine, 240), AddBelowAtStart)
                ElseIf AddNodeType = enumAddTextNodeType.After Then
                    ReturnNode = AddNewNodeAfter(ExistingNode, StartingKeyword, Left(SingleLine, 240))
                ElseIf NoteRecord Then
                    ExistingNode.value = "NOTE " & Left(SingleLine, 240)
                    ReturnNode = ExistingNode
                Else
                    ExistingNode.keyword = StartingKeyword
                    ExistingNode.value = Left(SingleLine, 240)
                    ExistingNode.FirstChild = Nothing
                    ExistingNode.LastChild = Nothing
                    ReturnNode = ExistingNode
                End If

            Else
                NewNode = AddNewNodeBelow(ReturnNode, "CONT", Left(SingleLine, 240), False)
            End If
            ' A 500-character line gives the first 240 in the line itself, then CONC 240 and CONC
            ' 20.
            Do While Len(SingleLine) > 240 'break up the line into 240 character chunks for concatenation
                SingleLine = Right(SingleLine, Len(SingleLine) - 240) 'remove the data just processed
                NewNode = AddNewNodeBelow(ReturnNode, "CONC", Left(SingleLine, 240), False)
            Loop
        Loop
        ' in some cases after the fact a note is found to be a duplicate of an existing note.  When this happens it is necessary to remove the new note.  When it is removed here
        ' the directory entry of the removed node will need to point back to the existing node.  This is handled in the DeleteNode routine.
        If ReplaceIfDuplicate Then
            Dim DuplciateNode As clsGEDCOMNode
            Dim ArrayComparisonResult As Boolean
            DuplciateNode = ExistingNode.FirstChild
            Do Until DuplciateNode Is Nothing
                If Not DuplciateNode Is ReturnNode Then
                    ArrayComparisonResult = MatchingNodes(DuplciateNode, ReturnNode) AndAlso MatchingNodeTrees(DuplciateNode.FirstChild, ReturnNode.FirstChild)
                    If ArrayComparisonResult Then
                        DeleteNode(DuplciateNode, False)
                        Exit Do
                    End If
                End If
                DuplciateNode = DuplciateNode.NextNode
            Loop
        End If
        Return ReturnNode
    End Function

    ''' <summary>
    ''' Walks both sibling chains together. A differing first pair gives False. Two Nothing nodes
    ''' count as a match, so equal leaf nodes compare True. A differing later sibling pair ends the
    ''' walk with the result False.
    ''' </summary>
    Private Function MatchingNodeTrees(ByVal FirstNode As clsGEDCOMNode, ByVal Secondnode As clsGEDCOMNode) As Boolean
        'this  function checks that the node structure is identical for two nodes and all sub-nodes

        Dim NoFault As Boolean = False 'set to true if No significant difference
        Dim Match As Boolean = False ' set to true if any comparisons were done
        Do While MatchingNodes(FirstNode, Secondnode)
            Match = True
            ' NoFault becomes True only when both chains end together. A pair that matches before
            ' a later mismatch leaves it False.
            If FirstNode Is Nothing Then
                NoFault = True
                Exit Do
            End If
            If Not MatchingNodeTrees(FirstNode.FirstChild, Secondnode.FirstChild) Then
                NoFault = False
                Exit Do
            End If
            FirstNode = FirstNode.NextNode
            Secondnode = Secondnode.NextNode
        Loop
        If Match Then
            Return NoFault
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Two absent nodes count as equal and one absent node as unequal. Otherwise nodes are equal
    ''' when their FullData strings are identical.
    ''' </summary>
    Private Function MatchingNodes(ByVal FirstNode As clsGEDCOMNode, ByVal SecondNode As clsGEDCOMNode) As Boolean
        If FirstNode Is Nothing Then
            If SecondNode Is Nothing Then
                Return True
            Else
                Return False
            End If
        Else
            If SecondNode Is Nothing Then
                Return False
            End If
        End If
        If FirstNode.FullData = SecondNode.FullData Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Removes an individual record and its dictionary entry. If it was lastindividual, the pointer
    ''' moves to the highest lower ID still present, so the next appended individual is anchored to
    ''' a live record. For example, deleting 7 with 6 absent and 5 present sets lastindividual to
    ''' record 5.
    ''' </summary>
    Public Sub DeleteNewIndividual(ByVal IndID As Long)
        Dim Individual As clsGEDCOMNode = Nothing
        individuals.TryGetValue(IndID, Individual)
        If lastindividual Is Individual Then
            For impliedindID As Long = IndID - 1 To 0 Step -1
                If individuals.TryGetValue(impliedindID, lastindividual) Then Exit For
            Next
        End If
        ' The node is fetched before the key is removed, because DeleteNode needs the reference.
        individuals.Remove(IndID)
        DeleteNode(Individual, False)
    End Sub

    ''' <summary>
    ''' Works the same as DeleteNewIndividual, but for families and lastfamily.
    ''' </summary>
    Public Sub DeleteNewFamily(ByVal FamID As Long)
        Dim Family As clsGEDCOMNode = Nothing
        families.TryGetValue(FamID, Family)
        If lastfamily Is Family Then
            For impliedfamID As Long = FamID - 1 To 0 Step -1
                If families.TryGetValue(impliedfamID, lastfamily) Then Exit For
            Next
        End If
        families.Remove(FamID)
        DeleteNode(Family, False)
    End Sub

    Public Sub DeleteNewIndividualFamSorC(ByVal IndID As Long, ByVal Keyword As String, ByVal Value As String)
        Dim Individual As clsGEDCOMNode = Nothing
        If individuals.TryGetValue(IndID, Individual) Then
            Dim FamCNode As clsGEDCOMNode = FindKeywordAndValueUnderNodeAtOneLevelBelow(Individual, Keyword, Value)
            If Not FamCNode Is Nothing Then DeleteNode(FamCNode, False)
        End If
    End Sub

    ''' <summary>
    ''' Undoes a HUSB, WIFE or CHIL link added to a family. As above, a missing family or line is
    ''' ignored.
    ''' </summary>
    Public Sub DeleteNewFamilyHUSBWIFECHILD(ByVal FamID As Long, ByVal Keyword As String, ByVal Value As String)
        Dim Family As clsGEDCOMNode = Nothing
        If families.TryGetValue(FamID, Family) Then
            Dim MemberNode As clsGEDCOMNode = FindKeywordAndValueUnderNodeAtOneLevelBelow(Family, Keyword, Value)
            If Not MemberNode Is Nothing Then DeleteNode(MemberNode, False)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the methods above, the individual is read through the indexer rather than
    ''' TryGetValue; only a missing SEX line is tolerated.
    ''' </summary>
    Public Sub DeleteNewIndividualGender(ByVal IndID As Long)
        Dim GenderNode As clsGEDCOMNode
        GenderNode = FindKeywordUnderNodeAtOneLevelBelow(individuals(IndID), "SEX", False)
        If Not GenderNode Is Nothing Then DeleteNode(GenderNode, False)
    End Sub

    Public Sub DeleteNewIndividualCustomID(ByVal IndID As Long)

        Dim CustomIDNode As clsGEDCOMNode
        CustomIDNode = FindKeywordUnderNodeAtOneLevelBelow(individuals.Item(IndID), "REFN", False)
        If Not CustomIDNode Is Nothing Then DeleteNode(CustomIDNode, False)
    End Sub

    ''' <summary>
    ''' Undoes a queued name change. When ModifyNode is True the first NAME line gets OriginalName
    ''' back; otherwise that line is deleted.
    ''' </summary>
    Public Sub DeleteNewIndividualName(ByVal IndID As Long, ByVal ModifyNode As Boolean, ByVal OriginalName As String)
        Dim individual As clsGEDCOMNode = Nothing
        Dim NameNode As clsGEDCOMNode
        If individuals.TryGetValue(IndID, individual) Then
            NameNode = FindKeywordUnderNodeAtOneLevelBelow(individual, "NAME", False)
            If Not NameNode Is Nothing Then
                If ModifyNode Then 'multiple names not possible so only other option is change
                    NameNode.value = OriginalName
                Else
                    DeleteNode(NameNode, False)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' For one NewRecordsToAdd entry, writes the matching log entry and stamps a change date under
    ''' the record it affected. For link entries NewSecondValue is the owning record and NewValue
    ''' the linked ID; for gender, name and custom ID entries KeyWord holds the new value.
    ''' </summary>
    Public Sub UnlinkedRecordsSetChangeDateAndLogEntry(ByVal NewRecordPos As Object)
        'note the NewRecordPos is an object as this is called directly from a callback from the change date dialog
        Dim ParentNode As clsGEDCOMNode = Nothing

        ' An entry type not listed here leaves ParentNode as Nothing, so no change date is
        ' written.
        Select Case NewRecordsToAdd(CInt(NewRecordPos)).RecordType
            Case strucNewRecordsToAdd.EnumRecordType.RecFamily
                ParentNode = families(NewRecordsToAdd(CInt(NewRecordPos)).NewValue)
                ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asFamily, CStr(NewRecordsToAdd(CInt(NewRecordPos)).NewValue), "", True)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividual
                ParentNode = individuals(NewRecordsToAdd(CInt(NewRecordPos)).NewValue)
                ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asIndividual, CStr(NewRecordsToAdd(CInt(NewRecordPos)).NewValue), "", True)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualFamSorC
                ParentNode = individuals(NewRecordsToAdd(CInt(NewRecordPos)).NewSecondValue)

                Dim NewNodeType As clsLog.EntryTypesEnum
                If NewRecordsToAdd(CInt(NewRecordPos)).KeyWord = "FAMS" Then
                    NewNodeType = clsLog.EntryTypesEnum.asFAMS
                Else
                    NewNodeType = clsLog.EntryTypesEnum.asFAMC
                End If
                ' The linked ID is logged as trimmed text, e.g. family 12 is logged as "12".
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, CStr(NewRecordsToAdd(CInt(NewRecordPos)).NewSecondValue), NewNodeType, NewRecordsToAdd(CInt(NewRecordPos)).NewValue.ToString.Trim)
            Case strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD
                ParentNode = families(NewRecordsToAdd(CInt(NewRecordPos)).NewSecondValue)
                Dim NewNodeType As clsLog.EntryTypesEnum
                If NewRecordsToAdd(CInt(NewRecordPos)).KeyWord = "HUSB" Then
                    NewNodeType = clsLog.EntryTypesEnum.asHUSB
                ElseIf NewRecordsToAdd(CInt(NewRecordPos)).KeyWord = "WIFE" Then
                    NewNodeType = clsLog.EntryTypesEnum.asWIFE
                Else
                    NewNodeType = clsLog.EntryTypesEnum.asCHILD
                End If
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asFamily, CStr(NewRecordsToAdd(CInt(NewRecordPos)).NewSecondValue), NewNodeType, NewRecordsToAdd(CInt(NewRecordPos)).NewValue.ToString.Trim)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualGender
                ParentNode = individuals(NewRecordsToAdd(CInt(NewRecordPos)).NewValue)
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, CStr(NewRecordsToAdd(CInt(NewRecordPos)).NewValue), clsLog.EntryTypesEnum.asSEX, NewRecordsToAdd(CInt(NewRecordPos)).KeyWord)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange
                ParentNode = individuals(NewRecordsToAdd(CInt(NewRecordPos)).NewValue)
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, CStr(NewRecordsToAdd(CInt(NewRecordPos)).NewValue), clsLog.EntryTypesEnum.asNameChange, NewRecordsToAdd(CInt(NewRecordPos)).KeyWord)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualCustomID
                ParentNode = individuals(NewRecordsToAdd(CInt(NewRecordPos)).NewValue)
                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, CStr(NewRecordsToAdd(CInt(NewRecordPos)).NewValue), clsLog.EntryTypesEnum.asCustomID, NewRecordsToAdd(CInt(NewRecordPos)).KeyWord)
        End Select
        If Not ParentNode Is Nothing Then
            AddChangeDateTimeBelow(ParentNode)
        End If
    End Sub

    ''' <summary>
    ''' Applies one queued NewRecordsToAdd entry to the tree, creating a top-level record or adding
    ''' a line under an existing one.
    ''' </summary>
    Public Sub CopyUnlinkedRecordsToTree(ByVal NewRecordPos As Integer)
        Dim ParentNode As clsGEDCOMNode = Nothing
        Dim Newnode As clsGEDCOMNode
        Select Case NewRecordsToAdd(NewRecordPos).RecordType
            Case strucNewRecordsToAdd.EnumRecordType.RecFamily
                ' A new family goes after the last family, else after the last individual, else
                ' after First. This keeps new families after the individuals, and lastfamily then
                ' points at it for the next one.
                If Not lastfamily Is Nothing Then
                    ParentNode = lastfamily
                Else
                    If Not lastindividual Is Nothing Then
                        ParentNode = lastindividual
                    Else
                        ParentNode = First
                    End If
                End If
                ' The record's xref, e.g. "@F12@", is stored as the keyword and the record type as
                ' the value.
                Newnode = AddNewNodeAfter(ParentNode, "@F" & NewRecordsToAdd(NewRecordPos).NewValue.ToString.Trim & "@", "FAM")
                lastfamily = Newnode
                FamilyAdd(Newnode)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividual
                If Not lastindividual Is Nothing Then
                    ParentNode = lastindividual
                Else
                    ParentNode = First
                End If
                Newnode = AddNewNodeAfter(ParentNode, "@I" & NewRecordsToAdd(NewRecordPos).NewValue.ToString.Trim & "@", "INDI")
                lastindividual = Newnode
                IndividualAdd(Newnode)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualFamSorC
                ParentNode = FindNodeByID(NewRecordsToAdd(NewRecordPos).NewSecondValue, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)

                ' the new value is an integer representing the Fam record number
                Newnode = AddNewNodeBelow(ParentNode, NewRecordsToAdd(NewRecordPos).KeyWord, "@F" & Trim(Str(NewRecordsToAdd(NewRecordPos).NewValue)) & "@", False)
            Case strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD
                ParentNode = FindNodeByID(NewRecordsToAdd(NewRecordPos).NewSecondValue, clsGEDCOMNode.TopLevelNodeTypes.gcFamily)

                ' the new value is an integer representing the individual record number
                Newnode = AddNewNodeBelow(ParentNode, NewRecordsToAdd(NewRecordPos).KeyWord, "@I" & Trim(Str(NewRecordsToAdd(NewRecordPos).NewValue)) & "@", False)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualGender
                ParentNode = FindNodeByID(NewRecordsToAdd(NewRecordPos).NewValue, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
                Newnode = AddNewNodeBelow(ParentNode, "SEX", NewRecordsToAdd(NewRecordPos).KeyWord, False)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange
                ParentNode = FindNodeByID(NewRecordsToAdd(NewRecordPos).NewValue, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
                Dim CurrentNameNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(ParentNode, "NAME", False)
                ' The entry is copied, updated and stored back at the same position. This records
                ' whether a NAME line existed and its old value, which DeleteNewIndividualName
                ' needs to restore it.
                Dim NewRecord As strucNewRecordsToAdd = NewRecordsToAdd(NewRecordPos)
                With NewRecord
                    If Not CurrentNameNode Is Nothing Then
                        .OriginalNodeExisted = True
                        .OriginalNodeData = CurrentNameNode.value
                    Else
                        .OriginalNodeExisted = False
                    End If
                End With
                NewRecordsToAdd(NewRecordPos) = NewRecord
                ParentNode = FindNodeByID(NewRecordsToAdd(NewRecordPos).NewValue, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
                ' AddorAmendNewNodeBelow is called with the new name from KeyWord, so an existing
                ' NAME line can be changed instead of a second one being added.
                Newnode = AddorAmendNewNodeBelow(ParentNode, "NAME", NewRecordsToAdd(NewRecordPos).KeyWord, True)
            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualCustomID
                ParentNode = FindNodeByID(NewRecordsToAdd(NewRecordPos).NewValue, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
                Newnode = AddNewNodeBelow(ParentNode, "REFN", NewRecordsToAdd(NewRecordPos).KeyWord, False)
        End Select

    End Sub

End Class
