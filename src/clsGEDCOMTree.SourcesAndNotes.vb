Imports System.IO
Imports A = AncestralSources.AncestralSourcesGlobals

Partial Public Class clsGEDCOMTree

    'Dimensions clsGEDCOMTree object which holds the GEDCOM Tree in clsGEDCOMNode elements

#Region " Variable declarations "

    'List of individual GEDCOMNodes keyed by ID,IDNumber

#End Region

    Public Function SourceTextContainsHyperLinkedIndividuals(ByVal SourceID As Long) As Boolean
        'check if the source text contains hyperlinked individuals

        SourceTextContainsHyperLinkedIndividuals = False

        ' sources.Item throws when SourceID is not loaded. A source with no TEXT returns False.
        Dim sourcenode As clsGEDCOMNode = sources.Item(SourceID)
        Dim sourcetextnode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(sourcenode, "TEXT", False)

        If sourcetextnode IsNot Nothing Then
            Dim sourcetext As String = sourcetextnode.value
            Dim child As clsGEDCOMNode = sourcetextnode.FirstChild
            Do
                If child Is Nothing Then Exit Do
                If child.keyword.ToUpper = "_LINK_I" Then
                    SourceTextContainsHyperLinkedIndividuals = True
                    Exit Function
                End If
                child = child.NextNode
            Loop
        End If

    End Function

    Public Sub GetSourceTextAndNote(ByVal SourceID As Long, ByRef SourceText As String, ByRef SourceNote As String,
                                    ByRef SourceTextRich As Boolean, ByRef NoteTextRich As Boolean) 'Source Text and Note Text

        SourceTextRich = False
        NoteTextRich = False

        Dim sourcenode As clsGEDCOMNode = sources.Item(SourceID)
        Dim sourcetextnode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(sourcenode, "TEXT", False)

        If sourcetextnode IsNot Nothing Then
            SourceText = sourcetextnode.value
            Dim child As clsGEDCOMNode = sourcetextnode.FirstChild
            Do
                If child Is Nothing Then Exit Do
                ' Continuation lines build one string. TEXT "abc" followed by CONC "def" and CONT
                ' "ghi" gives "abc" & "def" & NewLine & "ghi".
                If child.keyword.ToUpper = "CONC" Then  'concatenate strings without a line break
                    SourceText = SourceText + child.value
                ElseIf child.keyword.ToUpper = "CONT" Then  'continue the string with a line break \r\n
                    SourceText = SourceText + ControlChars.NewLine + child.value
                ElseIf child.keyword.ToUpper = "_FMT" And child.value = "1" Then
                    SourceTextRich = True
                ElseIf child.keyword.ToUpper = "_LINK_I" And SourceTextRich Then

                    ' A _LINK_I child is handled only after an _FMT child with value 1 has been
                    ' met, so _FMT must come before the links in the child list. Links that appear
                    ' earlier are ignored.
                    Dim IDLinked As Long = GetTopLevelID(child.value)
                    Dim IDLinkedString As String = ""
                    Dim childlinkidnode As clsGEDCOMNode = child.FirstChild
                    If childlinkidnode IsNot Nothing Then
                        If IsNumeric(childlinkidnode.value) Then
                            ' The search text includes the comma after the link number, so
                            ' replacing "<rec=1," never touches "<rec=12,". The text changes only
                            ' when the _LKID child holds a numeric value; otherwise the link is
                            ' left as stored.
                            IDLinkedString = childlinkidnode.value
                            'Replace the _LKID with ID for display within the RTB Text Field
                            SourceText = SourceText.Replace("<rec=" & IDLinkedString & ",", "<rec=" & A.AutoTextFunctions.EscapeFunctionString(IDLinked.ToString, True) & ",")
                        End If
                    End If

                End If
                child = child.NextNode
            Loop
        Else
            SourceText = ""
        End If

        sourcetextnode = FindKeywordUnderNodeAtOneLevelBelow(sourcenode, "NOTE", False)
        If sourcetextnode IsNot Nothing Then
            ' A value starting with "@" is a pointer to a top-level NOTE record. Its text and
            ' continuation children are then read from that record. notes.Item throws if the
            ' record is absent.
            If sourcetextnode.value.StartsWith("@") Then
                'extract the note text ... in case the note is to be displayed within TextBoxSourceText
                sourcetextnode = notes.Item(GetTopLevelIDFromNode(sourcetextnode))
            End If
            SourceNote = sourcetextnode.value
            Dim child As clsGEDCOMNode = sourcetextnode.FirstChild
            Do
                If child Is Nothing Then Exit Do
                If child.keyword.ToUpper = "CONC" Then  'concatenate strings without a line break
                    SourceNote = SourceNote + child.value
                ElseIf child.keyword.ToUpper = "CONT" Then  'continue the string with a line break \r\n
                    SourceNote = SourceNote + ControlChars.NewLine + child.value
                ElseIf child.keyword.ToUpper = "_FMT" And child.value = "1" Then
                    NoteTextRich = True
                ElseIf child.keyword.ToUpper = "_LINK_I" And NoteTextRich Then


                    Dim IDLinked As Long = GetTopLevelID(child.value)
                    Dim IDLinkedString As String = ""
                    Dim childlinkidnode As clsGEDCOMNode = child.FirstChild
                    If childlinkidnode IsNot Nothing Then
                        If IsNumeric(childlinkidnode.value) Then
                            IDLinkedString = childlinkidnode.value
                            'Replace the _LKID with ID for display within the RTB Text Field
                            SourceNote = SourceNote.Replace("<rec=" & IDLinkedString & ",", "<rec=" & A.AutoTextFunctions.EscapeFunctionString(IDLinked.ToString, True) & ",")
                        End If
                    End If
                End If


                child = child.NextNode
            Loop
        Else
            SourceNote = ""
        End If

    End Sub
    Public Sub GetSourceImages(ByVal sourceID As Long, ByRef ImageIDList As List(Of Long))

        'add the source image ID's to ImageIDList

        Dim sourcenode As clsGEDCOMNode = sources.Item(sourceID)
        If sourcenode Is Nothing Then Exit Sub

        Dim currentnode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(sourcenode, "OBJE", False)
        Do Until currentnode Is Nothing
            ' The list is created only when at least one OBJE link exists. A caller passing
            ' Nothing gets Nothing back for a source without images.
            If ImageIDList Is Nothing Then ImageIDList = New List(Of Long)
            ImageIDList.Add(GetTopLevelID(currentnode.value))
            currentnode = FindKeywordAfterNodeAtSameLevel(currentnode, "OBJE")
        Loop

    End Sub
    Public Sub GetSourceRepositoryCountAndTitles(ByVal sourceID As Long, ByRef RepositoryCount As Integer, ByRef RepositoryTitles As String, ByRef FirstReposID As Long)

        'iterate through all REPO nodes below SOUR
        'for each REPO node calculate the title of the repository (or <No Name> if it has not NAME subnode)
        'count the number of REPO nodes (RepositoryCount)
        'form a string of all names, eg "AMD Library, Brisbane; Aberdeen Grammar School"
        'if the FirstReposID is wanted (currently not used) then the ID of the first REPO node is returned

        RepositoryCount = 0
        RepositoryTitles = ""
        ' A source ID that is not found returns count 0, empty titles and ID -1. Two links give
        ' titles such as "A; B" and a count of 2.
        FirstReposID = -1&

        Dim sourcenode As clsGEDCOMNode = Nothing
        If Not sources.TryGetValue(sourceID, sourcenode) Then
            Exit Sub
        End If

        Dim currentnode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(sourcenode, "REPO", False)
        Do Until currentnode Is Nothing
            If RepositoryCount > 0 Then
                RepositoryTitles = RepositoryTitles + "; "
            Else
                FirstReposID = GetTopLevelID(currentnode.value)
            End If
            RepositoryCount += 1
            ' repositories.Item throws if a REPO link names a repository that is not loaded.
            RepositoryTitles = RepositoryTitles + GetRepositoryName(GetTopLevelID(currentnode.value))
            currentnode = FindKeywordAfterNodeAtSameLevel(currentnode, "REPO")

        Loop


    End Sub
    Public Function GetRepositoryName(ByVal RepositoryID As Long) As String

        ' "<No Name>" is returned when the repository has no NAME subnode.
        GetRepositoryName = "<No Name>"
        Dim repositorynode As clsGEDCOMNode = repositories.Item(RepositoryID)
        Dim repositoryname As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(repositorynode, "NAME", False)

        If repositoryname IsNot Nothing Then
            GetRepositoryName = repositoryname.value
        End If

    End Function
    Public Function GetRepositoryAutoTextValue(ByVal RepositoryID As Long, ByVal Keyword2Value As String) As String

        'This function receives the GEDCOM 5.5 Level 2 keyword values used in autotext/reportingtags/general/repository
        'it returns the first value after the level 2 value as stored as a key/value pair within the record
        GetRepositoryAutoTextValue = ""

        Dim REPONode As clsGEDCOMNode = repositories.Item(RepositoryID) 'REPO
        If REPONode Is Nothing Then Exit Function

        'Next, check to see if there is a return value needed
        Dim KeywordValue As String = ""

        ' An empty request is treated as NAME. Any request not listed returns "". Only the first
        ' matching subnode's own value is returned, so CONT or CONC lines below an ADDR are not
        ' appended.
        Select Case Keyword2Value
            Case "NAME", "" : KeywordValue = "NAME"
            Case "ADDRESS" : KeywordValue = "ADDR"
            Case "TELEPHONE" : KeywordValue = "PHON"
            Case "EMAIL" : KeywordValue = "_EMAIL"
            Case "WEBSITE" : KeywordValue = "_WEB"
            Case "CUSTOMID" : KeywordValue = "REFN"
        End Select

        If KeywordValue <> "" Then
            Dim NameSubNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(REPONode, KeywordValue, False)
            'Manage control and errors
            If NameSubNode IsNot Nothing Then
                GetRepositoryAutoTextValue = NameSubNode.value
            End If
        End If

    End Function
    ''' <summary>
    ''' This returns the first child of the _FIELD node whose value equals FieldName, not the _FIELD
    ''' node itself. It returns Nothing when no such field exists.
    ''' </summary>
    Public Function GetSourceRecordTemplateFieldValue(ByVal SourceID As Long, ByVal FieldName As String) As clsGEDCOMNode

        GetSourceRecordTemplateFieldValue = Nothing

        Dim sourcenode As clsGEDCOMNode = FindNodeByID(SourceID, clsGEDCOMNode.TopLevelNodeTypes.gcSource)
        Dim SourceRecordTemplateFieldValue As clsGEDCOMNode = FindKeywordAndValueUnderNodeAtOneLevelBelow(sourcenode, "_FIELD", FieldName)

        If SourceRecordTemplateFieldValue Is Nothing Then
            Exit Function
        Else
            'the first child node of _FIELD is returned (eg DATE, TIME, WWW etc)
            Return SourceRecordTemplateFieldValue.FirstChild
        End If


    End Function

    Public Function GetSourceTemplateRecord(ByVal SourceTemplateID As Long, ByVal BasicInfoOnly As Boolean, Optional ByVal LinkedASTemplate As clsSourceTemplateAS = Nothing) As clsSourceTemplate

        'get or gather Source Template Information

        GetSourceTemplateRecord = Nothing
        Dim SourceTemplateNode As clsGEDCOMNode = Nothing

        ' An unknown template ID returns Nothing. With BasicInfoOnly set, only NAME, COLL, CATG
        ' and SUBC are read and no fields are added.
        If sourcetemplates.TryGetValue(SourceTemplateID, SourceTemplateNode) Then
            Dim SourceTemplateName As String = ""
            Dim SourceTemplateCollection As String = ""
            Dim SourceTemplateCategory As String = ""
            Dim SourceTemplateSubCategory As String = ""
            Dim sourcetemplatefieldnode As clsGEDCOMNode

            sourcetemplatefieldnode = FindKeywordUnderNodeAtOneLevelBelow(SourceTemplateNode, "NAME", False)
            If sourcetemplatefieldnode IsNot Nothing Then SourceTemplateName = sourcetemplatefieldnode.value
            sourcetemplatefieldnode = FindKeywordUnderNodeAtOneLevelBelow(SourceTemplateNode, "COLL", False)
            If sourcetemplatefieldnode IsNot Nothing Then SourceTemplateCollection = sourcetemplatefieldnode.value
            sourcetemplatefieldnode = FindKeywordUnderNodeAtOneLevelBelow(SourceTemplateNode, "CATG", False)
            If sourcetemplatefieldnode IsNot Nothing Then SourceTemplateCategory = sourcetemplatefieldnode.value
            sourcetemplatefieldnode = FindKeywordUnderNodeAtOneLevelBelow(SourceTemplateNode, "SUBC", False)
            If sourcetemplatefieldnode IsNot Nothing Then SourceTemplateSubCategory = sourcetemplatefieldnode.value

            GetSourceTemplateRecord = New clsSourceTemplate(SourceTemplateID, SourceTemplateName, SourceTemplateCollection, SourceTemplateCategory, SourceTemplateSubCategory)
            GetSourceTemplateRecord.LinkedASTemplate = LinkedASTemplate

            If Not BasicInfoOnly Then

                'Check for FDEF
                Dim SourceTemplateFieldDefinitionNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(SourceTemplateNode, "FDEF", False)

                'Load all data from source template if not only basic info
                'CustomSourceTemplateSubNode is FDEF
                Dim FieldName As String
                Dim FieldCode As String
                Dim FieldType As String
                Dim PromptText As String
                Dim CitationText As String

                Do Until SourceTemplateFieldDefinitionNode Is Nothing

                    FieldName = ""
                    FieldCode = ""
                    FieldType = ""
                    PromptText = ""
                    CitationText = ""

                    sourcetemplatefieldnode = FindKeywordUnderNodeAtOneLevelBelow(SourceTemplateFieldDefinitionNode, "NAME", False)
                    If sourcetemplatefieldnode IsNot Nothing Then FieldName = sourcetemplatefieldnode.value
                    sourcetemplatefieldnode = FindKeywordUnderNodeAtOneLevelBelow(SourceTemplateFieldDefinitionNode, "CODE", False)
                    If sourcetemplatefieldnode IsNot Nothing Then FieldCode = sourcetemplatefieldnode.value
                    sourcetemplatefieldnode = FindKeywordUnderNodeAtOneLevelBelow(SourceTemplateFieldDefinitionNode, "TYPE", False)
                    If sourcetemplatefieldnode IsNot Nothing Then FieldType = sourcetemplatefieldnode.value
                    sourcetemplatefieldnode = FindKeywordUnderNodeAtOneLevelBelow(SourceTemplateFieldDefinitionNode, "PROM", False)
                    If sourcetemplatefieldnode IsNot Nothing Then PromptText = sourcetemplatefieldnode.value
                    sourcetemplatefieldnode = FindKeywordUnderNodeAtOneLevelBelow(SourceTemplateFieldDefinitionNode, "CITN", False)
                    If sourcetemplatefieldnode IsNot Nothing Then CitationText = sourcetemplatefieldnode.value

                    ' A field definition is kept only when both CODE and TYPE are non-empty. NAME,
                    ' PROM and CITN may be blank. Fields are added in file order.
                    If FieldCode <> "" And FieldType <> "" Then
                        GetSourceTemplateRecord.AddField(FieldName, FieldCode, FieldType, PromptText, CitationText)
                    End If

                    SourceTemplateFieldDefinitionNode = FindKeywordAfterNodeAtSameLevel(SourceTemplateFieldDefinitionNode, "FDEF")
                Loop


            End If

        End If


    End Function
    Public Function FindPositionForNewFact(ByRef IndividualOrFamily As clsGEDCOMNode, ByVal NewFactDate As String) As clsGEDCOMNode

        '02-Feb-2021 

        'returns the last fact node below IndividualOrFamily, or nothing if there is none

        Dim insertpositionnode As clsGEDCOMNode = Nothing
        Dim searchnode As clsGEDCOMNode = Nothing

        ' Only direct children are scanned. The last fact node by position wins, whatever its
        ' date.
        If IndividualOrFamily IsNot Nothing Then searchnode = IndividualOrFamily.FirstChild
        Do Until searchnode Is Nothing
            If searchnode.IsFactNode Then
                insertpositionnode = searchnode
            End If
            searchnode = searchnode.NextNode
        Loop

        Return insertpositionnode

    End Function
    Public Function FindPositionForNewAssociation(ByRef IndividualOrFamily As clsGEDCOMNode) As clsGEDCOMNode

        'places new association nodes after last CHAN node OR after the last record
        Dim CHANNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(IndividualOrFamily, "CHAN", False)
        ' IndividualOrFamily must not be Nothing, because LastChild is read from it when no CHAN
        ' exists. Only the first CHAN is considered.
        If CHANNode Is Nothing Then
            Return IndividualOrFamily.LastChild
        Else
            Return CHANNode
        End If

    End Function
    Public Sub GetObjectBasicInformation(ByVal ObjectID As Long, ByRef FilePath As String, ByRef Title As String, ByRef ObjectDate As String)

        'find object and if present return FilePath, Title and Object associated Date
        '    (this information is extracted from SOUR.OBJE object and not from GEDCOM OBJE object)

        Dim objectnode As clsGEDCOMNode = Nothing
        ' Every ByRef output is assigned on every path. A missing object gives three empty strings
        ' after the message.
        If Not objects.TryGetValue(ObjectID, objectnode) Then
            ASMessageBox("Strange error - could not find object with ID " & ObjectID.ToString & ". Please report this error.", "0", CType(16, MessageBoxButtons), MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Title = ""
            FilePath = ""
            ObjectDate = ""
            Exit Sub
        End If

        Dim currentnode As clsGEDCOMNode
        ' From major version 7, TITL sits under FILE. Before that, TITL and _FILE are separate
        ' children of the object. _DATE is read directly under the object in both layouts.
        If _VersionFHMajor >= 7 Then
            currentnode = FindKeywordUnderNodeAtOneLevelBelow(objectnode, "FILE", False)
            If currentnode IsNot Nothing Then
                'extract the filepath and the title
                FilePath = currentnode.value
                currentnode = FindKeywordUnderNodeAtOneLevelBelow(currentnode, "TITL", False)
                If currentnode IsNot Nothing Then
                    Title = currentnode.value
                Else
                    Title = ""
                End If
            Else
                FilePath = ""
                Title = ""
            End If
            currentnode = FindKeywordUnderNodeAtOneLevelBelow(objectnode, "_DATE", False)
            If currentnode IsNot Nothing Then
                ObjectDate = currentnode.value
            Else
                ObjectDate = ""
            End If
            Exit Sub
        End If


        'see if there is a TITL keyword at level 0 - must process title first as FILE will be level 0 for GEDCOM 5.5.1 (now GEDCOM 7.0.11)
        currentnode = FindKeywordUnderNodeAtOneLevelBelow(objectnode, "TITL", False)
        If currentnode IsNot Nothing Then
            Title = currentnode.value
        Else
            Title = ""
        End If
        currentnode = FindKeywordUnderNodeAtOneLevelBelow(objectnode, "_FILE", False)
        If currentnode IsNot Nothing Then
            FilePath = currentnode.value
        Else
            FilePath = ""
        End If
        currentnode = FindKeywordUnderNodeAtOneLevelBelow(objectnode, "_DATE", False)
        If currentnode IsNot Nothing Then
            ObjectDate = currentnode.value
        Else
            ObjectDate = ""
        End If

    End Sub
    Public Function FindObjectByFilePath(ByVal filepath As String) As Long

        'Return the Object ID of an object already loaded which contains the primary directory in filepath
        'This is used to determine whether the user is loading an SS note from the system clipboard that contains
        'an image already associated with this FHWB

        FindObjectByFilePath = -1&
        Dim objectnode As clsGEDCOMNode
        Dim filepathnode As clsGEDCOMNode

        filepath = Trim(LCase(filepath))

        ' The first match in dictionary enumeration order is returned. -1 means no object matched.
        For Each ObjectID As Long In objects.Keys

            objectnode = objects.Item(ObjectID)
            'extract path and filename from the node - if lower case filepath = this, then the filename is found
            If _VersionFHMajor >= 7 Then
                filepathnode = FindKeywordUnderNodeAtOneLevelBelow(objectnode, "FILE", False)
            Else
                filepathnode = FindKeywordUnderNodeAtOneLevelBelow(objectnode, "_FILE", False)
            End If

            If filepathnode IsNot Nothing Then
                ' This is a case-insensitive, trimmed suffix match: a stored path of
                ' "images\a.jpg" matches "c:\data\images\a.jpg". The empty-value test matters
                ' because Right(x, 0) is "" and would otherwise match every path.
                If filepathnode.value <> "" And Trim(LCase(filepathnode.value)) = Right(filepath, Len(Trim(LCase(filepathnode.value)))) Then
                    FindObjectByFilePath = ObjectID
                    Exit For
                End If
            End If
        Next

    End Function
    Private Sub ImageKeywordsReset()
        ImageKeyWords.Clear()
        ImageKeyWords.AddRange({"Picture", "Video", "Audio", "Document"})

    End Sub
    Public Sub AmendNodeChangeDateTime(ByVal ID As Long, ByVal NodeType As clsGEDCOMNode.TopLevelNodeTypes)

        'find the top level node from ID and add change date time
        Dim AmendNode As clsGEDCOMNode = FindNodeByID(ID, NodeType)
        ' An ID that is not found leaves the tree unchanged.
        If AmendNode IsNot Nothing Then AddChangeDateTimeBelow(AmendNode)

    End Sub
    Public Sub AddChangeDateTimeBelow(ByVal SelectedNode As clsGEDCOMNode)

        'AddChangeDateTimeBelow adds a change date and time below the selected node
        'if already present update the CHAN.DATE is updated with the current date and CHAN.DATE.TIME is updated with the current time.

        'Called from AddNoteNode, AddRepositoryNode and AddRepositoryToSource of clsGEDCOMNode and from AmendNodeChangeDateTime above

        Dim ChangeDateNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(SelectedNode, "CHAN", False)
        Dim subnode As clsGEDCOMNode
        Dim subsubnode As clsGEDCOMNode

        ' The structure kept is CHAN > DATE > TIME. Only the first CHAN, DATE and TIME are
        ' updated, and any missing level is created. The date format is day, three-letter month,
        ' four-digit year. The time is 24-hour HH:mm:ss.
        If ChangeDateNode Is Nothing Then
            ChangeDateNode = AddNewNodeBelow(SelectedNode, "CHAN", "", False)
            subnode = AddNewNodeBelow(ChangeDateNode, "DATE", FormatGEDCOMDate(Today(), "d MMM yyyy"), False)
            subsubnode = AddNewNodeBelow(subnode, "TIME", FormatGEDCOMDate(Now(), "HH:mm:ss"), False)

        Else
            subnode = FindKeywordUnderNodeAtOneLevelBelow(ChangeDateNode, "DATE", False)
            If subnode Is Nothing Then
                subnode = AddNewNodeBelow(ChangeDateNode, "DATE", FormatGEDCOMDate(Today(), "d MMM yyyy"), False)
                subsubnode = AddNewNodeBelow(subnode, "TIME", FormatGEDCOMDate(Now(), "HH:mm:ss"), False)
            Else
                subnode.value = FormatGEDCOMDate(Today(), "d MMM yyyy")
                subsubnode = FindKeywordUnderNodeAtOneLevelBelow(subnode, "TIME", False)
                If subsubnode Is Nothing Then
                    subsubnode = AddNewNodeBelow(subnode, "TIME", FormatGEDCOMDate(Now(), "HH:mm:ss"), False)
                Else
                    subsubnode.value = FormatGEDCOMDate(Now(), "HH:mm:ss")
                End If
            End If
        End If

    End Sub
    Public Sub AddChangeDateTimeToTopLevelParentOfNode(ByVal SelectedNode As clsGEDCOMNode)

        ' SelectedNode must not be Nothing and its Parent chain must reach a level 0 node.
        ' Otherwise the loop reads Parent from Nothing.
        Do Until SelectedNode.Level = 0
            SelectedNode = SelectedNode.Parent
        Loop

        AddChangeDateTimeBelow(SelectedNode)

    End Sub
    Public Function AddNoteNode(ByVal NoteText As String, ByVal CitationSourceID As Long, ByVal CitationWhereInSource As String,
                                     ByVal CitationCertaintyAssessment As String, ByVal CitationDate As String,
                                     ByVal RTFsource As Boolean, ByVal SourceTemplateCitationToAdd As clsSourceTemplateAS) As Object

        'this sub adds the NoteText to the tree
        'the new note is added immediately after the lastnote pointer
        'if RTFsource is True, extract the rich text link information and store in values with Richtext

        Dim newnote As clsGEDCOMNode

        Dim notenumber As Integer
        ' The first note gets ID 1. It is placed after the last object, or failing that the last
        ' family, the last individual, or the first node.
        If lastnote Is Nothing Then
            notenumber = 1
            Dim lastrec As clsGEDCOMNode
            If lastobject IsNot Nothing Then
                lastrec = lastobject
            ElseIf lastfamily IsNot Nothing Then
                lastrec = lastfamily
            ElseIf lastindividual IsNot Nothing Then
                lastrec = lastindividual
            Else
                lastrec = First
            End If

            newnote = AddNewNodeAfter(lastrec, "@N1@", "NOTE")
        Else
            ' The new ID is the ID of the last added note plus one, so @N7@ is followed by @N8@.
            ' Numbering relies on lastnote holding the highest note ID.
            notenumber = CInt(GetTopLevelID(lastnote.keyword))
            newnote = AddNewNodeAfter(lastnote, "@N" & Trim(Str(notenumber + 1)) & "@", "NOTE")
        End If

        ' lastnote is moved before any subnodes are added, so the next note is inserted after this
        ' one.
        lastnote = newnote

        'add all the subnodes below newnote - none as yet
        NoteAdd(newnote)

        'if the source is an RTF note, then dissect the individual link rectangle values and store with the usual datatype values
        Dim IndividualRecordLinkIDList As New List(Of String)
        ' NoteText is changed in place, and the list receives one individual ID per link in the
        ' order used for the _LKID numbers below.
        If RTFsource Then

            'NoteText is passed byref and replaces <rec= & NUMERICID & , with <rec= & A.AutoTextFunctions.EscapeFunctionString(UIDforRTF,True) &
            '   <rec=55139C57239A403182A159CE605D9348, in RTFSourceText with <rec=@IXXX@, as the links within the SS GEDCOM are in @IXXX@ form.

            ProcessRichTextLinks(NoteText, IndividualRecordLinkIDList)


        End If

        ' RTrim removes only trailing spaces, not trailing line breaks.
        AddTextNodesBelowAfterReplace(newnote, enumAddTextNodeType.Replace, "", RTrim(NoteText), True, False, False, False)

        If RTFsource Then
            'Create the rich text keyword and its child which is the number of individual links created in the note text
            Dim newrichnode As clsGEDCOMNode = AddNewNodeBelow(newnote, "_TEXT", "1", False)
            Dim addedNode As clsGEDCOMNode = AddNewNodeBelow(newrichnode, "_FMT", "1", False)
            If IndividualRecordLinkIDList.Count > 0 Then
                For i As Integer = 0 To IndividualRecordLinkIDList.Count - 1
                    addedNode = AddNewNodeAfter(addedNode, "_LINK_I", "@I" & IndividualRecordLinkIDList.Item(i) & "@")
                    AddNewNodeBelow(addedNode, "_LKID", CStr(i + 1), False)
                Next
            End If

        End If


        ' The change date is stamped before the citation is added.
        AddChangeDateTimeBelow(newnote)

        AddEventNodeCitation(newnote, CitationSourceID, CitationWhereInSource, CitationCertaintyAssessment, 0, Nothing,
                             CitationDate, "", -1, False, SourceTemplateCitationToAdd)

        Return newnote

    End Function
    Public Function AddRepositoryNode(ByVal Name As String, ByVal Address As String, ByVal Telephone As String,
                                      ByVal Email As String, ByVal Website As String, ByVal Note As String, ByVal CustomID As String, ByRef RepositoryID As Long) As clsGEDCOMNode

        'add REPO record after lastrepository if any, otherwise after lastnote or, if none, after lastfamily or lastobject, lastindividual or after lastrecord.
        'In future editing sessions, it is always added after the lastrepository
        'If CustomID, need to calculate the new repository ID
        'assume that always create a new record if a value for a subnode is not null
        'GEDCOM REFERENCE NODE is used for customer's own reference and it is copied into the Custom ID field in the revisable form
        'Note that for the GEDCOM Import all individual fields not blank are passed


        Dim newrepository As clsGEDCOMNode

        ' The first repository gets ID 1. It is placed after the last note, or failing that the
        ' last family, object, individual, or the first node. This order differs from AddNoteNode.
        If lastrepository Is Nothing Then
            RepositoryID = 1
            Dim lastrecord As clsGEDCOMNode
            If lastnote IsNot Nothing Then
                lastrecord = lastnote
            ElseIf lastfamily IsNot Nothing Then
                lastrecord = lastfamily
            ElseIf lastobject IsNot Nothing Then
                lastrecord = lastobject
            ElseIf lastindividual IsNot Nothing Then
                lastrecord = lastindividual
            Else
                lastrecord = First
            End If
            newrepository = AddNewNodeAfter(lastrecord, "@R1@", "REPO")
        Else
            ' For example, a last repository of @R3@ gives RepositoryID 4 and the keyword "@R4@".
            ' The caller receives the new ID through the ByRef parameter.
            RepositoryID = GetTopLevelID(lastrepository.keyword) + 1
            newrepository = AddNewNodeAfter(lastrepository, "@R" & RepositoryID.ToString.Trim & "@", "REPO")
        End If

        lastrepository = newrepository

        'add all the subnodes below newrepository
        RepositoryAdd(newrepository)

        'add name if present
        If Name.Trim <> "" Then
            AddNewNodeBelow(newrepository, "NAME", Name.Trim, False)
        End If

        'add address if present
        If Address.Trim <> "" Then
            ' Address and Note go through the text-node routine, which may split them into
            ' continuation lines. The other fields are single nodes.
            AddTextNodesBelowAfterReplace(newrepository, enumAddTextNodeType.Below, "ADDR", Address.Trim, False, False, False, False)
        End If

        'add phone if present
        If Telephone.Trim <> "" Then
            AddNewNodeBelow(newrepository, "PHON", Telephone.Trim, False)
        End If

        'add email if present
        If Email.Trim <> "" Then
            AddNewNodeBelow(newrepository, "_EMAIL", Email.Trim, False)
        End If

        'add Website if present
        If Website.Trim <> "" Then
            AddNewNodeBelow(newrepository, "_WEB", Website.Trim, False)
        End If

        'add note if present
        If Note.Trim <> "" Then
            AddTextNodesBelowAfterReplace(newrepository, enumAddTextNodeType.Below, "NOTE", Note.Trim, False, False, False, False)
        End If


        'If CustomID present
        If CustomID.Trim <> "" Then
            AddNewNodeBelow(newrepository, "REFN", CustomID.Trim, False)
        End If

        'add Change Date and Time
        AddChangeDateTimeBelow(newrepository)

        Return newrepository

    End Function

    Public Sub AddRepositoryToSource(ByVal SourceID As Long, ByVal RepositoryID As Long)

        ' sources.Item throws if SourceID is not loaded.
        Dim sourcenode As clsGEDCOMNode = sources.Item(SourceID)
        AddNewNodeBelow(sourcenode, "REPO", "@R" & RepositoryID.ToString.Trim & "@", True)
        AddChangeDateTimeBelow(sourcenode)

    End Sub
    Public Sub DeleteRepositoryFromSource(ByVal SourceID As Long, ByVal RepositoryID As Long)

        'deletes the repository id link under the source id node

        Dim sourcenode As clsGEDCOMNode = sources.Item(SourceID)
        ' Only the first matching link is removed. The change date is stamped even when no link
        ' matched.
        Dim repositorynode As clsGEDCOMNode = FindKeywordAndValueUnderNodeAtOneLevelBelow(sourcenode, "REPO", "@R" & RepositoryID.ToString.Trim & "@")
        If repositorynode IsNot Nothing Then DeleteNode(repositorynode, False)
        AddChangeDateTimeBelow(sourcenode)

    End Sub
    Public Sub RemoveAllRepositoriesFromSource(ByVal SourceID As Long)

        'deletes the repositories listed under the source node with ID SourceID

        Dim sourcenode As clsGEDCOMNode = sources.Item(SourceID)
        Dim repositorynode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(sourcenode, "REPO", False)
        Do Until repositorynode Is Nothing
            DeleteNode(repositorynode, False)
            ' The search restarts from the source after each deletion, so the loop never reads
            ' sibling links from a node that has already been deleted. The loop ends when no REPO
            ' child remains.
            repositorynode = FindKeywordUnderNodeAtOneLevelBelow(sourcenode, "REPO", False)
        Loop
        AddChangeDateTimeBelow(sourcenode)

    End Sub

    Public Sub AddNoteLinkToIndividual(ByVal IndividualID As Long, ByVal NoteID As Long)

        Dim individualnode As clsGEDCOMNode = Nothing
        individuals.TryGetValue(IndividualID, individualnode)
        AddNewNodeBelow(individualnode, "NOTE", "@N" & NoteID.ToString.Trim & "@", True)
        AddChangeDateTimeBelow(individualnode)

    End Sub
    Public Sub AddNoteLinkToEvent(ByRef EventNode As clsGEDCOMNode, ByVal NoteID As Long)

        ' Unlike AddNoteLinkToIndividual, this does not stamp a change date.
        AddNewNodeBelow(EventNode, "NOTE", "@N" & NoteID.ToString.Trim & "@", True)

    End Sub
    Public Sub AddTemplatedSourcesTitleOption(ByVal SourceID As Long, ByVal TemplatedSourcesTitleOption As Integer)

        'add option for templated sources title generation (_AUTO)
        Dim sourcenode As clsGEDCOMNode = Nothing
        If sources.TryGetValue(SourceID, sourcenode) Then
            Dim subnode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(sourcenode, "TITL", False)
            ' An existing _AUTO value is left unchanged. Only a missing one is added.
            Dim subsubnode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(subnode, "_AUTO", False)
            If subsubnode Is Nothing Then
                AddNewNodeBelow(subnode, "_AUTO", TemplatedSourcesTitleOption.ToString(), False)
            End If
        End If

    End Sub

End Class
