Imports AncestralSources.AncestralSourcesGlobals
Imports System.IO
Imports System.globalization
Imports System.Text.RegularExpressions
Imports System.Text

Partial Public Class clsGEDCOMTree
    Implements System.Collections.IEnumerable, IDisposable
#Region "Private variables"
    ' First and Last are the linked list of tree node objects 
    'The next section is a set of variables which are used while adding nodes
    ''' <summary>
    ''' 256 slots, so any Byte level can be used as an index.
    ''' </summary>
    Private lastNodeAtLevel(255) As clsGEDCOMNode ' used to keep track of the last node at each level, so you can work out where this node is added in the hierarchy
    ' in order to create the objects in a first pass of the gedcom tree, need to track the last object added of each type so far
    Private lastindividual As clsGEDCOMNode = Nothing
    Private lastsource As clsGEDCOMNode = Nothing
    Private lastobject As clsGEDCOMNode = Nothing
    Private lastfamily As clsGEDCOMNode = Nothing
    Private lastnote As clsGEDCOMNode = Nothing
    Private lastrepository As clsGEDCOMNode = Nothing
    Private lastsourcetemplate As clsGEDCOMNode = Nothing

    Private VersionFH As String = ""
    Private VersionGEDCOM As String = ""
    Private _VersionFHMajor As Integer = 0

    Private ASIDKeyword As String = "_ASID"
    ' next group of variables used to help parse gedcom into places
    Private currentplace As GEDCOMPlaces ' used in parsing sources and individuals to classify the place slot
    Private currentplacelevel As Integer = -1
    ' following are all public so that they can be used when migrating from the SourcesSQL record - update as there is time
    Public ImageKeyWords As New List(Of String)
    ' next group of variables used to help parse gedcom into addresses
    Private currentaddressptrlist As New List(Of clsGEDCOMNode)
    Private currentaddresslevel As Integer = -1
#End Region

#Region "Public variables"
    Public places As New SortedList ' array of places, key is place ID
    Public placesTemp As New SortedList   ' sorted list of places during load...
    ' Lightweight lookup for GEDCOM place strings during import.
    ' Key: Full place string (exact as on PLAC line), Value: GEDCOMPlaces object
    Private placeLookup As New Dictionary(Of String, clsGEDCOMTree.GEDCOMPlaces)(StringComparer.Ordinal)
    ' next groups of variables are used to hold the list of objects of this type. Key is ID
    Public individuals As New Dictionary(Of Long, clsGEDCOMNode)
    Public sources As New Dictionary(Of Long, clsGEDCOMNode)
    Public families As New Dictionary(Of Long, clsGEDCOMNode)
    Public objects As New Dictionary(Of Long, clsGEDCOMNode)
    Public notes As New Dictionary(Of Long, clsGEDCOMNode)
    Public repositories As New Dictionary(Of Long, clsGEDCOMNode)
    Public sourcetemplates As New Dictionary(Of Long, clsGEDCOMNode)
    Public sourcetemplatesWithCitationFields As New Dictionary(Of Long, clsGEDCOMNode)
    Public bookmarks As New List(Of String) ' a list of all the bookmarks used in Notes and Sources, used when adding a bookmark
    ' next variable is used to ensure existing flags are not replaced or lost when a new one is added
    Private firstpass As Boolean = True
    ' next variable holds the list of flags for output, read from the GEDCOM Output Flags.xml file
    Public Flags As New List(Of clsGEDCOMTree.strucFlags)
    ' the IndividualFlags are used in FTM style reports to output additional fact sources that are marked with a flag
    ' the hashtable is keyed by individual id, and the value is a collection of node objects containing the fact sources that share a flag
    Public IndividualFlags As New Hashtable
    ' the 2nd pass source links and bookmark lists are saved so that they can be processed after the reloading from GEDCOM is complete
    Private SecondPassSourceLinks As New List(Of clsGEDCOMNode)
    Private SecondPassBookmarkLists As New List(Of clsGEDCOMNode)
#End Region
    Private linecount As Long = 0
#Region "Getters"
    ''' <summary>
    ''' Takes the part before the first dot. For example, "7.0.12" gives 7. An empty or non-numeric
    ''' major part gives 0.
    ''' </summary>
    Public ReadOnly Property VersionFHMajor() As Integer
        Get
            If VersionFH <> "" Then
                Dim versionparts() As String
                Dim versionmajor As String
                versionparts = VersionFH.Split(".")
                versionmajor = versionparts(0)
                If IsNumeric(versionmajor) Then
                    Return versionmajor
                End If
            End If
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Returns 1 before any individual has been recorded. Otherwise it returns one more than the ID
    ''' taken from the last recorded individual's keyword, so an ID of 42 gives 43. This follows the
    ''' last one recorded, not the highest.
    ''' </summary>
    Public ReadOnly Property NextIndividualID() As Object
        Get
            If lastindividual Is Nothing Then
                Return 1
            Else
                Return GetTopLevelID(lastindividual.keyword) + 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as NextIndividualID, applied to sources.
    ''' </summary>
    Public ReadOnly Property NextSourceID() As Object
        Get
            If lastsource Is Nothing Then
                Return 1
            Else
                Return GetTopLevelID(lastsource.keyword) + 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as NextIndividualID, applied to families.
    ''' </summary>
    Public ReadOnly Property NextFamilyID() As Object
        Get
            If lastfamily Is Nothing Then
                Return 1
            Else
                Return GetTopLevelID(lastfamily.keyword) + 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as NextIndividualID, applied to repositories.
    ''' </summary>
    Public ReadOnly Property NextRepositoryID() As Object
        Get
            If lastrepository Is Nothing Then
                Return 1
            Else
                Return GetTopLevelID(lastrepository.keyword) + 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as NextIndividualID, applied to source templates.
    ''' </summary>
    Public ReadOnly Property NextSourceTemplateID() As Object
        Get
            If lastsourcetemplate Is Nothing Then
                Return 1
            Else
                Return GetTopLevelID(lastsourcetemplate.keyword) + 1
            End If
        End Get
    End Property
