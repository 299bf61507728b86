' A user control that lets the user pick a record type and then one listed source, or all of them,
' from a combo box filled from the sources collection. The list is narrowed by filter strings
' stored in the options, by plain-text, generic and hyperlink checkboxes, and by three free-text
' filter rows. Changing the type, a checkbox or the filter button calls AddSourcesToComboBox,
' which rebuilds the list, marks the cached individual list stale and raises Updated; a change of
' selection does the same without rebuilding. Query members read the selected source's citations
' and keep only those attached to facts whose GEDCOM tag GetKeyFacts lists for the current record
' type. The Resize handler applies the expanded or concise layout, and ViewChanged announces it.
Option Explicit On
Public Class ASSourcePicker
    Public Event Updated()

    Public Event ViewChanged() 'Changed between Expanded and concise
    ''' <summary>
    ''' The three lists are index-aligned: entry f of each holds the text box, the whole-word
    ''' checkbox and the contain/exclude combo of filter row f. They start empty and are filled by
    ''' FillFilterLists on the first AddSourcesToComboBox call.
    ''' </summary>
    Private Filtertxt As List(Of Windows.Forms.TextBox) = New List(Of Windows.Forms.TextBox)
    Private Filterchk As List(Of Windows.Forms.CheckBox) = New List(Of Windows.Forms.CheckBox)
    Private Filterddl As List(Of Windows.Forms.ComboBox) = New List(Of Windows.Forms.ComboBox)

    ''' <summary>
    ''' Cache flag for GetSourceindividuals. AddSourcesToComboBox and a change of selected source
    ''' set it False, so the next read rebuilds IndividualReturnList.
    ''' </summary>
    Private IndividualListUpToDate As Boolean = False
    ''' <summary>
    ''' The same list instance is handed to every caller, and it is cleared and refilled in place on
    ''' the next rebuild.
    ''' </summary>
    Private IndividualReturnList As List(Of Long) = New List(Of Long)

    Private _ExpandedView As Boolean = True 'This is the default view state when the control loads
    Private _ShowPlainTextOption As Boolean = True
    Private _ShowGenericSourceOption As Boolean = True
    Private _ShowAllSourcesOption As Boolean = True

    ''' <summary>
    ''' One individual linked to the selected source: the record ID plus the display name and the
    ''' age text taken from the cited fact, as filled in by GetIndividualFactsForSource.
    ''' </summary>
    Public Class clsIndividualFact
        Public ID As Long
        Public Name As String = ""
        Public Age As String = ""

        Public Sub New(_ID As Long)
            ID = _ID
        End Sub

    End Class

    ''' <summary>
    ''' Hiding this option also hides the hyperlinks checkbox. AddSourcesToComboBox applies the
    ''' plain-text exclusion only while this is True, so hiding it turns that exclusion off even if
    ''' the box stays checked.
    ''' </summary>
    Public Property ShowPlainTextOption() As Boolean
        Get
            Return _ShowPlainTextOption
        End Get
        Set(value As Boolean)
            chkPlainText.Visible = value
            _ShowPlainTextOption = value
            chkHyperlinks.Visible = value
        End Set
    End Property

    Public Property ShowGenericSourceOption() As Boolean
        Get
            Return _ShowGenericSourceOption
        End Get
        Set(value As Boolean)
            chkGenericSources.Visible = value
            _ShowGenericSourceOption = value
        End Set
    End Property

    ''' <summary>
    ''' No separate field is kept; the enabled state of the record-type combo is the stored value.
    ''' </summary>
    Public Property AllowSourceTypeChange() As Boolean
        Get
            Return ddlSourceType.Enabled
        End Get
        Set(value As Boolean)
            ddlSourceType.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Only the toggle button's visibility changes, so ExpandedView can still be set from code
    ''' while the button is hidden.
    ''' </summary>
    Public Property AllowExpandContract() As Boolean
        Get
            Return cmdToggleView.Visible
        End Get
        Set(value As Boolean)
            cmdToggleView.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' The Resize layout runs first so heights are settled before the arrow glyph changes and
    ''' ViewChanged lets the host lay itself out again.
    ''' </summary>
    Public Property ExpandedView() As Boolean
        Get
            Return _ExpandedView
        End Get
        Set(value As Boolean)
            _ExpandedView = value
            ASSourcePicker_Resize(Nothing, Nothing)
            ManageExpandContractView()
        End Set
    End Property

    ''' <summary>
    ''' Outside the designer the list is rebuilt at once so the "All Sources..." entry appears or
    ''' disappears. A record type of "00", a type value of zero, skips the rebuild.
    ''' </summary>
    Public Property ShowAllSourcesOption() As Boolean
        Get
            Return _ShowAllSourcesOption
        End Get
        Set(value As Boolean)
            _ShowAllSourcesOption = value
            If Not Me.DesignMode Then
                If Not SelectedRecordType = "00" Then _
                    AddSourcesToComboBox(ddlSources, GL, SelectedRecordType)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Gives -2 when the "All Sources..." entry is selected, otherwise the source ID stored in the
    ''' item.
    ''' </summary>
    Public ReadOnly Property SelectedSourceID As Long
        Get
            If ddlSources.SelectedItem Is Nothing Then
                'The list is empty
                Return -1
            Else
                Return DirectCast(ddlSources.SelectedItem, ModListboxFunctions.strucListbox).Value
            End If
        End Get
    End Property

    ''' <summary>
    ''' Answers from the cache while it is valid; otherwise the IDs are recomputed from the key
    ''' facts of the current record type. For the -2 entry each listed source appends to the same
    ''' list, and GetIndividualIDForSource skips IDs already present.
    ''' </summary>
    Public ReadOnly Property GetSourceindividuals() As List(Of Long)
        Get
            If IndividualListUpToDate Then
                Return IndividualReturnList
            End If

            Dim Facts As List(Of String) = GetKeyFacts
            IndividualReturnList.Clear()

            'Create list of individuals associated with the sources
            Dim strucListboxItem As strucListbox
            ' At least one item is required. The -2 entry is skipped, so "All Sources..." gives
            ' the union over every listed source, with no duplicates.
            If ddlSources.Items.Count > 0 And ddlSources.SelectedItem IsNot Nothing Then
                strucListboxItem = DirectCast(ddlSources.SelectedItem, strucListbox)
                If strucListboxItem.Value = -2 Then
                    'Then the Selection is All Sources and ddlSources.SelectedIndex <> 0
                    'We now find the Individuals for each source
                    For Each Listitem As Object In ddlSources.Items
                        Dim strucListboxItemSource As strucListbox = DirectCast(Listitem, strucListbox)
                        If Not strucListboxItemSource.Value = -2 Then GetIndividualIDForSource(strucListboxItemSource.Value, Facts, IndividualReturnList)
                    Next
                Else
                    GetIndividualIDForSource(strucListboxItem.Value, Facts, IndividualReturnList)
                End If
            End If

            ' The cache is marked valid even when the list is empty, for example with no
            ' selection, so an empty answer is also reused until invalidated.
            IndividualListUpToDate = True

            Return IndividualReturnList
        End Get
    End Property

    ''' <summary>
    ''' Up arrow while expanded, down arrow while concise.
    ''' </summary>
    Private Sub ManageExpandContractView()
        If ExpandedView Then
            cmdToggleView.Text = "˄"
        Else
            cmdToggleView.Text = "˅"
        End If
        RaiseEvent ViewChanged()
    End Sub

    ''' <summary>
    ''' When GetNextSource is True the current index is reapplied after the rebuild, so that
    ''' position may now hold a different source. An index beyond the new list, such as 5 with 4
    ''' items, leaves the selection AddSourcesToComboBox made.
    ''' </summary>
    Public Sub SourceUpdated(GetNextSource As Boolean)
        Dim index As Integer = -1
        If GetNextSource Then index = ddlSources.SelectedIndex
        AddSourcesToComboBox(ddlSources, GL, SelectedRecordType)
        If index > -1 And index <= ddlSources.Items.Count - 1 Then ddlSources.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Unlike GetSourceindividuals this neither caches nor expands the "All Sources..." entry: for
    ''' -2 or no selection it returns an empty list.
    ''' </summary>
    Public Function GetSourceIndividualDetails() As List(Of clsIndividualFact)
        Dim returnlist As List(Of clsIndividualFact) = New List(Of clsIndividualFact)

        Dim Facts As List(Of String) = GetKeyFacts

        'Create list of individuals associated with the sources
        If ddlSources.Items.Count > 0 And ddlSources.SelectedItem IsNot Nothing Then
            Dim ds As strucListbox = DirectCast(ddlSources.SelectedItem, strucListbox)
            If Not ds.Value = -2 Then GetIndividualFactsForSource(ds.Value, Facts, returnlist)
        End If

        Return returnlist
    End Function

    ''' <summary>
    ''' Case-insensitive substring test against the selected source's title and its plain text. The
    ''' -2 entry and no selection give False, and an empty Searchstr matches any real source.
    ''' </summary>
    Public Function SourceTitleContains(Searchstr As String) As Boolean
        SourceTitleContains = False
        If ddlSources.SelectedItem IsNot Nothing Then
            Dim SourceID As Long = DirectCast(ddlSources.SelectedItem, strucListbox).Value
            If SourceID >= 0 Then
                Dim Stitle As String = ""
                Dim Stype As String = ""
                Dim CalendarisationType As Boolean = False
                Dim PlainText As String = ""
                GL.GetSourceTitleAndType(SourceID, Stitle, Stype, PlainText, CalendarisationType)
                If Stitle.ToLower.Contains(Searchstr.ToLower) OrElse PlainText.ToLower.Contains(Searchstr.ToLower) Then _
                            SourceTitleContains = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Each citation of the source points at a node whose parent is the cited fact; only fact nodes
    ''' whose tag is in Facts count. A MARR fact on a top-level family record yields both parents,
    ''' skipping an ID of -1, and a key fact on a top-level individual yields that individual. A
    ''' person already in the list keeps the first entry found.
    ''' </summary>
    Private Sub GetIndividualFactsForSource(SourceID As Long,
                                            ByRef Facts As List(Of String),
                                            ByRef IndividualFactReturnList As List(Of clsIndividualFact))
        Dim Node As clsGEDCOMNode
        Dim ID1 As Long, ID2 As Long

        For Each citation As clsGEDCOMTree.EditSourceCitation In GL.ReturnCitationsForSource(SourceID)
            Node = citation.CitationPointer.Parent
            For Each Factstring As String In Facts
                If Node.IsFactNode And Factstring = Node.keyword Then
                    If Node.Parent.Level = 0 And Factstring = "MARR" And Node.Parent.nodetype = clsGEDCOMNode.TopLevelNodeTypes.gcFamily Then
                        GL.ReturnFamilyParents(GL.GetTopLevelIDFromNode(Node.Parent), ID1, ID2)
                        If ID1 <> -1 AndAlso Not IndividualFactListContains(ID1, IndividualFactReturnList) Then
                            Dim thisFact As clsIndividualFact = New clsIndividualFact(ID1)
                            thisFact.Name = GL.NameForenamesSurname(thisFact.ID, False, "")

                            ' Both parents are given the Age from the same marriage fact's
                            ' details.
                            thisFact.Age = GL.ReturnFactDetails(Node).Age
                            IndividualFactReturnList.Add(thisFact)
                        End If
                        If ID2 <> -1 AndAlso Not IndividualFactListContains(ID2, IndividualFactReturnList) Then
                            Dim thisFact As clsIndividualFact = New clsIndividualFact(ID2)
                            thisFact.Name = GL.NameForenamesSurname(thisFact.ID, False, "")

                            thisFact.Age = GL.ReturnFactDetails(Node).Age
                            IndividualFactReturnList.Add(thisFact)
                        End If
                    ElseIf Node.Parent.Level = 0 And Node.Parent.nodetype = clsGEDCOMNode.TopLevelNodeTypes.gcIndividual AndAlso Not IndividualFactListContains(GL.GetTopLevelIDFromNode(Node.Parent), IndividualFactReturnList) Then
                        Dim thisFact As clsIndividualFact = New clsIndividualFact(GL.GetTopLevelIDFromNode(Node.Parent))
                        thisFact.Name = GL.NameForenamesSurname(thisFact.ID, False, "")
                        thisFact.Age = GL.ReturnFactDetails(Node).Age
                        IndividualFactReturnList.Add(thisFact)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Linear scan by ID, used to keep one entry per individual.
    ''' </summary>
    Private Function IndividualFactListContains(ID As Long, ByRef IndividualFactReturnList As List(Of clsIndividualFact))
        For Each IFact As clsIndividualFact In IndividualFactReturnList
            If IFact.ID = ID Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same traversal as GetIndividualFactsForSource but collecting IDs only. It appends to the
    ''' caller's list without clearing it, so several sources can be merged into one list.
    ''' </summary>
    Private Sub GetIndividualIDForSource(SourceID As Long,
                                         ByRef Facts As List(Of String),
                                         ByRef IndividualReturnList As List(Of Long))
        Dim Node As clsGEDCOMNode
        Dim ID1 As Long, ID2 As Long

        For Each citation As clsGEDCOMTree.EditSourceCitation In GL.ReturnCitationsForSource(SourceID)
            Node = citation.CitationPointer.Parent
            For Each Factstring As String In Facts
                If Node.IsFactNode And Factstring = Node.keyword Then
                    ' Node now refers to the record that owns the fact, so the level and type
                    ' tests below look at that record.
                    Node = Node.Parent
                    If Node.Level = 0 And Factstring = "MARR" And Node.nodetype = clsGEDCOMNode.TopLevelNodeTypes.gcFamily Then
                        GL.ReturnFamilyParents(GL.GetTopLevelIDFromNode(Node), ID1, ID2)
                        If ID1 <> -1 AndAlso Not IndividualReturnList.Contains(ID1) Then
                            IndividualReturnList.Add(ID1)
                        End If
                        If ID2 <> -1 AndAlso Not IndividualReturnList.Contains(ID2) Then
                            IndividualReturnList.Add(ID2)
                        End If
                    ElseIf Node.Level = 0 And Node.nodetype = clsGEDCOMNode.TopLevelNodeTypes.gcIndividual AndAlso Not IndividualReturnList.Contains(GL.GetTopLevelIDFromNode(Node)) Then
                        IndividualReturnList.Add(GL.GetTopLevelIDFromNode(Node))
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Citations are visited in the order ReturnCitationsForSource gives them, and Facts in
    ''' GetKeyFacts order, so for a census "CENS" is tried before "RESI" on each citation. For -2,
    ''' no selection or no matching fact the result stays Nothing.
    ''' </summary>
    Public Function GetKeyEventData() As clsGEDCOMTree.Factstruc
        'Returns the key date and place information for the first fact in the source
        'which has a matching key fact listed for the source type
        'The principle is that, if the source contains two births, the birth will have been entered for
        'the main child in the source, while other children will have been entered for other records.

        GetKeyEventData = Nothing
        Dim GEDCOMInfo As clsGEDCOMTree.Factstruc

        Dim Facts As List(Of String) = GetKeyFacts

        'Find Event data for the first fact in the source which matches a fact in the key facts
        If ddlSources.SelectedItem IsNot Nothing Then
            Dim ds As strucListbox = DirectCast(ddlSources.SelectedItem, strucListbox)
            If Not ds.Value = -2 Then
                For Each citation As clsGEDCOMTree.EditSourceCitation In GL.ReturnCitationsForSource(ds.Value)
                    Dim Node As clsGEDCOMNode = citation.CitationPointer.Parent
                    For Each Factstring As String In Facts
                        If Node.IsFactNode And Factstring = Node.keyword Then
                            GEDCOMInfo = GL.ReturnFactDetails(Node)
                            Return GEDCOMInfo
                        End If
                    Next
                Next
            End If
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Three fallbacks in turn: the first citation with a non-blank WhereInSource, then the
    ''' source's publication information, then a word scanned from the title and, failing that, from
    ''' the plain text. Returns "" when all fail, or for -2 or no selection.
    ''' </summary>
    Public Function FindReferenceID() As String
        'This searches for an identifier, as might be used in a scientific system of
        'numbering items in a stack. It is not foolproof, although any source with a 
        'Record Identifier subfield should, in principle, have an entry in the sourcecitations table

        'First search the source citations for a standard citation attached to something
        FindReferenceID = ""
        Dim Facts As List(Of String) = GetKeyFacts

        If ddlSources.SelectedItem IsNot Nothing Then
            Dim ds As ModListboxFunctions.strucListbox = CType(ddlSources.SelectedItem, ModListboxFunctions.strucListbox)
            If Not ds.Value = -2 Then
                'The record identifier field is one which is not shared with any other source. 
                ' It is, therfore, possible to search through the source citations to see if one has a non-blank record identifier value
                For Each citation As clsGEDCOMTree.EditSourceCitation In GL.ReturnCitationsForSource(ds.Value)
                    ' The citation's value is returned untrimmed; only the blank test uses Trim.
                    If Not citation.WhereInSource.Trim = "" Then
                        FindReferenceID = citation.WhereInSource
                        Exit For
                    End If
                Next


                'Now: If the reference has not been found it may be in the Source's Publication Information
                'Otherwise search for the value in the Source Title and then in its plain text
                If FindReferenceID = "" Then
                    ' Publication information is taken as-is whenever it is non-empty.
                    FindReferenceID = GL.GetSourcePublicationInformation(ds.Value)
                    If FindReferenceID = "" Then
                        Dim Stitle As String = ""
                        Dim Stype As String = ""
                        Dim CalendarisationType As Boolean = False
                        Dim PlainText As String = ""
                        GL.GetSourceTitleAndType(ds.Value, Stitle, Stype, PlainText, CalendarisationType)

                        Dim st As String = Stitle.Trim
                        ' Pass 1 scans the title and pass 2 the plain text; a title of four
                        ' characters or fewer goes straight to the plain text.
                        For i = 1 To 2
                            If st.Length > 4 Then
                                ' Split with no arguments breaks on whitespace.
                                Dim words As String() = st.Split
                                For Each w As String In words
                                    Dim IsNumber As Boolean = False
                                    Dim IsText As Boolean = False
                                    ' A word qualifies when it is longer than four characters and
                                    ' holds a digit plus some character other than ()[]<>.
                                    ' "RG11/1234" qualifies, "1881" is too short, and "(1881)" has
                                    ' only digits and brackets so it fails.
                                    If w.Length > 4 Then
                                        'System is that it contains at least one digit and never contains any of (){}. 
                                        For Each c In w
                                            If IsNumeric(c) Then
                                                IsNumber = True
                                            ElseIf c <> "(" And c <> ")" And c <> "[" And c <> "]" And c <> "<" And c <> ">" Then
                                                IsText = True
                                            End If
                                            If IsNumber And IsText Then
                                                FindReferenceID = w
                                                ' This leaves only the character loop; later words
                                                ' are still tested, and a later qualifying word
                                                ' replaces this one.
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Next
                                If FindReferenceID <> "" Then
                                    Exit For
                                Else
                                    st = PlainText.Trim
                                End If
                            Else
                                st = PlainText.Trim
                            End If
                        Next

                    End If
                End If


            End If
        End If
    End Function

    ''' <summary>
    ''' Maps the two-digit record type to GEDCOM fact tags; for example "08" gives DEAT, BURI and
    ''' CREM. Any other code gives an empty list, so the citation-based lookups then find nothing.
    ''' </summary>
    Public ReadOnly Property GetKeyFacts() As List(Of String)
        Get
            GetKeyFacts = New List(Of String)
            Select Case SelectedRecordType
                Case "01"   'Census
                    GetKeyFacts.Add("CENS")
                    GetKeyFacts.Add("RESI")
                Case "02"   'Baptism
                    GetKeyFacts.Add("BAPM")
                    GetKeyFacts.Add("CHR")
                Case "06"   'Birth
                    GetKeyFacts.Add("BIRT")
                Case "03"   'Marriage
                    GetKeyFacts.Add("MARR")
                Case "05"   'Burials
                    GetKeyFacts.Add("BURI")
                    GetKeyFacts.Add("CREM")
                Case "04"   'Deaths
                    GetKeyFacts.Add("DEAT")
                Case "08"   'Memorials
                    GetKeyFacts.Add("DEAT")
                    GetKeyFacts.Add("BURI")
                    GetKeyFacts.Add("CREM")
                Case "07"   'Wills & Probate
                    GetKeyFacts.Add("WILL")
                    GetKeyFacts.Add("PROB")
                Case Else
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter formats the selected item's numeric value with two digits, so 3 becomes "03",
    ''' matching GetKeyFacts' cases. The setter compares CInt of the text, so "3" and "03" pick the
    ''' same item; an unmatched code falls back to the first item, and an empty combo is left alone.
    ''' </summary>
    Public Property SelectedRecordType() As String
        Get
            Dim strucListboxItem = CType(ddlSourceType.SelectedItem, strucListbox)
            Return strucListboxItem.Value.ToString("00")
        End Get
        Set(value As String)

            If ddlSourceType.Items.Count > 0 Then
                Dim found As Boolean = False
                For Each lBoxitem As Object In ddlSourceType.Items
                    Dim lbi As strucListbox = CType(lBoxitem, strucListbox)
                    If lbi.Value = CInt(value) Then
                        ddlSourceType.SelectedItem = lbi
                        found = True
                        Exit For
                    End If
                Next
                If found = False Then ddlSourceType.SelectedIndex = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Filter combos start at index 0, the "must contain" mode. Selecting a type inside
    ''' DisplaySourceTypes fires ddlSourceType_SelectedIndexChanged, which fills the source list.
    ''' </summary>
    Private Sub ASSourcePicker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            ddlFilter1.SelectedIndex = 0
            ddlFilter2.SelectedIndex = 0
            ddlFilter3.SelectedIndex = 0

            DisplaySourceTypes()
        End If
    End Sub

    Private Sub FillFilterLists()
        Filtertxt.Clear()
        Filtertxt.Add(txtFilter1)
        Filtertxt.Add(txtFilter2)
        Filtertxt.Add(txtFilter3)
        Filterchk.Clear()
        Filterchk.Add(chkFilter1)
        Filterchk.Add(chkFilter2)
        Filterchk.Add(chkFilter3)
        Filterddl.Clear()
        Filterddl.Add(ddlFilter1)
        Filterddl.Add(ddlFilter2)
        Filterddl.Add(ddlFilter3)
    End Sub

    ''' <summary>
    ''' Items are ordered by label, so their codes are out of sequence. The item matching
    ''' CurrentEntryType is selected, with Baptism, the first item, as fallback.
    ''' </summary>
    Private Sub DisplaySourceTypes()
        Dim strucListboxItem As strucListbox
        ddlSourceType.Items.Clear()
        strucListboxItem.Data = "Baptism"
        strucListboxItem.Value = "02"
        ddlSourceType.Items.Add(strucListboxItem)
        strucListboxItem.Data = "Birth"
        strucListboxItem.Value = "06"
        ddlSourceType.Items.Add(strucListboxItem)
        strucListboxItem.Data = "Burial"
        strucListboxItem.Value = "05"
        ddlSourceType.Items.Add(strucListboxItem)
        strucListboxItem.Data = "Census"
        strucListboxItem.Value = "01"
        ddlSourceType.Items.Add(strucListboxItem)
        strucListboxItem.Data = "Death"
        strucListboxItem.Value = "04"
        ddlSourceType.Items.Add(strucListboxItem)
        strucListboxItem.Data = "Marriage"                      '6.0.2
        strucListboxItem.Value = "03"
        ddlSourceType.Items.Add(strucListboxItem)
        strucListboxItem.Data = "M. I."                     '6.0.3
        strucListboxItem.Value = "08"
        ddlSourceType.Items.Add(strucListboxItem)
        strucListboxItem.Data = "Will/Probate"
        strucListboxItem.Value = "07"
        ddlSourceType.Items.Add(strucListboxItem)

        'Now we must set to the open record's record type
        For Each lBoxitem As Object In ddlSourceType.Items
            Dim listitem As strucListbox = CType(lBoxitem, strucListbox)
            If listitem.Value = CurrentEntryType Then
                ddlSourceType.SelectedItem = listitem
                Exit For
            End If
        Next
        If ddlSourceType.SelectedItem Is Nothing Then ddlSourceType.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Rebuilds ComBox from every source in GT. A source is first dropped by the plain-text or
    ''' generic checkboxes, then must pass the stored filters, the hyperlink check and every filter
    ''' row. Survivors show their title, or their plain text tagged " [Short Title]" when the title
    ''' is empty.
    ''' </summary>
    Public Sub AddSourcesToComboBox(ComBox As Windows.Forms.ComboBox, ByRef GT As clsGEDCOMTree, CurrentEntryType As String)
        Dim Stitle As String = ""
        Dim Stype As String = ""
        Dim CalanderType As Boolean = False
        Dim IsPlainText As Boolean = False
        Dim PrimarySource As Boolean = False
        Dim GenericSource As Boolean = False
        Dim PlainText As String = ""
        Dim strucListboxItem As New strucListbox
        Dim Ok As Boolean
        If Filtertxt.Count = 0 Then FillFilterLists()

        ComBox.Items.Clear()
        ComBox.Sorted = True

        ' Stored filters for this record type, each a type and a value.
        Dim Filters As List(Of clsOptions.strucSplitStringTypeAndValue) = Opt.GetSplitStringTypeAndValue("SourceFilter", CurrentEntryType)

        For Each SourceID As Long In GT.sources.Keys
            GT.GetSourceTitleAndType(SourceID, Stitle, Stype, PlainText, CalanderType, PrimarySource, IsPlainText, GenericSource)
            ' With the plain-text box shown and checked, both plain-text sources and non-primary
            ' sources are excluded.
            If ShowPlainTextOption And chkPlainText.Checked And (IsPlainText Or Not PrimarySource) Then
                GoTo ExitThisLoop
            End If
            If ShowGenericSourceOption And chkGenericSources.Checked And GenericSource Then
                GoTo ExitThisLoop
            End If

            '6.0.5.  Turning off processing of filter strings
            If chkSourceFilter.Checked = False Or Filters.Count = 0 Then
                OK = True
            Else
                OK = False
                'Run through each filter string
                For Each Filter As clsOptions.strucSplitStringTypeAndValue In Filters
                    Select Case Filter.type
                        Case "TEXT"
                            'If the string is present in the title we can add now
                            If InStr(Stitle.ToUpper, Filter.value.ToUpper) > 0 OrElse
                                        InStr(PlainText.ToUpper, Filter.value.ToUpper) > 0 Then OK = True

                        Case "TYPE"
                            'If the string is present in the type we can add now
                            If Stype.ToUpper = Filter.value.ToUpper Then OK = True
                    End Select
                Next

            End If

            ' With hyperlinks checked and plain text unchecked, only plain-text sources whose text
            ' holds no hyperlinked individuals survive.
            If OK And chkPlainText.Checked = False And chkHyperlinks.Checked Then
                '6.0.5. Finally, check if the source text includes hyperlinked individuals
                If IsPlainText Then
                    If GT.SourceTextContainsHyperLinkedIndividuals(SourceID) Then
                        OK = False
                    End If
                Else
                    OK = False
                End If
            End If

            ' Row f applies only when its text is non-blank. Combo index 0 drops a source that
            ' lacks the text, index 1 drops one that has it, and the checkbox makes the test
            ' whole-word. The first failing row ends the check.
            If OK Then
                'We add if and only if none of the filters are stopping it
                For f As Integer = 0 To 2
                    If Not Filtertxt(f).Text = "" Then
                        'Searching through three search strings. If they are not blank compare them
                        If InStr(Stitle.ToUpper, Filtertxt(f).Text.ToUpper) > 0 OrElse InStr(PlainText.ToUpper, Filtertxt(f).Text.ToUpper) > 0 Then
                            If Filterchk(f).Checked Then
                                'Whole-word version: This means either spaces or a string-end (^ or $) on either side of the string
                                If IsAlphaNum(Filtertxt(f).Text) Then
                                    Dim Part1 As String = " "
                                    Dim Part2 As String = " "
                                    For Each c As Char In Stitle.ToUpper
                                        If IsAlphaNum(c) Then
                                            Part1 &= c
                                        Else
                                            Part1 &= " "
                                        End If
                                    Next
                                    Part1 &= " "
                                    For Each c As Char In PlainText.ToUpper
                                        If IsAlphaNum(c) Then
                                            Part2 &= c
                                        Else
                                            Part2 &= " "
                                        End If
                                    Next
                                    Part2 &= " "
                                    If InStr(Part1, " " & Filtertxt(f).Text.ToUpper & " ") <= 0 AndAlso InStr(Part2, " " & Filtertxt(f).Text.ToUpper & " ") <= 0 Then
                                        '2nd part where whole word does not match
                                        If Filterddl(f).SelectedIndex = 0 Then
                                            'Contains string as whole word
                                            OK = False
                                            Exit For
                                        Else
                                            'Does not contain string as whole word.
                                            'If OK True, then it passes the filter
                                        End If
                                    ElseIf Filterddl(f).SelectedIndex = 1 Then
                                        'Has passed the part-word filter.
                                        OK = False
                                        Exit For
                                    End If
                                Else
                                    ' Filter text with other characters is matched only as a
                                    ' space-delimited run, with each string's ends counting as
                                    ' spaces.
                                    Dim Part1 As String = " " & Stitle.ToUpper & " "
                                    Dim Part2 As String = " " & PlainText.ToUpper & " "
                                    If InStr(Part1, " " & Filtertxt(f).Text.ToUpper & " ") <= 0 AndAlso InStr(Part2, " " & Filtertxt(f).Text.ToUpper & " ") <= 0 Then
                                        '2nd part where whole word does not match
                                        If Filterddl(f).SelectedIndex = 0 Then
                                            OK = False
                                            Exit For
                                        Else
                                            'If OK True, then it passes the filter
                                        End If
                                    ElseIf Filterddl(f).SelectedIndex = 1 Then
                                        OK = False
                                        Exit For
                                    End If
                                End If
                            ElseIf Filterddl(f).SelectedIndex = 1 Then
                                OK = False
                                Exit For
                            End If
                        ElseIf Filterddl(f).SelectedIndex = 0 Then
                            OK = False
                            Exit For
                        End If
                        'so if not present =option =0, discard; if present but should not be present=option=1 discard; if present and should be present keep
                    End If
                Next
            End If

            If OK Then
                If Stitle = "" And PlainText <> "" Then
                    strucListboxItem.Data = PlainText & " [Short Title]"
                Else
                    strucListboxItem.Data = Stitle
                End If
                strucListboxItem.Value = SourceID
                ComBox.Items.Add(strucListboxItem)
            End If


