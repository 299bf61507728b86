Imports AncestralSources.clsGEDCOMNode.TopLevelNodeTypes


Partial Public Class clsGEDCOMTree
    Implements System.Collections.IEnumerable, IDisposable


#Region "Private Fields"

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' In the first pass every node is indexed by keyword. Afterwards only SOUR and Bookmarks _LIST
    ''' nodes are handled, and they are handled at once.
    ''' </summary>
    Private Sub KeyWordHandler(ByRef newnode As clsGEDCOMNode)
        Dim prevnode As clsGEDCOMNode

        prevnode = newnode
        If firstpass Then
            ' A node shallower than the last PLAC or ADDR resets place and address state, so pending
            ' addresses cannot pair with a place from a later event.
            If newnode.Level < currentplacelevel OrElse newnode.Level < currentaddresslevel Then
                currentplacelevel = -1
                currentaddresslevel = -1
                currentaddressptrlist.Clear()
            End If

            Select Case prevnode.keyword
                Case "PLAC"
                    PlaceAdd(prevnode.value, newnode)
                Case "ADDR" '' Note, postal address handled elsewhere
                    If newnode.Parent.keyword <> "_FIELD" Then '' Citation template field contents, don't process as a place.
                        AddressAdd(newnode)
                    End If
                Case "_KEYS"
                    ImageKeywordAdd(newnode)
                Case "VERS"
                    VersionFound(newnode)
                Case "CITN"
                    SourceTemplateCitationFieldFound(newnode)
                Case "SOUR"
                    SecondPassSourceLinks.Add(newnode) ' just save them until the end of the first pass
                Case "_LIST"
                    SecondPassBookmarkLists.Add(newnode) ' just save them until the end of the first pass
                Case Else
                    If prevnode.keyword.StartsWith("__") Then FlagAdd(newnode)
            End Select
        Else ' second read-through checking only some fields
            Select Case prevnode.keyword
                Case "SOUR"
                    SourceLinkAdd(newnode)
                Case "_LIST"
                    If prevnode.value = "Bookmarks" Then BookmarkListAdd(newnode)
            End Select
        End If
        prevnode = Nothing
    End Sub
    Private Function GetExceptionText(m As String, n As clsGEDCOMNode) As String
        Return "Invalid GEDCOM Error on line " & linecount & ": " & n.Level.ToString & " " & n.keyword.ToString & " " & n.value.ToString & ControlChars.CrLf & m
    End Function
    ''' <summary>
    ''' Attaches a citation to its source record's RelatedNodeList. A citation whose ID is not in
    ''' sources is skipped silently, so this must run after all sources are loaded.
    ''' </summary>
    Private Sub SourceLinkAdd(ByRef newnode As clsGEDCOMNode)
        Dim parentsource As clsGEDCOMNode = Nothing
        If sources.TryGetValue(GetTopLevelID(newnode.value), parentsource) Then
            If parentsource.RelatedNodeList Is Nothing Then parentsource.RelatedNodeList = New List(Of clsGEDCOMNode)
            parentsource.RelatedNodeList.Add(newnode)
        End If
    End Sub
    ''' <summary>
    ''' Each record type keeps one node per TopLevelID. A repeated ID raises ApplicationException
    ''' with the offending line rather than replacing the earlier record; the other *Add subs follow
    ''' the same rule.
    ''' </summary>
    Private Sub ObjectAdd(ByRef newnode As clsGEDCOMNode)
        If objects.ContainsKey(newnode.TopLevelID) Then
            Throw New ApplicationException(GetExceptionText("There is another object with ID " & newnode.TopLevelID, newnode))
        Else
            objects.Add(newnode.TopLevelID, newnode)
        End If
    End Sub
    Private Sub IndividualAdd(ByRef newnode As clsGEDCOMNode)
        If individuals.ContainsKey(newnode.TopLevelID) Then
            Throw New ApplicationException(GetExceptionText("There is another individual with ID " & newnode.TopLevelID, newnode))
        Else
            individuals.Add(newnode.TopLevelID, newnode)
        End If
    End Sub
    Private Sub SourceAdd(ByRef newnode As clsGEDCOMNode)
        If sources.ContainsKey(newnode.TopLevelID) Then
            Throw New ApplicationException(GetExceptionText("There is another source with ID " & newnode.TopLevelID, newnode))
        Else
            sources.Add(newnode.TopLevelID, newnode)
        End If
    End Sub
    Private Sub FamilyAdd(ByRef newnode As clsGEDCOMNode)
        If families.ContainsKey(newnode.TopLevelID) Then
            Throw New ApplicationException(GetExceptionText("There is another family with ID " & newnode.TopLevelID, newnode))
        Else
            families.Add(newnode.TopLevelID, newnode)
        End If
    End Sub
    Private Sub NoteAdd(ByRef newnode As clsGEDCOMNode)
        If notes.ContainsKey(newnode.TopLevelID) Then
            Throw New ApplicationException(GetExceptionText("There is another note with ID " & newnode.TopLevelID, newnode))
        Else
            notes.Add(newnode.TopLevelID, newnode)
        End If
    End Sub
    Private Sub RepositoryAdd(ByRef newnode As clsGEDCOMNode)
        If repositories.ContainsKey(newnode.TopLevelID) Then
            Throw New ApplicationException(GetExceptionText("There is another repository with ID " & newnode.TopLevelID, newnode))
        Else
            repositories.Add(newnode.TopLevelID, newnode)
        End If
    End Sub
    Private Sub SourceTemplateAdd(ByRef newnode As clsGEDCOMNode)
        If sourcetemplates.ContainsKey(newnode.TopLevelID) Then
            Throw New ApplicationException(GetExceptionText("There is another source template with ID " & newnode.TopLevelID, newnode))
        Else
            sourcetemplates.Add(newnode.TopLevelID, newnode)
        End If
    End Sub
    ''' <summary>
    ''' Walks up to the level-0 record, so every ancestor chain must reach level 0 or Parent becomes
    ''' Nothing and this throws. Only _SRCT records with a CITN value of "Y" are kept, once per ID.
    ''' </summary>
    Private Sub SourceTemplateCitationFieldFound(ByRef newnode As clsGEDCOMNode)

        If newnode.value = "Y" Then
            Dim parent As clsGEDCOMNode = newnode
            Do While parent.Level <> 0
                parent = parent.Parent
            Loop
            If parent.value = "_SRCT" Then
                If Not sourcetemplatesWithCitationFields.ContainsKey(GetTopLevelID(parent.keyword)) Then
                    sourcetemplatesWithCitationFields.Add(GetTopLevelID(parent.keyword), parent)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Versions come from level-2 VERS lines: under "1 SOUR FAMILY_HISTORIAN" for the program and
    ''' under "1 GEDC" for GEDCOM. From major version 7, ASIDKeyword becomes "_SEQ"; below 7 it is
    ''' left unchanged.
    ''' </summary>
    Private Sub VersionFound(ByRef newnode As clsGEDCOMNode)
        If newnode.Level = 2 And newnode.Parent IsNot Nothing Then
            Select Case newnode.Parent.keyword
                Case "SOUR"
                    If newnode.Parent.value = "FAMILY_HISTORIAN" Then
                        VersionFH = newnode.value
                        _VersionFHMajor = VersionFHMajor ' set underlying variable based on value of parsed part of VersionFH
                        If _VersionFHMajor >= 7 Then
                            ASIDKeyword = "_SEQ"
                        End If
                    End If
                Case "GEDC"
                    VersionGEDCOM = newnode.value
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Groups every PLAC node by its exact text. places is a non-generic SortedList, whose indexer
    ''' returns Nothing for a missing key, so a key can exist with a Nothing value; such a key is
    ''' filled in here. placeLookup holds the same objects so repeated names skip those checks.
    ''' </summary>
    Private Sub PlaceAdd(ByVal placename As String, ByRef newnode As clsGEDCOMNode)

        If placeLookup.TryGetValue(placename, currentplace) = False Then
            If places.ContainsKey(placename) Then ' not found, so create
                currentplace = places(placename)
                If currentplace Is Nothing Then
                    currentplace = New GEDCOMPlaces
                    currentplace.place = placename
                    places(placename) = currentplace
                End If
            Else
                currentplace = New GEDCOMPlaces
                currentplace.place = placename
                places.Add(placename, currentplace)
            End If
            ' Reached only when placeLookup lacks the key, so Add cannot collide here.
            placeLookup.Add(placename, currentplace) ' add or replace into lookup dictionary
        End If

        currentplace.placenodes.Add(newnode)
        currentplacelevel = newnode.Level

        '' If there is a currentaddresslevel, and it is the same as the current,
        '' place, then attach the address ptrs
        '' This is a single level list as each place is 1 level

        If currentaddresslevel = -1 Then
            '' Nothing at the moment
        ElseIf currentaddresslevel = currentplacelevel Then

            ' An ADDR read earlier at this same level is attached to the PLAC that follows it. The
            ' pending list is emptied only when a shallower node arrives, so it can hold several
            ' addresses.
            currentplace.addressnodes.AddRange(currentaddressptrlist)

        End If

    End Sub
    ''' <summary>
    ''' Registers a name in placesTemp only when places has no entry for it. It also sets
    ''' currentplace, which PlaceAdd later overwrites.
    ''' </summary>
    Public Sub PlaceAddTemporary(ByVal placename As String)

        currentplace = places(placename)
        If currentplace Is Nothing Then
            Dim x As GEDCOMPlaces = placesTemp(placename)
            If x Is Nothing Then
                x = New GEDCOMPlaces
                x.place = placename
                placesTemp.Add(placename, x)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Joins the ADDR value with its direct CONT children, using ChrW(7) as the separator. For
    ''' example, "1 High St" with CONT "Leeds" gives "1 High St" &amp; ChrW(7) &amp; "Leeds". Other
    ''' children are skipped, and Nothing gives "".
    ''' </summary>
    Public Function GetAddressAsText(AddressNode As clsGEDCOMNode) As String

        Dim AddressText As String = ""
        If AddressNode IsNot Nothing Then
            AddressText = AddressNode.value ' e.g. for custom event where value = address, WILL begin with newline I presume
            Dim cnode As clsGEDCOMNode = AddressNode.FirstChild
            Do Until cnode Is Nothing
                If cnode.keyword.ToUpper = "CONT" Then
                    AddressText &= NewLineChar & cnode.value
                End If
                cnode = cnode.NextNode
            Loop
        End If

        Return AddressText
    End Function
    ''' <summary>
    ''' An ADDR at the same level as the current PLAC joins that place at once. Otherwise it waits
    ''' in currentaddressptrlist until PlaceAdd sees a PLAC at its level.
    ''' </summary>
    Private Sub AddressAdd(newnode As clsGEDCOMNode)
        currentaddresslevel = newnode.Level
        If (currentplacelevel = -1) Or (currentplacelevel <> currentaddresslevel) Then

            '' This address is not right after the place
            '' Add it to the pending list and leave the places
            '' alone
            currentaddressptrlist.Add(newnode)
        Else
            ' We are putting these at the same level as PLAC
            currentplace.addressnodes.Add(newnode)
        End If
    End Sub

    ''' <summary>
    ''' Matches on the parent event tag only. AddressNode.Parent must not be Nothing, or this
    ''' throws.
    ''' </summary>
    Public Function IsChurchAddress(AddressNode As clsGEDCOMNode) As Boolean
        ' These are the keywords matching those in CEgedcomtree.vb's AddressCurrentChurch & PreviousChurch for the Church of Latter-Day Saints
        Select Case AddressNode.Parent.keyword ' if at the TopLevel event tag ... if for family (MARR, MARB), limit it to just event =  & AddressNode.Parent.Parent.keyword = "FAM"
            Case "CHR", "BURI", "CREM", "BAPM", "CHRA", "CONF", "FCOM", "MARR", "MARB"
                Return True
            Case Else
                Return False
        End Select

    End Function

    Private Sub ImageKeywordAdd(newnode As clsGEDCOMNode)

        ' Only _KEYS directly under a level-0 object record are read.
        If newnode.Parent IsNot Nothing AndAlso newnode.Parent.Level = 0 And newnode.Parent.nodetype = gcObject Then

            ImageKeywordStringParse(newnode.value)

        End If

    End Sub

    ''' <summary>
    ''' Splits on commas, trims each word, and adds it only if no case-insensitive match is already
    ''' held. For example, "Church, church ,Grave" adds "Church" and "Grave", keeping the first
    ''' spelling seen. Empty pieces are skipped.
    ''' </summary>
    Public Sub ImageKeywordStringParse(KeyString As String)

        Dim words() As String = KeyString.Split(","c)
        For Each strWord In words
            If strWord.Trim = "" Or strWord.Trim = "," Then
                ' do nothing
            Else
                Dim Duplicate As Boolean = False
                For Each ImageKeyWord As String In ImageKeyWords
                    If ImageKeyWord.Equals(strWord.Trim, StringComparison.OrdinalIgnoreCase) Then
                        Duplicate = True
                        Exit For
                    End If
                Next
                If Not Duplicate Then
                    ImageKeyWords.Add(strWord.Trim)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' A flag's ID is its index in Flags, and that ID is stored in IndividualFlags. Flags must
    ''' therefore only grow, because removing or reordering entries would change what stored IDs
    ''' mean. Tags are compared case-sensitively.
    ''' </summary>
    Public Function FlagReturnIDFromTag(ByVal FlagTag As String) As Integer
        For Each FlagItem As strucFlags In Flags
            If FlagItem.FlagTag.Equals(FlagTag) Then
                Return Flags.IndexOf(FlagItem)
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Only "__" tags directly under a _FLGS node, in a record whose root is an individual, become
    ''' per-person flags.
    ''' </summary>
    Private Sub FlagAdd(newnode As clsGEDCOMNode)
        If newnode.Parent IsNot Nothing Then
            If newnode.Parent.keyword.Equals("_FLGS", StringComparison.OrdinalIgnoreCase) Then
                Dim GrandParentIndividual As clsGEDCOMNode = newnode.RootNode
                If GrandParentIndividual IsNot Nothing AndAlso GrandParentIndividual.nodetype = gcIndividual Then
                    AddFlagRecord(newnode, GrandParentIndividual.TopLevelID)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Creates the Flags entry the first time a tag is seen, using the node value as its name.
    ''' IndividualFlags is a Hashtable that returns Nothing for an individual with no flags yet.
    ''' Adding the same tag twice stores its ID twice.
    ''' </summary>
    Private Sub AddFlagRecord(newnode As clsGEDCOMNode, ByVal IndividualID As Long)
        Dim FlagList As ArrayList

        Dim FlagID As Integer = FlagReturnIDFromTag(newnode.keyword)
        If FlagID = -1 Then
            ' Add to Flags List
            Dim newFlag As strucFlags
            newFlag.FlagTag = newnode.keyword
            newFlag.Flagname = newnode.value
            Flags.Add(newFlag)
            FlagID = Flags.IndexOf(newFlag)
        End If

        FlagList = IndividualFlags(IndividualID)
        If FlagList Is Nothing Then
            FlagList = New ArrayList
            FlagList.Add(FlagID)
            IndividualFlags(IndividualID) = FlagList
        Else
            FlagList.Add(FlagID)
            IndividualFlags(IndividualID) = FlagList
        End If

    End Sub
    ''' <summary>
    ''' Removes one occurrence of the flag ID. The Flags entry itself stays, so other flag IDs do
    ''' not shift.
    ''' </summary>
    Private Sub RemoveFlagRecord(ByVal FlagTag As String, ByVal IndividualID As Long)
        ' NO NEED, BUT ALSO DO NOT WANT TO REMOVE FLAG FROM GRAPHICAL DISPLAY UNTIL SAVE, AS MAY UNDO
        Dim FlagID As Integer = FlagReturnIDFromTag(FlagTag)
        If FlagID > -1 Then

            Dim FlagList As ArrayList = IndividualFlags(IndividualID)
            If FlagList IsNot Nothing Then
                FlagList.Remove(FlagID)
                IndividualFlags(IndividualID) = FlagList
            End If
        End If
    End Sub
    ''' <summary>
    ''' The _FLGS node goes before CHAN when the individual has one, otherwise it is appended. The
    ''' flag is recorded in IndividualFlags after its node exists, and the change date is refreshed
    ''' last.
    ''' </summary>
    Public Sub FlagAddToIndividual(ByVal IndividualID As Long, ByVal FlagTag As String, ByVal FlagName As String)

        ' add a flag to individual and record 
        '
        ' create _FLGS node if doesn't exist
        ' create * node if doesn't exist
        ' add to individual flag list

        Dim ThisIndividual As clsGEDCOMNode = Nothing
        individuals.TryGetValue(IndividualID, ThisIndividual)
        Dim FLGSNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(ThisIndividual, "_FLGS", True)
        If FLGSNode Is Nothing Then
            ' try and put it before the CHAN place
            Dim ChanNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(ThisIndividual, "CHAN", True)
            If ChanNode Is Nothing Then
                FLGSNode = AddNewNodeBelow(ThisIndividual, "_FLGS", "", False)
            Else
                FLGSNode = AddNewNodeBefore(ChanNode, "_FLGS", "")
            End If

        End If

        Dim NewChildnode = AddNewNodeBelow(FLGSNode, FlagTag, FlagName, False)

        AddFlagRecord(NewChildnode, IndividualID)

        AddChangeDateTimeBelow(ThisIndividual)

    End Sub
    Public Function IndividualHasFlag(ByVal IndividualID As Long, ByVal FlagTag As String) As Boolean
        Dim returnvalue As Boolean = False
        Dim FlagID As Integer = FlagReturnIDFromTag(FlagTag)
        If FlagID > -1 Then
            Dim FlagList As ArrayList = IndividualFlags(IndividualID)
            If FlagList IsNot Nothing Then
                If FlagList.Contains(FlagID) Then
                    returnvalue = True
                End If
            End If
        End If
        Return returnvalue
    End Function
    ''' <summary>
    ''' Only the first child with FlagTag is removed, and the in-memory record is dropped before the
    ''' node is deleted. Nothing happens when the individual has no such flag node.
    ''' </summary>
    Public Sub FlagRemoveFromIndividual(ByVal IndividualID As Long, ByVal FlagTag As String, ByVal FlagName As String)
        ' Remove a flag from an individual

        ' find _FLGS node, find flag node, remove flag node, and then the whole _FLGS node if no child node
        ' remove flag from graphic structure to update picture

        Dim ThisIndividual As clsGEDCOMNode = Nothing
        individuals.TryGetValue(IndividualID, ThisIndividual)
        Dim FLGSNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(ThisIndividual, "_FLGS", True)
        If FLGSNode IsNot Nothing Then
            Dim FLGSChildNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(FLGSNode, FlagTag, False)
            If FLGSChildNode IsNot Nothing Then
                RemoveFlagRecord(FlagTag, IndividualID)
                DeleteNode(FLGSChildNode, True)
                AddChangeDateTimeBelow(ThisIndividual)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Runs after every first-pass node has been read, so sources that appear later in the file
    ''' than their citations are already in sources. Setting firstpass to False sends any later
    ''' KeyWordHandler calls down the second-pass branch.
    ''' </summary>
    Public Sub ProcessSecondPass()

        firstpass = False

        For Each SourceLink As clsGEDCOMNode In SecondPassSourceLinks
            SourceLinkAdd(SourceLink)
        Next

        For Each BookmarkList As clsGEDCOMNode In SecondPassBookmarkLists
            If BookmarkList.value = "Bookmarks" Then BookmarkListAdd(BookmarkList)
        Next

        ' Clearing stops a repeat call from attaching the same source links and bookmarks again.
        SecondPassSourceLinks.Clear()
        SecondPassBookmarkLists.Clear()
    End Sub

    ''' <summary>
    ''' Each non-empty _IDS value is split on commas into bookmarks, without trimming or removing
    ''' duplicates.
    ''' </summary>
    Private Sub BookmarkListAdd(NewNode As clsGEDCOMNode)
        Dim LChild As clsGEDCOMNode = NewNode.FirstChild
        Do Until LChild Is Nothing
            If LChild.keyword.ToUpper = "_IDS" AndAlso LChild.value <> "" Then
                bookmarks.AddRange(LChild.value.Split(","c))
            End If
            LChild = LChild.NextNode
        Loop
    End Sub

    ''' <summary>
    ''' Keeps, for each record type, the node with the highest numeric ID seen so far. Nodes with ID
    ''' 0 or -1 never replace it, and an equal ID keeps the earlier node.
    ''' </summary>
    Private Sub UpdateLastIDValues(ByVal NewNode As clsGEDCOMNode)

        Dim LastNodeID As Long = NewNode.TopLevelID
        If LastNodeID > 0 Then ' not zero, will be zero when unable to return an ID from the keyword (e.g., @S1A@ = 0, @@fod@ = 0), and will be -1 if no keyword
            Select Case NewNode.nodetype
                Case gcIndividual
                    If lastindividual Is Nothing Then
                        lastindividual = NewNode
                    Else
                        Dim tempID As Long = GetTopLevelID(lastindividual.keyword)
                        If LastNodeID > tempID Then lastindividual = NewNode
                    End If
                Case gcSource
                    If lastsource Is Nothing Then
                        lastsource = NewNode
                    Else
                        Dim tempID As Long = GetTopLevelID(lastsource.keyword)
                        If LastNodeID > tempID Then lastsource = NewNode
                    End If
                Case gcNote
                    If lastnote Is Nothing Then
                        lastnote = NewNode
                    Else
                        Dim tempID As Long = GetTopLevelID(lastnote.keyword)
                        If LastNodeID > tempID Then lastnote = NewNode
                    End If
                Case gcObject
                    If lastobject Is Nothing Then
                        lastobject = NewNode
                    Else
                        Dim tempID As Long = GetTopLevelID(lastobject.keyword)
                        If LastNodeID > tempID Then lastobject = NewNode
                    End If
                Case gcFamily
                    If lastfamily Is Nothing Then
                        lastfamily = NewNode
                    Else
                        Dim tempID As Long = GetTopLevelID(lastfamily.keyword)
                        If LastNodeID > tempID Then lastfamily = NewNode
                    End If
                Case gcRepository
                    If lastrepository Is Nothing Then
                        lastrepository = NewNode
                    Else
                        Dim tempID As Long = GetTopLevelID(lastrepository.keyword)
                        If LastNodeID > tempID Then lastrepository = NewNode
                    End If
                Case gcSourceTemplate
                    If lastsourcetemplate Is Nothing Then
                        lastsourcetemplate = NewNode
                    Else
                        Dim tempID As Long = GetTopLevelID(lastsourcetemplate.keyword)
                        If LastNodeID > tempID Then lastsourcetemplate = NewNode
                    End If
            End Select
        End If
    End Sub

#End Region

#Region "Public Functions"

    Public Function GetTopLevelID(ByVal keyword As String) As Long
        ' getting ID from top level keywords
        Dim Result As Long
        Dim LastNodeID As Long = -1

        ' Only "@X<digits>@" forms give a positive ID. "@I12@" trims to "I12", drops the type
        ' letter and parses 12. "@S1A@" fails to parse and gives 0. Keywords shorter than 4,
        ' without @ at both ends, or starting "@@" give -1.
        If Len(keyword) >= 4 And keyword.StartsWith("@") And keyword.EndsWith("@") And Not keyword.StartsWith("@@") Then
            Long.TryParse(keyword.Trim("@"c).Substring(1), LastNodeID)
            Result = LastNodeID
        Else
            Result = LastNodeID
        End If

        Return Result
    End Function
    Public Function GetTopLevelIDFromNode(ByRef Anode As clsGEDCOMNode) As Long
        Return GetTopLevelID(Anode.keyword)
    End Function

    ''' <summary>
    ''' placesTemp is searched first, and the last prefix match there wins. Otherwise places is
    ''' searched, and among names starting with placestr (case-insensitive) the one with the most
    ''' placenodes wins, with ties keeping the earlier key. This relies on places being sorted so
    ''' matches sit together; the scan stops at the first non-match after a hit. An empty placestr
    ''' matches every key.
    ''' </summary>
    Public Function PlacesFindBestMatch(placestr As String) As GEDCOMPlaces
        Dim placeobj As GEDCOMPlaces = Nothing
        Dim tempplace As GEDCOMPlaces
        Dim matchcount As Integer = -1

        placestr.ToLower()

        For Each Entry As DictionaryEntry In placesTemp
            Dim kvp As DictionaryEntry = Entry
            If kvp.Key.ToString.StartsWith(placestr, True, Globalization.CultureInfo.CurrentCulture) Then
                placeobj = kvp.Value
            End If

        Next
        If placeobj Is Nothing Then

            For Each Entry As DictionaryEntry In places
                Dim kvp = Entry
                If kvp.Key.ToString.StartsWith(placestr, True, Globalization.CultureInfo.CurrentCulture) Then
                    tempplace = kvp.Value
                    If tempplace.placenodes.Count > matchcount Then ' counting only nodes, which should be city, county, state, country = 4 for full place, can be less if not enough data, can be more if repeated in source for other address info or to show alternative place
                        matchcount = tempplace.placenodes.Count ' could also count the addressnodes for each place, as well as placenodes, but they may not all be relevant to the location under that level, whereas all placenodes are the same "family" of information
                        placeobj = tempplace
                    End If
                ElseIf matchcount <> -1 Then
                    Exit For
                End If
            Next
        End If

        Return placeobj
    End Function

    ''' <summary>
    ''' The result is the GEDCOM-style name plus either " (b. &lt;date&gt;)" or an ID tag. For
    ''' example, ID 42 gives "[42]", or "&lt;X7&gt;" when OptCustomID is set and REFN is "X7". When
    ''' no usable birth date exists, the ID is added even without OptDateAndID, so each name carries
    ''' a date or an ID. IDOnly skips the birth lookup.
    ''' </summary>
    Public Function NameSurnameForenamesDOBorID(ByVal ID As Long, ByVal IDOnly As Boolean, ByVal OptDateAndID As Boolean, OptCustomID As Boolean) As String

        ' Surname = First name option for sorting
        ' -1 for internal names as always go last, -2 for no names at all

        Dim ThisPersonName As String = NameSurnameForenames(ID, False, True, "") '' Sticking to GEDCOM here
        Dim DataDate As String = ""
        Dim ThisCustomID As String = ""

        ' Replace missing parts of full name with SINs
        '' We should do this inside a function as it is done inside NameSurnameForenames
        If Not IDOnly Then
            ' get date if year > 0 (vs missing or 0)
            ' and optionally use custom ID (Myheritage)
            ' if none (e.g., GFT or FTM), put number in square brackets "[]" in place of angle brackets

            '' Use facts routine

            Dim allfacts As List(Of Factstruc) = GetFactsForIndividual(ID, "BIRT")
            If allfacts.Count > 0 Then
                For Each BirthFact As Factstruc In allfacts
                    ' Rejected facts are ignored. The first remaining date is used until a
                    ' preferred fact is met, which wins and ends the search.
                    If Not BirthFact.Rejected And (DataDate = "" Or BirthFact.Preferred) Then
                        DataDate = BirthFact.FactDate
                        If BirthFact.Preferred Then
                            Exit For
                        End If
                    End If
                Next
            End If

        End If

        If OptCustomID Then
            ThisCustomID = GetCustomID(ID)
            If ThisCustomID = "" Then
                ThisCustomID = "[" & ID.ToString.Trim & "]"
            Else
                ThisCustomID = "<" & ThisCustomID & ">"
            End If
        Else
            ThisCustomID = "[" & ID.ToString.Trim & "]"
        End If

        ' set ThisPersonName
        If IDOnly Then
            ThisPersonName &= " " & ThisCustomID
        Else
            Dim tempbirthdate As String = ""
            If DataDate <> "" Then tempbirthdate = ModDates.ReturnDateDescriptionFromGEDCOMDate(DataDate)
            If tempbirthdate = "" Then
                ThisPersonName &= " " & ThisCustomID
            Else
                ThisPersonName &= " (b. " & tempbirthdate & ")"
                If OptDateAndID Then
                    ThisPersonName &= " " & ThisCustomID
                End If
            End If
        End If

        Return ThisPersonName
    End Function

    ''' <summary>
    ''' Returns an empty list when the individual is missing. After the first lookup, NodeID is
    ''' reused for each child lookup, while ResNode drives the loop through every FactName tag at
    ''' the same level.
    ''' </summary>
    Public Function GetFactsForIndividual(ID As Long, FactName As String) As List(Of Factstruc) '' Name this to not be Get so that it doesn't look like it is picking it up from elsewhere

        Dim NodeID As clsGEDCOMNode = FindNodeByID(ID, gcIndividual)
        Dim Facts As New List(Of Factstruc)

        If NodeID IsNot Nothing Then

            ' to handle multiple facts like residences, EVEN, etc., we have to do this each time
            Dim ResNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(NodeID, FactName, False)
            Do Until ResNode Is Nothing

                Dim ThisFact As Factstruc = ReturnFactDetails(ResNode)
                ThisFact = Nothing
                ThisFact.FactNode = ResNode
                ThisFact.Attribute = ResNode.value

                NodeID = FindKeywordUnderNodeAtOneLevelBelow(ResNode, "DATE", False)
                If NodeID IsNot Nothing Then
                    ThisFact.FactDate = NodeID.value
                End If

                NodeID = FindKeywordUnderNodeAtOneLevelBelow(ResNode, "PLAC", False)
                If NodeID IsNot Nothing Then
                    ThisFact.Place = NodeID.value
                End If

                NodeID = FindKeywordUnderNodeAtOneLevelBelow(ResNode, "ADDR", False)
                If NodeID IsNot Nothing Then
                    ThisFact.Address = NodeID.value
                End If

                NodeID = FindKeywordUnderNodeAtOneLevelBelow(ResNode, "AGE", False)
                If NodeID IsNot Nothing Then
                    ThisFact.Age = NodeID.value
                End If

                NodeID = FindKeywordUnderNodeAtOneLevelBelow(ResNode, "CAUS", False) ' Cause of Death
                If NodeID IsNot Nothing Then
                    ThisFact.Cause = NodeID.value
                End If

                ThisFact.Rejected = FactFlagExists(ResNode, enumFactFlag.Rejected)
                ThisFact.Preferred = FactFlagExists(ResNode, enumFactFlag.Preferred)

                Facts.Add(ThisFact)
                ResNode = FindKeywordAfterNodeAtSameLevel(ResNode, FactName)
            Loop
        End If

        Return Facts
    End Function

    ''' <summary>
    ''' Reads the first DATE, PLAC, ADDR and AGE under the fact. CAUS and the flag fields are not
    ''' set here.
    ''' </summary>
    Public Function ReturnFactDetails(FactNode As clsGEDCOMNode) As Factstruc
        ' used on RST, CEFamGrid, CEIndivGrid

        Dim ThisFact As Factstruc
        ThisFact = Nothing
        ThisFact.FactNode = FactNode
        ThisFact.Attribute = FactNode.value

        '' There is a potential error here if a DATE node follows a PLAC node
        Dim TempNewNode As clsGEDCOMNode
        TempNewNode = FindKeywordUnderNodeAtOneLevelBelow(FactNode, "DATE", False)
        If TempNewNode IsNot Nothing Then
            ThisFact.FactDate = TempNewNode.value
        End If

        TempNewNode = FindKeywordUnderNodeAtOneLevelBelow(FactNode, "PLAC", False)
        If TempNewNode IsNot Nothing Then
            ThisFact.Place = TempNewNode.value
        End If

        TempNewNode = FindKeywordUnderNodeAtOneLevelBelow(FactNode, "ADDR", False)
        If TempNewNode IsNot Nothing Then
            ThisFact.Address = TempNewNode.value
        End If

        TempNewNode = FindKeywordUnderNodeAtOneLevelBelow(FactNode, "AGE", False)
        If TempNewNode IsNot Nothing Then
            ThisFact.Age = TempNewNode.value
        End If

        Return ThisFact
    End Function
    ''' <summary>
    ''' Checks only the fact's own _FLGS child. Any flag other than Rejected looks for __PREFERRED.
    ''' </summary>
    Public Function FactFlagExists(FactNode As clsGEDCOMNode, Flag As enumFactFlag) As Boolean ' used for preferred or rejected
        ' look for __PREFERRED or __REJECTED under _FLGS
        Dim Result As Boolean = False
        Dim TempNewNode As clsGEDCOMNode
        Dim PrefOrRej As String

        TempNewNode = FindKeywordUnderNodeAtOneLevelBelow(FactNode, "_FLGS", False)
        If TempNewNode IsNot Nothing Then
            PrefOrRej = "__PREFERRED"
            If Flag = enumFactFlag.Rejected Then PrefOrRej = "__REJECTED"

            TempNewNode = FindKeywordUnderNodeAtOneLevelBelow(TempNewNode, PrefOrRej, False)
            If TempNewNode IsNot Nothing Then
                Result = True
            End If
        End If
        Return Result
    End Function
    Public Function GetNameGedcomFormat(ID As Long) As String
        Dim ResultName As String
        Dim NodeID As clsGEDCOMNode = FindNodeByID(ID, gcIndividual)
        Dim NameNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(NodeID, "NAME", False)
        If NameNode Is Nothing Then
            ResultName = ""
        Else
            ResultName = NameNode.value
        End If
        Return ResultName
    End Function

    Public Function GetAllNamesGedcomFormat(ID As Long) As List(Of String)
        Dim AllNames As New List(Of String)
        Dim NodeID As clsGEDCOMNode = FindNodeByID(ID, gcIndividual)
        Dim NameNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(NodeID, "NAME", False)
        ' get to the first useful name
        Do Until NameNode Is Nothing
            AllNames.Add(NameNode.value)
            NameNode = FindKeywordAfterNodeAtSameLevel(NameNode, "NAME")
        Loop

        Return AllNames
    End Function

    ''' <summary>
    ''' Uses the first REFN only, trimmed. It returns "" when absent, which the name builder turns
    ''' into "[ID]".
    ''' </summary>
    Public Function GetCustomID(ID As Long) As String
        Dim IDstring As String
        Dim NodeID As clsGEDCOMNode = FindNodeByID(ID, gcIndividual)
        Dim REFNNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(NodeID, "REFN", False)
        If REFNNode Is Nothing Then
            IDstring = ""
        Else
            IDstring = REFNNode.value.Trim
        End If
        Return IDstring
    End Function

#End Region


End Class