#End Region

#Region "IDisposable Support"
#End Region

#Region "Functions and Subs to handle adding a node to the treee"
    ''' <summary>
    ''' Builds the tree from lines in file order. A deeper line must be exactly one level below the
    ''' previous line, and it becomes that line's last child. A line at the same or a shallower
    ''' level is linked after the last node seen at its level. Lines must therefore arrive in order.
    ''' </summary>
    Public Sub AddNode(ByRef newLevel As Byte, ByRef newkeyword As String, ByRef newvalue As String)
        ' this creates a new node and adds it into the linked list.
        ' AddNode still uses parent, child, siblings and next pointers - not used in users code though
        ' now that we have the ability to use dictionaries to store the top level nodes, would make sense to store attributes on the child nodes in dictionaries
        Dim newnode As New clsGEDCOMNode(newLevel, newkeyword, newvalue)
        ' first put the node into the one level linked list
        If First Is Nothing Then
            First = newnode
            Last = newnode
        Else
            If current Is Nothing Then
                ' Falls back to the last top-level node if no node has been added since the tree
                ' started.
                current = Last
            End If
            If newLevel > current.Level Then
                ' moved down a level
                If newLevel - 1 <> current.Level Then
                    ' Skipping levels is rejected, for example a level 3 line straight after a
                    ' level 1 line.
                    Throw New ApplicationException("Invalid GEDCOM error. Unexpected level number " + newLevel.ToString + " following level " + current.Level.ToString)
                End If
                If current.FirstChild Is Nothing Then
                    ' the previous node is the parent of the new node
                    current.FirstChild = newnode
                    current.LastChild = newnode
                Else
                    ' add this node as sibling of current node
                    current.LastChild.NextNode = newnode
                    newnode.PrevNode = current.LastChild
                    current.LastChild = newnode
                End If
                newnode.Parent = current
            Else
                ' at same level as current node or returned to an earlier ancestor node
                Dim prevsibling As clsGEDCOMNode
                prevsibling = lastNodeAtLevel(newLevel)
                If prevsibling Is Nothing Then
                    ' A shallower line with no earlier node at its level is rejected, for example
                    ' a level 0 line when the file began at level 1.
                    Throw New ApplicationException("Invalid GEDCOM error. No previous node at level " + newLevel.ToString)
                End If
                newnode.Parent = prevsibling.Parent
                newnode.PrevNode = prevsibling
                ' Splices the node in after its previous sibling, keeping PrevNode and NextNode
                ' consistent in both directions.
                newnode.NextNode = prevsibling.NextNode
                If newnode.NextNode IsNot Nothing Then
                    newnode.NextNode.PrevNode = newnode
                End If
                prevsibling.NextNode = newnode
                If newnode.Parent IsNot Nothing Then
                    ' A node added after the last one at its level is always its parent's newest
                    ' child.
                    newnode.Parent.LastChild = newnode
                End If
                ' Only the level of the first node reaches this, so Last moves along the chain of
                ' top-level records and never onto child lines.
                If prevsibling Is Last Then
                    Last = newnode
                End If
            End If
        End If
        ' This slot is what a later line at the same level attaches after. Deeper slots keep their
        ' old nodes, so only the one at the new line's level is reliable.
        lastNodeAtLevel(newLevel) = newnode
        If newnode.Parent Is Nothing Then
            ' RootNode is the top-level record that the node belongs to. Every node at level 0 is
            ' its own root.
            newnode.RootNode = newnode
        Else
            newnode.RootNode = newnode.Parent.RootNode
        End If
        current = newnode
        ' Level 0 records are indexed by type. Every deeper line goes to KeyWordHandler instead.
        If current.Level = 0 Then
            ' Add this Node to the list of separate trees
            TopLevelHandler(newnode)
        Else
            KeyWordHandler(newnode)
        End If
    End Sub

    Private Sub TopLevelHandler(ByRef newnode As clsGEDCOMNode)
        '  the following should only be called for level 0 - Note that to be a toplevel structure, the record will have GENDCOM id and a data type
        Select Case newnode.nodetype
            Case clsGEDCOMNode.TopLevelNodeTypes.gcIndividual
                IndividualAdd(newnode)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcSource
                SourceAdd(newnode)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcFamily
                FamilyAdd(newnode)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcObject
                ObjectAdd(newnode)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcNote
                NoteAdd(newnode)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcRepository
                RepositoryAdd(newnode)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcSourceTemplate
                SourceTemplateAdd(newnode)
        End Select
        ' Runs for every level 0 node, including ones whose type matches none of the cases above.
        UpdateLastIDValues(newnode)
    End Sub

#End Region

#Region "Functions and subs to handle individual events"
    ''' <summary>
    ''' Returns True only when a description was found. Keywords are upper-cased first, so matching
    ''' ignores case. Family events such as MARR and DIV are also recognised.
    ''' </summary>
    Private Function NodeIsFact(ByVal EventNode As clsGEDCOMNode, ByRef FactDescription As String, ByRef FactValue As String) As Boolean
        ' given an event node the first task is to work out if this is considered to be a fact or
        ' just something else. If a fact, then we want to do the following:
        '   -   get the object for the node and link to it
        '   -   set the FactDescription, FactDate, FactPlace, FactAddress for use in the look-up table
        ' We decided the following are facts based on the GEDCOM spec:
        '   direct fact:BIRT|CHR|DEAT|BURI|CREM|ADOP|BAPM|BARM|BASM|BLES|CHRA|CONF|FCOM|ORDN|NATU|EMIG|IMMI|CENS|PROB|WILL|GRAD|RETI
        '   or FACT or ATTR with TYPE
        FactValue = ""
        FactDescription = ""
        Select Case EventNode.keyword.ToUpper
            Case "BIRT"
                FactDescription = "Birth"
            Case "CHR"
                FactDescription = "Christening"
            Case "DEAT"
                FactDescription = "Death"
            Case "BURI"
                FactDescription = "Burial"
            Case "CREM"
                FactDescription = "Cremation"
            Case "ADOP"
                FactDescription = "Adoption"
            Case "BAPM"
                FactDescription = "Baptism"
            Case "BARM"
                FactDescription = "Bar Mitzvah"
            Case "BASM"
                FactDescription = "Bas Mitzvah"
            Case "BLES"
                FactDescription = "Blessing"
            Case "CHRA"
                FactDescription = "Adult christening"
            Case "CONF"
                FactDescription = "Confirmation"
            Case "FCOM"
                FactDescription = "First communion"
            Case "ORDN"
                FactDescription = "Ordination"
            Case "NATU"
                FactDescription = "Naturalisation"
            Case "EMIG"
                FactDescription = "Emigration"
            Case "IMMI"
                FactDescription = "Immigration"
            Case "CENS"
                FactDescription = "Census"
            Case "PROB"
                FactDescription = "Probate"
            Case "WILL"
                FactDescription = "Will"
            Case "GRAD"
                FactDescription = "Graduation"
            Case "RETI"
                FactDescription = "Retirement"
            Case "ANUL"
                FactDescription = "Annulment"
            Case "DIV"
                FactDescription = "Divorce"
            Case "DIVF"
                FactDescription = "Divorce filed"
            Case "ENGA"
                FactDescription = "Engagement"
            Case "MARR"
                FactDescription = "Married"
            Case "MARB"
                FactDescription = "Marriage bann"
            Case "MARC"
                FactDescription = "Marriage contract"
            Case "MARL"
                FactDescription = "Marriage license"
            Case "MARS"
                FactDescription = "Marriage settlement"
            Case "RESI"
                FactDescription = "Residence"
            ' Custom facts take their name from the TYPE child. For example, TYPE Military gives
            ' "Military (custom)". FACT and _ATTR also carry the value on their own line, but EVEN
            ' does not.
            Case "EVEN", "_ATTR", "FACT"
                Dim factsubnode As clsGEDCOMNode
                factsubnode = FindKeywordUnderNodeAtOneLevelBelow(EventNode, "TYPE", False)
                If factsubnode IsNot Nothing Then
                    FactDescription = factsubnode.value + " (custom)"
                End If
                If EventNode.keyword.ToUpper = "_ATTR" Or EventNode.keyword.ToUpper = "FACT" Then
                    FactValue = EventNode.value
                End If
                factsubnode = Nothing
            Case Else
        End Select
        ' Events are checked first, so the attribute list is only consulted for keywords the first
        ' list did not match.
        If FactDescription = "" Then
            ' only continue if the fact was not identified above
            Select Case EventNode.keyword.ToUpper
                Case "CAST"
                    FactDescription = "Cast name"
                Case "DSCR"
                    FactDescription = "Physical description"
                Case "EDUC"
                    FactDescription = "Scholastic achievement"
                Case "IDNO"
                    FactDescription = "National ID number"
                Case "NATI"
                    FactDescription = "National Or tribal origin"
                Case "NCHI"
                    FactDescription = "Count of children"
                Case "NMR"
                    FactDescription = "Count of marriages"
                Case "OCCU"
                    FactDescription = "Occupation"
                Case "PROP"
                    FactDescription = "Possessions"
                Case "RELI"
                    FactDescription = "Religious affiliation"
                Case "SSN"
                    FactDescription = "Social security number"
                Case "TITL"
                    FactDescription = "Nobility title"
                Case Else
                    FactDescription = ""
            End Select
            ' For attributes, the fact value is the text on the attribute line itself.
            If FactDescription <> "" Then
                ' an attribute has been found - the value of the attribute is on the node itself
                FactValue = EventNode.value
            End If
        End If
        If FactDescription = "" Then
            Return False
        Else
            Return True
        End If
    End Function

#End Region

#Region "Source"
    ''' <summary>
    ''' The defaults are set first, so every early exit leaves the citation as sctUnsupported with
    ''' ID -1 and blank fact fields.
    ''' </summary>
    Private Sub GetCitationTypeAndValues(ByRef CitationNode As clsGEDCOMNode, ByRef EditCitation As EditSourceCitation)
        EditCitation.CitationType = enumSourceCitationTypes.sctUnsupported
        EditCitation.FactName = ""
        EditCitation.FactDate = ""
        EditCitation.FactPlace = ""
        EditCitation.FactAddress = ""
        EditCitation.AttributeValue = ""
        EditCitation.ID = -1
        ' With no citation node, CitationObjects is left unset.
        If CitationNode Is Nothing Then
            Exit Sub
        End If
        EditCitation.CitationObjects = GetObjectIDsBelowNode(CitationNode)
        Dim LevelOneNode As clsGEDCOMNode
        LevelOneNode = CitationNode.Parent
        If LevelOneNode Is Nothing Then
            Exit Sub
        End If
        ' The citation sits directly on a record. The record value picks the type, and the ID is
        ' filled even when that value is none of the four handled here.
        If LevelOneNode.Level = 0 Then
            If LevelOneNode.value.ToUpper = "FAM" Then
                EditCitation.CitationType = enumSourceCitationTypes.sctFamilyWhole
            ElseIf LevelOneNode.value.ToUpper = "INDI" Then
                EditCitation.CitationType = enumSourceCitationTypes.sctIndividualWhole
            ElseIf LevelOneNode.value.ToUpper = "OBJE" Then
                EditCitation.CitationType = enumSourceCitationTypes.sctMultimediaRecord
                'the storage of citations to an object has changed such that they are level 1 - need to account for this in storage and display
            ElseIf LevelOneNode.value.ToUpper.StartsWith("NOTE") Then
                EditCitation.CitationType = enumSourceCitationTypes.sctNoteRecord
            End If
            EditCitation.ID = GetTopLevelIDFromNode(LevelOneNode)
            Exit Sub
        End If
        Dim possibleeventnode As clsGEDCOMNode
        possibleeventnode = LevelOneNode.Parent
        Dim TempfactName As String = ""
        Dim attributevalue As String = ""
        ' A parent at level 1 or deeper always has a parent of its own, so this only guards a
        ' broken tree.
        If possibleeventnode Is Nothing Then
            Exit Sub
        End If
        ' A citation on a NAME counts only when the NAME belongs to an INDI record. Otherwise it
        ' stays unsupported.
        If LevelOneNode.keyword.ToUpper = "NAME" Then
            If possibleeventnode.Level = 0 Then
                If possibleeventnode.value.ToUpper = "INDI" Then
                    EditCitation.CitationType = enumSourceCitationTypes.sctIndividualName
                    EditCitation.ID = GetTopLevelIDFromNode(possibleeventnode)
                    Exit Sub
                End If
            End If
            Exit Sub
        End If
        ' Associated-individual and place citations get no record ID, so their ID stays -1.
        If LevelOneNode.keyword.ToUpper = "ASSO" Then
            EditCitation.CitationType = enumSourceCitationTypes.sctAssociatedIndividual
            Exit Sub
        End If
        If LevelOneNode.keyword.ToUpper = "PLAC" Then
            EditCitation.CitationType = enumSourceCitationTypes.sctPlace
            EditCitation.FactPlace = LevelOneNode.value
            Exit Sub
        End If
        ' Fact citations fill in the name, value and date, place and address fields even when the
        ' owner is not an INDI or FAM record. In that case the ID stays -1.
        If NodeIsFact(LevelOneNode, TempfactName, attributevalue) Then
            EditCitation.FactName = TempfactName   ' Will be blank if not a fact
            EditCitation.AttributeValue = attributevalue
            If possibleeventnode.Level = 0 Then
                If possibleeventnode.value.ToUpper = "INDI" Then
                    'Assume factname is ok for display. Will be changed to Male / Female specific names if viewing the individual
                    EditCitation.CitationType = enumSourceCitationTypes.sctIndividualFact
                    EditCitation.ID = GetTopLevelIDFromNode(possibleeventnode)
                ElseIf possibleeventnode.value.ToUpper = "FAM" Then
                    'Assume factname is ok for display. Will be changed to Male / Female specific names if viewing the individual
                    EditCitation.CitationType = enumSourceCitationTypes.sctFamilyFact
                    EditCitation.ID = GetTopLevelIDFromNode(possibleeventnode)
                End If
            End If
            EditCitation.FactObjects = GetObjectIDsBelowNode(LevelOneNode)
            Dim fieldNode As clsGEDCOMNode
            fieldNode = GL.FindKeywordUnderNodeAtOneLevelBelow(LevelOneNode, "DATE", False)
            If fieldNode IsNot Nothing Then
                EditCitation.FactDate = fieldNode.value
            End If
            fieldNode = GL.FindKeywordUnderNodeAtOneLevelBelow(LevelOneNode, "PLAC", False)
            If fieldNode IsNot Nothing Then
                EditCitation.FactPlace = fieldNode.value
            End If
            fieldNode = GL.FindKeywordUnderNodeAtOneLevelBelow(LevelOneNode, "ADDR", False)
            If fieldNode IsNot Nothing Then
                EditCitation.FactAddress = fieldNode.value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty list, never Nothing, when the source ID is unknown or the source has no
    ''' related nodes. Each related node is treated as one citation.
    ''' </summary>
    Public Function ReturnCitationsForSource(ByVal SourceID As Long) As List(Of EditSourceCitation)
        Dim citationlist As New List(Of EditSourceCitation)
        Dim SourceNode As clsGEDCOMNode = Nothing
        If sources.TryGetValue(SourceID, SourceNode) Then
            If SourceNode.RelatedNodeList IsNot Nothing Then
                For Each CitationNode As clsGEDCOMNode In SourceNode.RelatedNodeList
                    Dim EditCitation As New EditSourceCitation
                    EditCitation.CitationPointer = CitationNode
                    EditCitation.WhereInSource = ReturnWhereInSourceUnderCitation(CitationNode)
                    GetCitationTypeAndValues(CitationNode, EditCitation)
                    citationlist.Add(EditCitation)
                Next
            End If
        End If
        Return citationlist
    End Function

    ''' <summary>
    ''' Collects only the OBJE lines directly under the node, in file order, keeping duplicates. It
    ''' returns an empty list when there are none.
    ''' </summary>
    Private Function GetObjectIDsBelowNode(ByVal ThisNode As clsGEDCOMNode) As List(Of Long)
        ' if there are images linked below this node, then the ID values are returned
        Dim objectlist As New List(Of Long)
        Dim ObjectNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(ThisNode, "OBJE", False)
        Do While ObjectNode IsNot Nothing
            Dim objID As Long = GetTopLevelID(ObjectNode.value)
            objectlist.Add(objID)
            ObjectNode = FindKeywordAfterNodeAtSameLevel(ObjectNode, "OBJE")
        Loop
        Return objectlist
    End Function

    ''' <summary>
    ''' Returns the PAGE text under the citation, or "" when there is none.
    ''' </summary>
    Private Function ReturnWhereInSourceUnderCitation(ByVal CitationNode As clsGEDCOMNode) As String
        Dim WhereInSource As String = ""
        If CitationNode Is Nothing Then
            Return WhereInSource
        End If
        Dim PageNode As clsGEDCOMNode
        PageNode = FindKeywordUnderNodeAtOneLevelBelow(CitationNode, "PAGE", False)
        If PageNode IsNot Nothing Then
            WhereInSource = PageNode.value
        End If
        Return WhereInSource
    End Function

#End Region

End Class
