#Region "Imports"
Imports System.Diagnostics.Eventing.Reader
Imports DjIndi.BibTex
Imports System.IO
Imports DesktopBridge
Imports System.Drawing.Text
Imports System.Security.Cryptography
Imports System.Net.Security
Imports System.Text.Json
Imports System.Dynamic

#End Region

'This file part contains code to add and delete nodes
Partial Public Class clsGEDCOMTree
    Implements IEnumerable, IDisposable

#Region "Variables and properties"

#End Region



    Public Function AddSourceNode(SourceTitle As String,
                                  ByVal SourceShortTitle As String,
                                  ByRef SourceText As String,
                                  ByRef SourceNote As String,
                                  ByRef SourceType As String,
                                  ByRef PublicationInformation As String,
                                  ByVal rtfsource As Boolean) As clsGEDCOMNode
        'Creates a new GEDCOMNode having Level 0, keyword SOUR, and the supplied values
        'value. The new node is inserted after the last source node in the file. SourceShortTitle is saved as an ABBR subordinate
        'to the new SOUR node. SourceText is saved as a TEXT subordinate to the new SOUR node. SourceNote is saved as a NOTE subordinate
        'to the new SOUR node. Any line return characters in or leading spaces in SourceTitle and SourceText and SourceNote are retained. The new node is invisible.

        Dim newnode As clsGEDCOMNode
        Dim newnum As Integer
        Dim TitleNode As clsGEDCOMNode
        If lastsource Is Nothing Then
            newnum = 1
            ' With no source yet, the first one goes after the last family, else the last object,
            ' else the last individual, else the first node.
            newnode = AddNewNodeAfter(If(lastfamily IsNot Nothing, lastfamily, If(lastobject IsNot Nothing, lastobject, If(lastindividual IsNot Nothing, lastindividual, First))), "@S1@", "SOUR")
        Else
            newnum = GetTopLevelID(lastsource.keyword)
            ' Level-0 records keep their cross-reference ID in keyword and the record type in
            ' value. The new ID is the number GetTopLevelID returns for the last source plus one,
            ' so 12 gives "@S13@". Str puts a leading space before positive numbers, and Trim
            ' removes it.
            newnode = AddNewNodeAfter(lastsource, "@S" & Trim(Str(newnum + 1)) & "@",
                        "SOUR")
        End If
        ' Later sources are placed and numbered after this one.
        lastsource = newnode
        SourceAdd(newnode)

        'find out if this is the original t-title entry for a template-based source, if it is, then need to add _AUTO subordinate keyword to TITL, otherwise just add normally
        If AncestralSourcesGlobals.Opt.GetIntegerValue("TemplatedSourcesTitleOption", "00") > 0 And AncestralSourcesGlobals.CurrentEntryType <> "10" And AncestralSourcesGlobals.Opt.GetBooleanValue("TemplatedSources", "00") And AncestralSourcesGlobals.GL.VersionFHMajor >= 7 And (AncestralSourcesGlobals.SourceTemplateToAdd IsNot Nothing AndAlso AncestralSourcesGlobals.SourceTemplateToAdd.DataSaved) Then
            Dim TitleOption As Integer = AncestralSourcesGlobals.Opt.GetIntegerValue("TemplatedSourcesTitleOption", "00")
            If TitleOption = 1 Then TitleOption = 0 'do this because 0 is special setting for _AUTO with TITL and 1 is regular TITL keyword
            TitleNode = AddNewNodeBelow(newnode, "TITL", SourceTitle)
            TitleNode = AddNewNodeBelow(TitleNode, "_AUTO", TitleOption.ToString)
        ElseIf SourceTitle <> "" Then
            TitleNode = AddNewNodeBelow(newnode, "TITL", SourceTitle)
        End If
        If SourceShortTitle <> "" Then
            Dim x As Boolean = True
            ' With templated sources on, the short title is dropped unless
            ' TemplatedSourcesAllowShortTitle is set.
            If AncestralSourcesGlobals.Opt.GetBooleanValue("TemplatedSources", "00") And Not AncestralSourcesGlobals.Opt.GetBooleanValue("TemplatedSourcesAllowShortTitle", "00") Then x = False
            If x Then TitleNode = AddNewNodeBelow(newnode, "ABBR", SourceShortTitle)
        End If
        If SourceType <> "" Then TitleNode = AddNewNodeBelow(newnode, "_TYPE", SourceType)

        'Need to do some extra stuff here to handle splitting the sourcetext and sourence note into links to persons/relationships/media.
        'In firstknown to clean up links that are in the text so don't cause duplicate updating of images that may be linked already. This is what the rtfsource flag is for
        If RTrim(SourceText) <> "" Then  'Add source text if any
            Dim list As New List(Of String)
            If rtfsource Then ProcessRichTextLinks(SourceText, list)
            ' Only trailing spaces are trimmed. Leading spaces and line breaks are kept.
            TitleNode = AddTextNodesBelowAfterReplace(newnode, enumAddTextNodeType.Below, "TEXT", RTrim(SourceText), False, False, False, False)
            If rtfsource Then
                TitleNode = AddNewNodeBelow(TitleNode, "_FMT", "1")
                If list.Count > 0 Then 'need to add additional _LINK_? keywords if there are individual links or media links in text
                    ' Each ID in list becomes a _LINK_I sibling after _FMT under the TEXT node.
                    ' Each gets a 1-based _LKID in list order, so {"5","9"} gives @I5@ with 1 and
                    ' @I9@ with 2. TitleNode moves forward so the links stay in list order.
                    For i As Integer = 0 To list.Count - 1
                        TitleNode = AddNewNodeAfter(TitleNode, "_LINK_I", "@I" & list(i) & "@")
                        AddNewNodeBelow(TitleNode, "_LKID", (i + 1))
                    Next
                End If
            End If
        End If

        If RTrim(SourceNote) <> "" Then  'Add source note if any
            Dim list As New List(Of String)
            If rtfsource Then ProcessRichTextLinks(SourceNote, list)
            TitleNode = AddTextNodesBelowAfterReplace(newnode, enumAddTextNodeType.Below, "NOTE", RTrim(SourceNote), False, False, False, False)
            If rtfsource Then
                TitleNode = AddNewNodeBelow(TitleNode, "_FMT", "1")
                If list.Count > 0 Then 'need to add additional _LINK_? keywords if there are individual links or media links in note
                    For i As Integer = 0 To list.Count - 1
                        TitleNode = AddNewNodeAfter(TitleNode, "_LINK_I", "@I" & list(i) & "@")
                        AddNewNodeBelow(TitleNode, "_LKID", (i + 1))
                    Next
                End If
            End If
        End If
        If RTrim(PublicationInformation) <> "" Then
            TitleNode = AddTextNodesBelowAfterReplace(newnode, enumAddTextNodeType.Below, "PUBL", RTrim(PublicationInformation), False, False, False, False)
        End If
        ' The change stamp is added after all other subordinates.
        AddChangeDateTimeBelow(newnode)
        Return newnode
    End Function

    Public Function AddSourceDataBelowNewSource(SourceID As Long, EventString As String, EventDate As String, EventPlace As String) As clsGEDCOMNode
        Dim newnode As clsGEDCOMNode
        ' The Dictionary indexer throws KeyNotFoundException if SourceID was never registered.
        newnode = sources(SourceID)
        ' DATA goes in as the first child of the source. EVEN is written even when EventString is
        ' empty.
        newnode = AddNewNodeBelow(newnode, "DATA", "", True)
        Dim datanode As clsGEDCOMNode
        datanode = AddNewNodeBelow(newnode, "EVEN", EventString)
        Dim detailnode As clsGEDCOMNode
        If EventDate <> "" Then
            detailnode = AddNewNodeBelow(datanode, "DATE", EventDate)
        End If
        If EventPlace <> "" Then
            detailnode = AddNewNodeBelow(datanode, "PLAC", EventPlace)
            PlaceAdd(EventPlace, detailnode)
        End If
        Return newnode
    End Function

    Public Function AddNewObjectNode(ByVal ObjectTitle As String,
                                     ByVal FileFormat As String, ByVal filepath As String,
                                     ByVal ObjectDate As String, ByVal KeyWords As String) As clsGEDCOMNode
        'Creates a new GEDCOMNode having Level 0, keyword OBJE, and the supplied values
        'value. The new node is inserted after the last object node in the file. FileFormat is saved as a FORM subordinate
        'to the new OBJE node. Any line return characters in or leading spaces in ObjectTitle are retained. The new node is invisible.

        Dim newnode As clsGEDCOMNode
        Dim newnum As Integer
        If lastobject Is Nothing Then
            newnum = 1
            ' The first object goes after the last family, else the last source, else the last
            ' individual, else the first node.
            newnode = AddNewNodeAfter(If(lastfamily IsNot Nothing, lastfamily, If(lastsource IsNot Nothing, lastsource, If(lastindividual IsNot Nothing, lastindividual, First))), "@O1@", "OBJE")
        Else
            newnum = GetTopLevelID(lastobject.keyword)
            newnode = AddNewNodeAfter(lastobject, "@O" & Trim(Str(newnum + 1)) & "@",
                        "OBJE")
        End If
        lastobject = newnode
        ObjectAdd(newnode)
        ' From version 7, FORM and TITL sit under a FILE node, so with no path they are not
        ' written at all. Older versions put FORM, TITL and _FILE straight under OBJE.
        If _VersionFHMajor >= 7 Then
            If filepath <> "" Then
                Dim filenode As clsGEDCOMNode = AddNewNodeBelow(newnode, "FILE", filepath)
                If FileFormat <> "" Then AddNewNodeBelow(filenode, "FORM", FileFormat)
                If ObjectTitle <> "" Then AddNewNodeBelow(filenode, "TITL", ObjectTitle)
            End If
        Else
            If FileFormat <> "" Then AddNewNodeBelow(newnode, "FORM", FileFormat)
            If ObjectTitle <> "" Then AddNewNodeBelow(newnode, "TITL", ObjectTitle)
            If filepath <> "" Then AddNewNodeBelow(newnode, "_FILE", filepath)
        End If
        If ObjectDate <> "" Then AddNewNodeBelow(newnode, "_DATE", ObjectDate)
        If KeyWords <> "" Then
            AddNewNodeBelow(newnode, "_KEYS", KeyWords)
            ImageKeywordStringParse(KeyWords)
        End If

        AddChangeDateTimeBelow(newnode)
        Return newnode
    End Function

    Public Sub AddImageLinksBelowNode(ParentNode As clsGEDCOMNode, ASImages As clsImages)
        'Creates a new OBJE node having Level 1, keyword OBJE, and the above node has the supplied "" and with "value" = to the supplied 
        'ImageObjectNumber that is formated into "@O9999999999@" string. Prior to this must determine the next available OBJE number in
        'the file. The new OBJE node is inserted as the final subordinate of the supplied ExistingNode given as the ParentNode. Any line 
        'return characters in or leading spaces in the new note are retained. The new node is invisible.
        'The new OBJE node is assigned an ASID which is maintained as consecutive for the referred to OBJE level 0 node
        Dim imagedetails As clsImages.ImageDetails
        Dim newnode As clsGEDCOMNode
        Dim x As Integer
        For i As Integer = 0 To ASImages.ImageCount - 1
            imagedetails = ASImages.GetImageDetails(i)
            newnode = AddNewNodeBelow(ParentNode, "OBJE", "@O" & Trim(Str(imagedetails.ObjectID)) & "@")
            ' The ASID is counted per level-0 object, not per parent, so links to the same object
            ' get 1, 2, 3 across the whole file.
            x = IncrementObjectASID(imagedetails.ObjectPtr)
            AddNewNodeBelow(newnode, ASIDKeyword, x.ToString)
        Next
        ' Only the level-0 record is stamped, however deep ParentNode is.
        Do Until ParentNode.Level = 0
            ParentNode = ParentNode.Parent
        Loop
        AddChangeDateTimeBelow(ParentNode)
    End Sub

    Public Function IncrementObjectASID(ObjectNode As clsGEDCOMNode) As Integer
        'returns the next sequential ASID number that should be used for this Object level 0 node.
        Dim notenode As clsGEDCOMNode = Nothing
        Dim keywordnode As clsGEDCOMNode = Nothing
        Dim UsedNumber As Integer = 0
        ' ASIDs are only counted and written for versions below 7. From 7 on, this returns 1 every
        ' time and writes nothing. For example, existing ASIDs 1 and 3 give 4, stored under a new
        ' NOTE. Val turns a non-numeric value into 0.
        If _VersionFHMajor < 7 Then
            notenode = FindKeywordUnderNodeAtOneLevelBelow(ObjectNode, "NOTE", False)
            Do While notenode IsNot Nothing
                keywordnode = FindKeywordUnderNodeAtOneLevelBelow(notenode, ASIDKeyword, False)
                Do While keywordnode IsNot Nothing
                    If Val(keywordnode.value) > UsedNumber Then UsedNumber = Val(keywordnode.value)
                    keywordnode = FindKeywordAfterNodeAtSameLevel(keywordnode, ASIDKeyword)
                Loop
                notenode = FindKeywordAfterNodeAtSameLevel(notenode, "NOTE")
            Loop
            'don't need to worry about the _ASID keyword being there already, as the Image or Folder version can't exist if no _ASID keyword is there
            notenode = AddNewNodeBelow(ObjectNode, "NOTE", "")
            keywordnode = AddNewNodeBelow(notenode, ASIDKeyword, Trim(Str(UsedNumber + 1)))
            AddChangeDateTimeBelow(ObjectNode)
        End If
        Return UsedNumber + 1
    End Function

    Public Function AddorAmendNewNodeBelow(ByRef ExistingNode As clsGEDCOMNode, keyword As String, value As String, Optional AtStart As Boolean = False) As clsGEDCOMNode
        'If node does not exist then  Creates a new GEDCOMNode having Level ExistingNode.Level+1, keyword and value identical to that supplied. 
        'The new node is inserted directly above DummyLastNode Or after the node ExistingNode. The new node is invisible
        'If node does exist then changes it to the value given
        Dim foundnode As clsGEDCOMNode
        Dim newnode As clsGEDCOMNode
        foundnode = FindKeywordUnderNodeAtOneLevelBelow(ExistingNode, keyword, False)
        If foundnode Is Nothing Then
            newnode = AddNewNodeBelow(ExistingNode, keyword, value, AtStart)
        Else
            foundnode.value = value
            newnode = foundnode
        End If
        Return newnode
    End Function


    Public Function AddNewNodeBelow(ByRef ExistingNode As clsGEDCOMNode, ByVal keyword As String, ByVal value As String,
                                    Optional ByVal AtStart As Boolean = False) As clsGEDCOMNode
        'Creates a new GEDCOMNode having Level ExistingNode.Level+1, keyword and value identical to that 
        'supplied. The new node is inserted directly above DummyLastNode Or after the node ExistingNode.
        'The new node is invisible
        Dim myLevel As Byte
        myLevel = ExistingNode.Level + 1
        Dim newnode = New clsGEDCOMNode(myLevel, keyword, value)
        newnode.Parent = ExistingNode
        ' FirstChild and LastChild must be both set or both Nothing. An empty parent ends up with
        ' the new node as both.
        If AtStart Then
            newnode.NextNode = ExistingNode.FirstChild
            newnode.PrevNode = Nothing
            If ExistingNode.FirstChild Is Nothing Then ExistingNode.LastChild = newnode Else ExistingNode.FirstChild.PrevNode = newnode
            ExistingNode.FirstChild = newnode
        Else
            newnode.NextNode = Nothing
            newnode.PrevNode = ExistingNode.LastChild
            If ExistingNode.FirstChild Is Nothing Then ExistingNode.FirstChild = newnode Else ExistingNode.LastChild.NextNode = newnode
            ExistingNode.LastChild = newnode
        End If
        Return newnode
    End Function


    Public Function AddNewNodeAfter(ByRef ExistingNode As clsGEDCOMNode,
                                    ByVal keyword As String, ByVal value As String) As clsGEDCOMNode
        'Creates a new GEDCOMNode having Level ExistingNode.Level, keyword and value identical to that supplied. The 
        'new node is inserted directly after the node ExistingNode. The new node is invisible
        Dim newnode As New clsGEDCOMNode(ExistingNode.Level, keyword, value)
        newnode.Parent = ExistingNode.Parent
        newnode.NextNode = ExistingNode.NextNode
        newnode.PrevNode = ExistingNode
        If ExistingNode.NextNode Is Nothing Then
            If newnode.Parent IsNot Nothing Then
                ' LastChild moves only when ExistingNode was the last child. Parentless top-level
                ' nodes have no LastChild to keep.
                If newnode.Parent.LastChild IsNot Nothing Then newnode.Parent.LastChild = newnode
            End If
        Else
            ExistingNode.NextNode.PrevNode = newnode
        End If
        ExistingNode.NextNode = newnode
        Return newnode
    End Function

    Public Function InsertExistingNodeAfter(OriginalNode As clsGEDCOMNode, NewNode As clsGEDCOMNode) As clsGEDCOMNode
        'Inserts an existing node after the node OriginalNode
        NewNode.NextNode = OriginalNode.NextNode
        If NewNode.NextNode IsNot Nothing Then NewNode.NextNode.PrevNode = NewNode
        NewNode.PrevNode = OriginalNode
        NewNode.Parent = OriginalNode.Parent
        If OriginalNode.Parent IsNot Nothing Then
            If OriginalNode.Parent.LastChild Is OriginalNode Then
                OriginalNode.Parent.LastChild = NewNode
            End If
        End If
        OriginalNode.NextNode = NewNode
        Return NewNode
    End Function

    Public Function InsertExistingNodeBefore(OriginalNode As clsGEDCOMNode, NewNode As clsGEDCOMNode) As clsGEDCOMNode
        'Inserts an existing node before the node OriginalNode
        NewNode.PrevNode = OriginalNode.PrevNode
        If NewNode.PrevNode IsNot Nothing Then NewNode.PrevNode.NextNode = NewNode
        NewNode.NextNode = OriginalNode
        NewNode.Parent = OriginalNode.Parent
        If OriginalNode.Parent IsNot Nothing Then
            If OriginalNode.Parent.FirstChild Is OriginalNode Then
                OriginalNode.Parent.FirstChild = NewNode
            End If
        End If
        OriginalNode.PrevNode = NewNode
        Return NewNode
    End Function


    Public Sub DeleteNode(ByRef ExistingNode As clsGEDCOMNode, Optional DeleteParentIfLastChild As Boolean = False)
        'Permanently deletes the GEDCOMNode ExistingNode from the tree by reassigning the NextNode properties of the 
        'node immediately preceding ExistingNode and the PrevNode properies of the node immediately after, and the 
        'Lastnode of the parent of the node that is being deleted if the node being deleted is the last one. If this node was the last child of the parent, then will delete the parent node as well.
        'only delete if it is the last child 
        Dim prevnode As clsGEDCOMNode = ExistingNode.PrevNode
        Dim nextnode As clsGEDCOMNode = ExistingNode.NextNode
        Dim parent As clsGEDCOMNode = ExistingNode.Parent
        ' When the node is first or last, its parent is dereferenced, so such a node must have a
        ' parent.
        If prevnode IsNot Nothing Then
            prevnode.NextNode = nextnode
        Else
            parent.FirstChild = ExistingNode.NextNode
        End If
        If nextnode IsNot Nothing Then
            nextnode.PrevNode = prevnode
        Else
            parent.LastChild = ExistingNode.prevNode
        End If
        If DeleteParentIfLastChild = True Then
            If prevnode Is Nothing And nextnode Is Nothing Then
                ' The recursion passes False, so at most one parent level is removed. The deleted
                ' node keeps its own children.
                DeleteNode(parent, False) 'delete the parent if this was the only child
            End If
        End If
        ' Because the parameter is ByRef, this clears the caller's variable.
        ExistingNode = Nothing

    End Sub

    Public Function AddNewNodeBefore(ByRef ExistingNode As clsGEDCOMNode,
                                     ByVal keyword As String, ByVal value As String) As clsGEDCOMNode
        'Creates a new GEDCOMNode having Level ExistingNode.Level, keyword and value identical to that supplied. The 
        'new node is inserted directly before the node ExistingNode. The new node is invisible
        Dim newnode As New clsGEDCOMNode(ExistingNode.Level, keyword, value)
        newnode.Parent = ExistingNode.Parent
        newnode.NextNode = ExistingNode
        newnode.PrevNode = ExistingNode.PrevNode
        ' A first child must have a parent, because the parent's FirstChild is set here.
        If ExistingNode.PrevNode Is Nothing Then
            newnode.Parent.FirstChild = newnode
        Else
            ExistingNode.PrevNode.NextNode = newnode
        End If
        ExistingNode.PrevNode = newnode
        Return newnode
    End Function

    Public Function AmendEventNodeElement(IndividualOrFamily As clsGEDCOMNode, ElementName As String, NewValue As String) As GedcomTreeresult
        'Looks for the event keyword provided in ElementName as a subordinate to the IndividualOrFamily node. If found then changes that node's value to NewValue. 
        'ElementName MUST be one of TYPE, DATE, PLAC, ADDR, AGE, AGNC, CAUS
        'If not found, it finds the last of TYPE, DATE, PLAC, ADDR, AGE, AGNC, CAUS that comes before this keyword.
        'It then inserts NewValue IMMEDIATELY AFTER the node containing the keyword it finds. If none are found, adds it as the first subordinate of the IndividualOrFamily node.
        'Also adds and amends change dates to the parent node so its clear it has been changed.
        'Only checks the one level down from IndividualOrFamily. If finds several events with different place etc then will modify the last one of these found
        Dim allowablekeywords() As String = {"TYPE", "DATE", "PLAC", "ADDR", "AGE", "AGNC", "CAUS"}
        Dim keywordnode As clsGEDCOMNode
        Dim lastnode As clsGEDCOMNode = Nothing
        Dim amendmade As Boolean = False
        keywordnode = FindKeywordUnderNodeAtOneLevelBelow(IndividualOrFamily, ElementName, False)
        If keywordnode IsNot Nothing Then 'not only check the first level for ADDR - if that keyword is there, just change it, otherwise continue on and replace it with the new sequencing
            If ElementName = "ADDR" Then
                If NewValue <> "" Then
                    keywordnode = AddTextNodesBelowAfterReplace(keywordnode, enumAddTextNodeType.Replace, "ADDR", NewValue, False, True, False, False)
                Else
                    ' An empty ADDR removes the node. Other keywords given an empty value keep
                    ' their node with an empty value.
                    DeleteNode(keywordnode)
                End If
            Else 'just change the value of EventName
                keywordnode.value = NewValue
            End If
        Else
            ' The array order is the order the details are kept in under an event. The last listed
            ' keyword that exists before ElementName becomes the anchor. For example, PLAC on an
            ' event that has TYPE and DATE but no PLAC is inserted straight after DATE. With no
            ' earlier keyword present, it goes in as the first child.
            For Each poss In allowablekeywords
                keywordnode = FindKeywordUnderNodeAtOneLevelBelow(IndividualOrFamily, poss, False)
                If poss = ElementName Then
                    If keywordnode Is Nothing Then
                        If lastnode Is Nothing Then
                            If ElementName = "ADDR" And NewValue <> "" Then
                                keywordnode = AddTextNodesBelowAfterReplace(IndividualOrFamily, enumAddTextNodeType.Below, "ADDR", NewValue, False, True, True, False)
                            Else
                                keywordnode = AddNewNodeBelow(IndividualOrFamily, ElementName, NewValue, True)
                            End If
                        Else
                            If ElementName = "ADDR" And NewValue <> "" Then
                                keywordnode = AddTextNodesBelowAfterReplace(lastnode, enumAddTextNodeType.After, "ADDR", NewValue, False, True, False, False)
                            Else
                                keywordnode = AddNewNodeAfter(lastnode, ElementName, NewValue)
                            End If
                        End If
                    Else
                        If ElementName = "ADDR" And NewValue <> "" Then
                            keywordnode = AddTextNodesBelowAfterReplace(lastnode, enumAddTextNodeType.Replace, "ADDR", NewValue, False, True, False, False)
                        Else
                            keywordnode.value = NewValue
                        End If
                    End If
                    amendmade = True
                    Exit For
                End If
                If keywordnode IsNot Nothing Then lastnode = keywordnode 'set this to the keywordnode that actually exists so that we add to the last event in the details
            Next
            ' This branch is reached only when ElementName is not in the array. The value is then
            ' placed after the last listed keyword found, or first when none exists.
            If amendmade = False Then 'add a new one
                If lastnode Is Nothing Then
                    If ElementName = "ADDR" And NewValue <> "" Then
                        keywordnode = AddTextNodesBelowAfterReplace(IndividualOrFamily, enumAddTextNodeType.Below, "ADDR", NewValue, False, True, True, False)
                    Else
                        keywordnode = AddNewNodeBelow(IndividualOrFamily, ElementName, NewValue, True)
                    End If
                Else
                    If ElementName = "ADDR" And NewValue <> "" Then
                        keywordnode = AddTextNodesBelowAfterReplace(lastnode, enumAddTextNodeType.After, "ADDR", NewValue, False, True, False, False)
                    Else
                        keywordnode = AddNewNodeAfter(lastnode, ElementName, NewValue)
                    End If
                End If
            End If
        End If

        ' IndividualOrFamily is passed ByVal, so climbing here leaves the caller's reference
        ' alone. The result points at the level-0 record, not at the event. ErrorCode is always 0.
        Do Until IndividualOrFamily.Level = 0 'do same with top level individual or family if its a sub one
            IndividualOrFamily = IndividualOrFamily.Parent
        Loop
        'Changes to the parent node nt directly affected
        AddChangeDateTimeBelow(IndividualOrFamily)
        Dim result As GedcomTreeresult
        result.ErrorCode = 0
        result.NodePtr = IndividualOrFamily
        Return result
    End Function

    Private Function GetDuplicateEvent(NodeID As Long, EventTitle As String, AttributeValue As String, EventDate As String, EventPlace As String, EventAddress As String, EventAge As String, EventCause As String) As clsGEDCOMNode
        'Goes through all persons and families finding all instances of the name of the fact, and then see if any match the fact and date and place give. Returns the fact node pointer if find a match
        Dim dummy As clsGEDCOMNode = Nothing

        'This is here more for possibly doing an end run around a possible bug with v.5 births not showing in the Facts tab in FH, and the "existence"
        'of a birth fact/event being shown because it duplicates the facts in the event panel. i.e. trying to always add a fact and the use of this routine 
        'to figure out what is existing info may be messing things up. 
        For Each x In GetFactsForIndividual(NodeID, EventTitle)
            ' The match is exact on all six strings, and the first match is returned. Nothing is
            ' returned if none match.
            If x.Attribute = AttributeValue And x.FactDate = EventDate And x.Place = EventPlace And x.Address = EventAddress _
                    And x.Age = EventAge And x.Cause = EventCause Then
                dummy = x.FactNode
                Exit For
            End If
        Next
        Return dummy
    End Function

    Public Function AddEventNodeCitation(EventNode As clsGEDCOMNode, EventCitationSourceID As Long, CitationWhereInSource As String,
        CitationCertaintyAssessment As String, LinkObject As Integer, ByRef ASImages As clsImages, ByRef CitationDate As String, CitationText As String, CitationNoteID As Long, _
        RTFModeOn As Boolean, SourceTemplateCitationToAdd As clsSourceTemplateAS) As GedcomTreeresult
        'Adds a citation to the bottom of this event node (EventNode) and updates the change date of the first level 0 node above.
        Dim newnode As clsGEDCOMNode = Nothing
        Dim sournode = FindKeywordUnderNodeAtOneLevelBelow(EventNode, "SOUR", True)
        Dim linknode As clsGEDCOMNode
        ' A new citation goes directly after the SOUR child the lookup returns. With no SOUR
        ' child, it is appended as the last child.
        If sournode Is Nothing Then
            linknode = AddNewNodeBelow(EventNode, "SOUR", "@S" & EventCitationSourceID.ToString.Trim & "@")
        Else
            linknode = AddNewNodeAfter(sournode, "SOUR", "@S" & EventCitationSourceID.ToString.Trim & "@")
        End If
        SourceLinkAdd(linknode)
        If SourceTemplateCitationToAdd IsNot Nothing Then
            SourceTemplateCitationToAdd.SaveSourceTemplateToCitation(linknode)
        End If

        If CitationWhereInSource <> "" Then
            newnode = AddNewNodeBelow(linknode, "PAGE", CitationWhereInSource)
        End If

        ' A CitationNoteID of -1 means inline text. Otherwise the text is replaced by a NOTE
        ' pointer and DATA holds only the date. DATA is not created when it would be empty.
        If CitationDate <> "" Or (CitationText <> "" And CitationNoteID = -1) Then 'Only save note text and date if its text and not a note link
            Dim datanode As clsGEDCOMNode = AddNewNodeBelow(linknode, "DATA", "")
            If CitationDate <> "" Then newnode = AddNewNodeBelow(datanode, "DATE", CitationDate)
            If CitationText <> "" And CitationNoteID = -1 Then
                Dim list As New List(Of String)
                If RTFModeOn Then ProcessRichTextLinks(CitationText, list)

                newnode = AddTextNodesBelowAfterReplace(datanode, enumAddTextNodeType.Below, "TEXT", CitationText, False, False, False, False)
                If RTFModeOn Then
                    newnode = AddNewNodeBelow(newnode, "_FMT", "1")
                    If list.Count > 0 Then 'need to add additional _LINK_? keywords if there are individual links or media links in text
                        For i As Integer = 0 To list.Count - 1
                            newnode = AddNewNodeAfter(newnode, "_LINK_I", "@I" & list(i) & "@")
                            AddNewNodeBelow(newnode, "_LKID", (i + 1))
                        Next
                    End If
                End If
            End If
        End If

        ' A value starting "0x" goes to _QUAY, any other value to QUAY.
        If CitationCertaintyAssessment <> "" Then newnode = AddNewNodeBelow(linknode, CStr(IIf(CitationCertaintyAssessment.StartsWith("0x"), "_QUAY", "QUAY")), CitationCertaintyAssessment)

        ' 1 links the images under the citation and 2 under the event. Any other value links
        ' nothing.
        If LinkObject = 1 Then AddImageLinksBelowNode(linknode, ASImages) Else If LinkObject = 2 Then AddImageLinksBelowNode(EventNode, ASImages)

        If CitationNoteID <> -1 Then
            newnode = AddNewNodeBelow(linknode, "NOTE", "@N" & CitationNoteID.ToString.Trim & "@")
        End If
        ' EventNode is ByVal, so the result points at the level-0 record.
        Do Until EventNode.Level = 0 'do same with top level individual or family if its a sub one
            EventNode = EventNode.Parent
        Loop
        'Changes to the parent node nt directly affected
        AddChangeDateTimeBelow(EventNode)
        Dim result As GedcomTreeresult
        result.ErrorCode = 0
        result.NodePtr = EventNode
        Return result
    End Function

    Public Sub AddSourceTemplateCitationToAllSourceCitations(SourceID As Long, SourceTemplateCitationToAdd As clsSourceTemplateAS)
        'adds the template to all existing source's existing source citations'
        Dim SourceNode As clsGEDCOMNode
        If SourceTemplateCitationToAdd IsNot Nothing Then
            ' Item throws if SourceID is not in sources.
            SourceNode = sources.Item(SourceID)
            If SourceNode.RelatedNodeList IsNot Nothing Then
                ' Each citation gets the template, and the record holding it is stamped
                ' separately.
                For Each SourceCitationNode In SourceNode.RelatedNodeList
                    SourceTemplateCitationToAdd.SaveSourceTemplateToCitation(SourceCitationNode)
                    AddChangeDateTimeToTopLevelParentOfNode(SourceCitationNode)
                Next
            End If
        End If
    End Sub

    Public Function AddWitnessNode(EventNode As clsGEDCOMNode, JustName As Boolean, IndividualID As Long, IndividualName As String, Role As String, ByRef WitnessLocalNote As String, EventCitationSourceID As Long, CitationWhereInSource As String, CitationCertaintyAssessment As String, LinkObject As Integer, ByRef ASImages As clsImages, ByRef CitationDate As String, ByRef CitationText As String, CitationNoteID As Long, SourceTemplateCitationToAdd As clsSourceTemplateAS) As GedcomTreeresult
        'add a_SHAR
        Dim newnode As clsGEDCOMNode = Nothing
        ' JustName writes the name as text under _SHAN. Otherwise _SHAR points at the individual
        ' record.
        If JustName = True Then
            newnode = AncestralSourcesGlobals.GL.AddNewNodeBelow(EventNode, "_SHAN", IndividualName)
        Else
            newnode = AncestralSourcesGlobals.GL.AddNewNodeBelow(EventNode, "_SHAR", "@I" & IndividualID.ToString.Trim & "@")
        End If
        Dim assocnode = AncestralSourcesGlobals.GL.AddNewNodeBelow(newnode, "ROLE", Role)
        ' The NOTE goes after ROLE as its sibling, so it is a child of the _SHAR or _SHAN node.
        If WitnessLocalNote <> "" Then AncestralSourcesGlobals.GL.AddTextNodesBelowAfterReplace(assocnode, clsGEDCOMTree.enumAddTextNodeType.After, "NOTE", RTrim(WitnessLocalNote), False, False, False, False)
        ' The citation is placed under the witness node, not the event, with rich text off. It
        ' also stamps the level-0 record, and the result returns the event node itself.
        AddEventNodeCitation(newnode, EventCitationSourceID, CitationWhereInSource, CitationCertaintyAssessment, LinkObject, ASImages, CitationDate, CitationText, CitationNoteID, False, SourceTemplateCitationToAdd)
        Dim result As GedcomTreeresult
        result.ErrorCode = 0
        result.NodePtr = EventNode
        Return result
    End Function


End Class