ExitThisLoop:
        Next SourceID

        ' Counted before "All Sources..." is inserted: three items give "3 sources" and one gives
        ' "1 source".
        lblSourceCount.Text = (ComBox.Items.Count.ToString & " source") & IIf(ComBox.Items.Count > 1, "s", "")

        ' Sorting is switched off before the insert so the -2 entry stays first. Selecting it
        ' fires ddlSources_SelectedIndexChanged before the Updated raised below.
        If ComBox.Items.Count > 0 And _ShowAllSourcesOption Then
            ComBox.Sorted = False
            strucListboxItem.Data = "All Sources..."
            strucListboxItem.Value = -2
            ComBox.Items.Insert(0, strucListboxItem)
            ComBox.SelectedIndex = 0
        End If

        ' Invalidated even when the list comes out the same, so the next GetSourceindividuals read
        ' rebuilds.
        IndividualListUpToDate = False
        RaiseEvent Updated()
    End Sub

    Private Sub cmdFilter_Click(sender As Object, e As EventArgs) Handles cmdFilter.Click
        AddSourcesToComboBox(ddlSources, GL, SelectedRecordType)
    End Sub

    ''' <summary>
    ''' A new type changes both the stored filters read and the key facts used by the queries.
    ''' </summary>
    Private Sub ddlSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlSourceType.SelectedIndexChanged
        If Not Me.DesignMode Then AddSourcesToComboBox(ddlSources, GL, SelectedRecordType)
    End Sub

    ''' <summary>
    ''' A selection change only invalidates the cache and notifies; the list is not rebuilt.
    ''' </summary>
    Private Sub ddlSources_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlSources.SelectedIndexChanged
        If Not Me.DesignMode Then
            IndividualListUpToDate = False
            RaiseEvent Updated()
        End If
    End Sub

    Private Sub chkSourceFilter_Click(sender As Object, e As EventArgs) Handles chkSourceFilter.Click
        If Not Me.DesignMode Then AddSourcesToComboBox(ddlSources, GL, SelectedRecordType)
    End Sub

    ''' <summary>
    ''' Lets the host reapply the layout without a real resize.
    ''' </summary>
    Public Sub ResizeTrigger()
        ASSourcePicker_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Expanded, the bottom panel sits just below the third filter combo, the control ends at that
    ''' panel, and the top panel fills the space above. cmdFilter and chkFilter1 are right-aligned
    ''' by SetControlLocationRightAligned, the other checkboxes line up under chkFilter1, and the
    ''' filter text boxes stretch up to them. Concise, only the bottom panel shows, at the top.
    ''' </summary>
    Private Sub ASSourcePicker_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        panBottom.Width = Me.Width
        If ExpandedView Then
            panBottom.Top = ddlFilter3.Bottom + 2
            Me.Height = panBottom.Bottom
            PanTop.Visible = True
            PanTop.Width = Me.Width
            PanTop.Height = panBottom.Top - 1
            SetControlLocationRightAligned(cmdFilter, 6)
            SetControlLocationRightAligned(chkFilter1, 6)
            chkFilter2.Left = chkFilter1.Left
            chkFilter3.Left = chkFilter1.Left
            txtFilter1.Width = chkFilter1.Left - (txtFilter1.Left + 2)
            txtFilter2.Width = chkFilter1.Left - (txtFilter2.Left + 2)
            txtFilter3.Width = chkFilter1.Left - (txtFilter3.Left + 2)
        Else
            PanTop.Visible = False
            panBottom.Top = 0
            Me.Height = panBottom.Height
        End If
        ' In both layouts the toggle button sits in the bottom panel's lower-right corner, and the
        ' source combo and count label are placed against it.
        cmdToggleView.Left = panBottom.Width - cmdToggleView.Width - 2
        cmdToggleView.Top = panBottom.Height - cmdToggleView.Height - 1

        ddlSources.Width = cmdToggleView.Left - 2 - ddlSources.Left
        lblSourceCount.Left = cmdToggleView.Left
    End Sub

    Private Sub cmdToggleView_Click(sender As Object, e As EventArgs) Handles cmdToggleView.Click
        ExpandedView = Not ExpandedView
    End Sub

    ''' <summary>
    ''' Plain-text mode disables the hyperlinks box, since the hyperlink check only runs while plain
    ''' text is unchecked. Otherwise the box is usable only when option RTFLinkIndividuals is set
    ''' for "00". When it is not, the box is also unchecked, which fires its own handler and a
    ''' rebuild before the one below.
    ''' </summary>
    Private Sub chkPlainText_CheckedChanged(sender As Object, e As EventArgs) Handles chkPlainText.CheckedChanged
        If chkPlainText.Checked Then
            chkHyperlinks.Enabled = False
        ElseIf Opt.GetBooleanValue("RTFLinkIndividuals", "00") Then
            chkHyperlinks.Enabled = True
        Else
            chkHyperlinks.Checked = False
            chkHyperlinks.Enabled = False
        End If
        AddSourcesToComboBox(ddlSources, GL, SelectedRecordType)
    End Sub

    Private Sub chkGenericSources_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenericSources.CheckedChanged
        AddSourcesToComboBox(ddlSources, GL, SelectedRecordType)
    End Sub

    Private Sub chkHyperlinks_CheckedChanged(sender As Object, e As EventArgs) Handles chkHyperlinks.CheckedChanged
        AddSourcesToComboBox(ddlSources, GL, SelectedRecordType)
    End Sub

End Class
