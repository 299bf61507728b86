''' <summary>
''' Runs the main form's edit mode, in which images are linked to a source that already exists in
''' the loaded GEDCOM tree. SetUpEditScreen prepares the controls and the source type list. Once a
''' type and a source are chosen, DisplayCitations fills lvwEditCitations from the tree's citations
''' for that source and stores each row's list index in its Tag; ApplyFilter then narrows the rows
''' with the three filter combo boxes. CheckForSourceEditInformation walks the same citation list in
''' the same order and matches rows by that index, filling the module-wide SourceEditInformation
''' when one consistent fact can be identified. SaveSourceEditDataToTree backs up the file, attaches
''' the images to the source node or to each ticked citation or fact, writes the file and saves the
''' log. The type codes "01" to "08" from FillSourceTypeDDL pick both the Opt settings that are read
''' and which fact names count as relevant.
''' </summary>
Module modSourceEditRoutines
    ''' <summary>
    ''' Item stored in the source type combo box. The box shows SourceName through ToString, and
    ''' GetCurrentSourceType reads SourceID back from the selected item.
    ''' </summary>
    Private Structure strucddlSourceType
        Dim SourceName As String
        Dim SourceID As String
        ''' <summary>
        ''' The ComboBox calls ToString to get the text it displays, so each entry appears under its
        ''' readable name rather than its type code.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return SourceName
        End Function
    End Structure

    ''' <summary>
    ''' Details deduced for the selected source by CheckForSourceEditInformation. Identified is True
    ''' only after a relevant ticked fact has been copied in, and Clear resets every field,
    ''' including a fresh FactIndividuals list.
    ''' </summary>
    Structure StrucSourceEdit
        Public SourceType As String
        Public Identified As Boolean
        Public FactDate As String
        Public FactPlace As String
        Public FactAddress As String
        ''' <summary>
        ''' Individual IDs taken from the matched fact. For a family fact these are the parents; for
        ''' census they are every individual whose census fact matched the first one.
        ''' </summary>
        Public FactIndividuals As List(Of Long)
        Public ErrorDescription As String
        ''' <summary>
        ''' Clear sets KeyPerson and Spouse to -1 to mean no person. CheckForSourceEditInformation
        ''' sets KeyPerson only for family facts and for baptism ("02") or birth ("06"), and sets
        ''' Spouse only from a family's second parent.
        ''' </summary>
        Public KeyPerson As Long
        Public Spouse As Long
        Public CensusInfo As clsCensus
        Public OtherInfo As String
        Public Reference As String
        Public DetailsConfirmed As Boolean
        ''' <summary>
        ''' Clear gives FactIndividuals a new list rather than emptying the old one, so a list
        ''' reference taken earlier keeps its contents.
        ''' </summary>
        Public Sub Clear()
            Identified = False
            FactDate = ""
            FactPlace = ""
            FactAddress = ""
            FactIndividuals = New List(Of Long)
            ' The default message stays in place when no relevant ticked fact is found, because
            ' Identified is then never set.
            ErrorDescription = "there are no relevant facts for this source"
            KeyPerson = -1
            Spouse = -1
            CensusInfo = Nothing
            OtherInfo = ""
            Reference = ""
            SourceType = ""
            DetailsConfirmed = False
        End Sub
    End Structure

    ''' <summary>
    ''' Shared by every routine here. It is a structure held in a module field, so calls such as
    ''' SourceEditInformation.Clear() change the field itself; a copy in a local variable would be a
    ''' separate value that shares only the FactIndividuals list.
    ''' </summary>
    Public SourceEditInformation As StrucSourceEdit

    ''' <summary>
    ''' Shows the panel that matches CurrentEntryType. "01" is census and "10" is the edit panel;
    ''' "02" to "06" share the BMD panel, and "07" and "08" share the probate/monumental inscription
    ''' panel. Any other code hides both of those.
    ''' </summary>
    Public Sub MainPanelShowHide()
        frmMain.PanCensusMain.Visible = (CurrentEntryType = "01")
        frmMain.PanEditMain.Visible = (CurrentEntryType = "10")
        Select Case CurrentEntryType
            Case "02", "05", "06", "04", "03"
                frmMain.PanBMDMain.Visible = True
                frmMain.PanProbateMIMain.Visible = False
            Case "07", "08"
                frmMain.PanBMDMain.Visible = False
                frmMain.PanProbateMIMain.Visible = True
            Case Else
                frmMain.PanBMDMain.Visible = False
                frmMain.PanProbateMIMain.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Puts the main form into edit mode. The splitter's second panel is collapsed, the source text
    ''' and note become read-only, and the menu items for adding, moving and removing individuals
    ''' are hidden.
    ''' </summary>
    Public Sub SetUpEditScreen()
        frmMain.tsbAddImagesToExistingSource.Checked = True
        frmMain.tsbAddImagesToExistingSource.Text = "Existing"
        frmMain.SpltMain.Panel2Collapsed = True
        frmMain.txtSourceText.ReadOnly = True
        frmMain.txtSourceNote.ReadOnly = True
        frmMain.lnknote.Enabled = False
        frmMain.lnkText.Enabled = False
        frmMain.menAddCurrentIndividualToTheEntry.Visible = False
        frmMain.menAddNewUnrelatedIndividualToolStripMenuItem.Visible = False
        frmMain.menAutoText.Visible = False
        frmMain.menCensusGridMoveDown.Visible = False
        frmMain.menCensusGridMoveUp.Visible = False
        frmMain.menRemoveSelectedIndividualFromEntry.Visible = False
        frmMain.menCensusFillDown.Visible = False
        frmMain.menKeyPerson.Visible = False
        frmMain.menSepEdit2.Visible = False
        frmMain.menSepEdit3.Visible = False
        frmMain.menDeleteNewIndividuals.Visible = False
        frmMain.CmdAutoText.Enabled = False
        ' The type list is filled only the first time, so later calls keep the user's chosen type.
        ' FillSourceTypeDDL also clears SourceEditInformation.
        If frmMain.ddlEditSourceType.Items.Count = 0 Then FillSourceTypeDDL(frmMain.ddlEditSourceType)
        ' PanImages is moved under PanEditMain so the image controls appear inside the edit panel.
        ' The Contains check stops the control being added again on later calls.
        If Not frmMain.PanEditMain.Controls.Contains(frmMain.PanImages) Then frmMain.PanEditMain.Controls.Add(frmMain.PanImages)
        MainPanelShowHide()
        ' The resize handler is called directly with Nothing arguments so the edit panel's layout
        ' is computed for the newly shown panels.
        frmMain.PanEditMain_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Undoes part of SetUpEditScreen. It restores the splitter, makes the text boxes editable and
    ''' shows the add/auto-text menu items and separators; the other controls SetUpEditScreen
    ''' changed are not touched here.
    ''' </summary>
    Public Sub SetUpNonEditScreen()
        frmMain.SpltMain.Panel2Collapsed = False
        frmMain.txtSourceText.ReadOnly = False
        frmMain.txtSourceNote.ReadOnly = False

        frmMain.lnknote.Enabled = True
        frmMain.lnkText.Enabled = True
        frmMain.menAddCurrentIndividualToTheEntry.Visible = True
        frmMain.menAddNewUnrelatedIndividualToolStripMenuItem.Visible = True
        frmMain.menAutoText.Visible = True
        frmMain.menSepEdit2.Visible = True
        frmMain.menSepEdit3.Visible = True
        frmMain.menDeleteNewIndividuals.Visible = True
    End Sub

    ''' <summary>
    ''' Rebuilds the source type list, with the placeholder first and then the types in display
    ''' order, not code order (Birth "06" comes before Marriage "03"). Selecting index 0 leaves the
    ''' placeholder chosen.
    ''' </summary>
    Public Sub FillSourceTypeDDL(ByVal ThisList As ComboBox)
        Dim ListItem As strucddlSourceType

        ' Any identification from an earlier source is discarded whenever the list is rebuilt.
        SourceEditInformation.Clear()

        ThisList.Items.Clear()
        ' The placeholder's ID "-1" is what GetCurrentSourceType returns, and
        ' SaveSourceEditDataToTree and CheckSourceEditEntriesFollowingReload treat it as no type
        ' chosen.
        ListItem.SourceName = "<Choose type>" : ListItem.SourceID = "-1" : ThisList.Items.Add(ListItem)
        ListItem.SourceName = "Census" : ListItem.SourceID = "01" : ThisList.Items.Add(ListItem)
        ListItem.SourceName = "Baptism" : ListItem.SourceID = "02" : ThisList.Items.Add(ListItem)
        ListItem.SourceName = "Birth" : ListItem.SourceID = "06" : ThisList.Items.Add(ListItem)
        ListItem.SourceName = "Marriage" : ListItem.SourceID = "03" : ThisList.Items.Add(ListItem)
        ListItem.SourceName = "Death" : ListItem.SourceID = "04" : ThisList.Items.Add(ListItem)
        ListItem.SourceName = "Burial" : ListItem.SourceID = "05" : ThisList.Items.Add(ListItem)
        ListItem.SourceName = "Monumental Inscription" : ListItem.SourceID = "08" : ThisList.Items.Add(ListItem)
        ListItem.SourceName = "Will/Probate" : ListItem.SourceID = "07" : ThisList.Items.Add(ListItem)
        ThisList.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns the two-character code of the chosen type. It also returns "-1" when nothing is
    ''' selected, so callers cannot tell that case from the placeholder.
    ''' </summary>
    Public Function GetCurrentSourceType(ByVal ThisList As ComboBox) As String
        If ThisList.SelectedItem Is Nothing Then Return "-1"
        Return DirectCast(ThisList.SelectedItem, strucddlSourceType).SourceID
    End Function

    ''' <summary>
    ''' Builds the explanatory text in LabEditFilter and switches the citation list's check boxes on
    ''' or off according to the image options stored for this source type.
    ''' </summary>
    Public Sub DisplayLabEditFilter(ByVal chosensourcetype As String)
        'sets up the labeleditfilter section for the current source type

        Dim Descr As String = ""
        Dim Descrs As String = ""

        ' An unlisted code (for example "-1") matches no case, leaving Descr and Descrs empty, so
        ' the sentence reads "Your settings for : ...".
        Select Case chosensourcetype
            Case "01"
                Descr = "census"
                Descrs = "censuses"
            Case "02"
                Descr = "baptism"
                Descrs = "baptisms"
            Case "06"
                Descr = "birth"
                Descrs = "births"
            Case "03"
                Descr = "marriage"
                Descrs = "marriages"
            Case "04"
                Descr = "death"
                Descrs = "deaths"
            Case "05"
                Descr = "burial"
                Descrs = "burials"
            Case "07"
                Descr = "probate"
                Descrs = "probates"
            Case "08"
                Descr = "monumental inscription"
                Descrs = "monumental inscriptions"
        End Select

        ' Both settings are read per source type code, so each type can have its own attaching
        ' method.
        Dim MainMethod As Integer = Opt.GetIntegerValue("Method", chosensourcetype)
        Dim Method2AddImages As Integer = Opt.GetIntegerValue("Method2AddImages", chosensourcetype)
        Dim TheText As String = "Your settings for " & Descrs & ": "

        ' With the template method the images go to the source itself, so the list loses its check
        ' boxes and nothing in it is selectable.
        If MainMethod = ESourceTitleMethod.eMethodTemplate Then
            TheText = TheText & " images are attached to the selected source."
            frmMain.lvwEditCitations.CheckBoxes = False
        Else
            frmMain.lvwEditCitations.CheckBoxes = True
            ' Method2AddImages 0 means images are not attached. 1 attaches to citations and any
            ' other value attaches to the facts, which matches DisplayCitations and
            ' SaveSourceEditDataToTree treating 2 as fact-level.
            If Method2AddImages = 0 Then
                TheText = TheText & " Do not attach images (source can not be selected)."
            Else
                Dim JustMainFact As Boolean = Opt.GetBooleanValue("Method2AddImagesJustMainFact", chosensourcetype)
                ' Example: type "02" with Method2AddImages 1 and JustMainFact True gives "Your
                ' settings for baptisms: images are attached to ticked baptism fact citations
                ' below (only baptism facts and citations will be shown)."
                If Method2AddImages = 1 Then
                    'attach images to main fact
                    If JustMainFact Then
                        TheText = TheText & "images are attached to ticked " & Descr & " fact citations below (only " & Descr & " facts and citations will be shown)."
                    Else
                        TheText = TheText & "images are attached to all ticked citations below."
                    End If
                Else
                    If JustMainFact Then
                        TheText = TheText & "images are directly attached to ticked " & Descr & " facts below (only " & Descr & " facts will be shown)."
                    Else
                        TheText = TheText & "images are directly attached to all ticked facts below."
                    End If
                End If
            End If
        End If

        frmMain.LabEditFilter.Text = TheText
    End Sub

    Public Function ReturnSelectedSourceID(ByVal thislist As ComboBox) As Long
        'returns the source id for the selectsource selected item in the ddlEditSourceList dropdown list

        Dim Selecteditem As strucListbox = CType(thislist.SelectedItem, strucListbox)

        ' The combo box items are strucListbox values, and Value holds the source ID that
        ' GL.ReturnCitationsForSource and GL.FindNodeByID expect.
        Return Selecteditem.Value

    End Function

    ''' <summary>
    ''' Each row's Tag is the citation's index in CitationList, so the caller must pass the same
    ''' list, in the same order, that later code looks up by that index.
    ''' </summary>
    Public Sub DisplayCitations(ByRef CitationList As List(Of clsGEDCOMTree.EditSourceCitation), ByVal SetupFilters As Boolean)
        'displays information in the citationlist to the lvwEditCitation listview control
        'if SetupFilters is True then sets up the combo boxes with the where in source, Place, date

        'lvwEditCitation columns are type, name or I.D. of indiv, event, event attr, place, date, address, whereinsource, num of objects
        Dim ItemInfo(8) As String
        Dim Citation As clsGEDCOMTree.EditSourceCitation
        Dim WhereinSource As String
        Dim EventDate As String
        Dim lvwitem As ListViewItem
        ' The "Custom ID" option under the general code "00" decides whether names are shown with
        ' their IDs.
        Dim showID As Boolean = Opt.GetBooleanValue("Custom ID", "00")

        ' The rows are always rebuilt. The filter lists are rebuilt only when SetupFilters is
        ' True, so ApplyFilter can redisplay without losing the filter choices.
        frmMain.lvwEditCitations.Items.Clear()
        If SetupFilters Then
            frmMain.ddlEditFilterWhereInSource.Items.Clear()
            frmMain.ddlEditFilterPlace.Items.Clear()
            frmMain.ddlEditFilterDate.Items.Clear()
            frmMain.ddlEditFilterWhereInSource.Items.Add("<No filter applied>")
            frmMain.ddlEditFilterPlace.Items.Add("<No filter applied>")
            frmMain.ddlEditFilterDate.Items.Add("<No filter applied>")
        End If

        Dim CurrentSourceType As String = GetCurrentSourceType(frmMain.ddlEditSourceType)
        Dim ImagesAttachedToFact As Boolean = True
        Dim ShowOnlyMainFact As Boolean = False

        SourceEditInformation.Clear()
        ' Only Method 2 changes the defaults. Any other method counts citation objects in the last
        ' column and shows every citation.
        If Opt.GetIntegerValue("Method", CurrentSourceType) = 2 Then
            If Opt.GetIntegerValue("Method2AddImages", CurrentSourceType) = 2 Then ImagesAttachedToFact = False
            ShowOnlyMainFact = Opt.GetBooleanValue("Method2AddImagesJustMainFact", CurrentSourceType)
        End If

        ' The header hint matches the check boxes that DisplayLabEditFilter switched on.
        If frmMain.lvwEditCitations.CheckBoxes Then
            frmMain.lvwEditCitations.Columns(0).Text = "Type [Deselect All]"
        Else
            frmMain.lvwEditCitations.Columns(0).Text = "Type"
        End If

        Dim ForAdding As Boolean = True

        ' A citation is relevant when its fact name suits the source type, for example "Baptism"
        ' or "Christening" for "02". When ShowOnlyMainFact is off, every citation is listed,
        ' relevant or not.
        For Each Citation In CitationList
            Dim ShowThis As Boolean = False
            If Citation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctIndividualFact Then
                'need to check that the fact is relevent and get the correct date and place and address that will be used as the main details
                '01 is Census
                Select Case CurrentSourceType
                    Case "01"
                        If Citation.FactName = "Census" Then ShowThis = True
                    Case "02"
                        If (Citation.FactName = "Baptism") Or (Citation.FactName = "Christening") Then ShowThis = True
                    Case "06"
                        If (Citation.FactName = "Birth") Then ShowThis = True
                    Case "05"
                        If (Citation.FactName = "Burial") Or (Citation.FactName = "Cremation") Then ShowThis = True
                    Case "04"
                        If (Citation.FactName = "Death") Then ShowThis = True
                    ' For monumental inscriptions any individual fact counts as relevant, whatever
                    ' its name.
                    Case "08"
                        ShowThis = True
                    Case "07"
                        If (Citation.FactName = "Will") Or (Citation.FactName = "Probate") Then ShowThis = True
                End Select
            ElseIf Citation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctFamilyFact Then
                ' A family fact counts only for marriage sources ("03") and only when named
                ' "Married". Whole-record, name, note and multimedia citations are never relevant.
                If (CurrentSourceType = "03") And (Citation.FactName = "Married") Then ShowThis = True
            End If

            ForAdding = True

            ' Irrelevant citations are dropped only when the options ask for the main fact alone.
            If ShowOnlyMainFact And Not (ShowThis) Then
                ForAdding = False
            End If

            If ForAdding Then

                ItemInfo(0) = Citation.ToString
                If (Citation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctIndividualFact) Or
                    (Citation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctIndividualName) Or
                    (Citation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctIndividualWhole) Then
                    ' Individual citations show the person's name. Family citations show "Father &
                    ' Mother", or "Name & Unknown" when the second parent is -1, or "Family ID: n"
                    ' when the first parent is -1.
                    ItemInfo(1) = GL.NameForenamesSurnameID(Citation.ID, showID, "")
                ElseIf (Citation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctFamilyFact) Or
                        (Citation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctFamilyWhole) Then
                    Dim Parent1 As Long
                    Dim Parent2 As Long
                    GL.ReturnFamilyParents(Citation.ID, Parent1, Parent2)
                    ItemInfo(1) = ""
                    If Parent1 <> -1 Then
                        ItemInfo(1) = GL.NameForenamesSurnameID(Parent1, showID, "")
                        If Parent2 <> -1 Then
                            ItemInfo(1) = ItemInfo(1) & " & " & GL.NameForenamesSurnameID(Parent2, showID, "")
                        Else
                            ItemInfo(1) &= " & Unknown"
                        End If
                    Else
                        ItemInfo(1) = "Family ID: " & Citation.ID.ToString
                    End If
                ElseIf (Citation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctMultimediaRecord) Then
                    ItemInfo(1) = "Object ID: " & Citation.ID.ToString
                ElseIf (Citation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctNoteRecord) Then
                    ItemInfo(1) = "Note ID: " & Citation.ID.ToString
                Else
                    ItemInfo(1) = ""
                End If
                ItemInfo(2) = Citation.FactName
                ItemInfo(3) = Citation.AttributeValue
                EventDate = ModDates.ReturnDateDescriptionFromGEDCOMDate(Citation.FactDate)
                ItemInfo(4) = EventDate
                ItemInfo(5) = Citation.FactPlace
                ItemInfo(6) = Citation.FactAddress
                WhereinSource = Citation.WhereInSource
                ItemInfo(7) = WhereinSource
                ' The last column counts the images already linked at the level where new images
                ' would go: citation objects when attaching to citations, fact objects when
                ' attaching to facts.
                If ImagesAttachedToFact Then
                    If Citation.CitationObjects Is Nothing Then
                        ItemInfo(8) = 0
                    Else
                        ItemInfo(8) = Citation.CitationObjects.Count
                    End If
                Else
                    If Citation.FactObjects Is Nothing Then
                        ItemInfo(8) = 0
                    Else
                        ItemInfo(8) = Citation.FactObjects.Count
                    End If
                End If

                lvwitem = New ListViewItem(ItemInfo)
                ' The Tag holds the position in CitationList. ListItemExistsOrTicked and
                ' SaveSourceEditDataToTree use it to get back from a row to its citation after
                ' filtering has removed rows.
                lvwitem.Tag = CitationList.IndexOf(Citation)
                ' Every row starts ticked, so by default the images go to all listed citations.
                If frmMain.lvwEditCitations.CheckBoxes Then lvwitem.Checked = True

                frmMain.lvwEditCitations.Items.Add(lvwitem)

                ' Each column value is added once; empty values are recorded as "<No Value>" by
                ' AddToFilter.
                If SetupFilters Then
                    AddToFilter(frmMain.ddlEditFilterWhereInSource, ItemInfo(7))
                    AddToFilter(frmMain.ddlEditFilterPlace, ItemInfo(5))
                    AddToFilter(frmMain.ddlEditFilterDate, ItemInfo(4))
                End If
            End If
        Next

        ' A filter list with two items or fewer holds just "<No filter applied>" and at most one
        ' value, so there is nothing to choose and it is disabled. Example: three citations all
        ' placed at "Leeds" give two place items and a disabled place filter.
        If SetupFilters Then
            'sets up the enable selection if necessary of the three filter ddls
            If frmMain.ddlEditFilterWhereInSource.Items.Count <= 2 Then frmMain.ddlEditFilterWhereInSource.Enabled = False Else frmMain.ddlEditFilterWhereInSource.Enabled = True
            If frmMain.ddlEditFilterPlace.Items.Count <= 2 Then frmMain.ddlEditFilterPlace.Enabled = False Else frmMain.ddlEditFilterPlace.Enabled = True
            If frmMain.ddlEditFilterDate.Items.Count <= 2 Then frmMain.ddlEditFilterDate.Enabled = False Else frmMain.ddlEditFilterDate.Enabled = True
            ' Resetting to index 0 means no filter applies until the user picks one.
            frmMain.ddlEditFilterWhereInSource.SelectedIndex = 0
            frmMain.ddlEditFilterPlace.SelectedIndex = 0
            frmMain.ddlEditFilterDate.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Tells CheckForSourceEditInformation whether a citation, given by its index in the citation
    ''' list, is still shown and selected. Without check boxes, being shown is enough.
    ''' </summary>
    Public Function ListItemExistsOrTicked(ByVal TagValue As Integer) As Boolean

        Dim ListItem As ListViewItem
        Dim ReturnValue As Boolean = False
        For Each ListItem In frmMain.lvwEditCitations.Items
            If ListItem.Tag = TagValue Then
                ' Returns at the first row with this tag: True when it counts as selected, False
                ' when it is shown but unticked.
                If (Not frmMain.lvwEditCitations.CheckBoxes) Or (frmMain.lvwEditCitations.CheckBoxes And ListItem.Checked) Then Return True
                Return False
            End If
        Next
        ' Reached only when no row carries the tag, for example one removed by ApplyFilter or by
        ' the main-fact option, so such citations count as not selected.
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Tries to deduce one date, place, address and set of individuals for the selected source from
    ''' its relevant, ticked facts. The result goes into SourceEditInformation; when nothing can be
    ''' deduced the structure is left cleared with an ErrorDescription.
    ''' </summary>
    Public Sub CheckForSourceEditInformation()
        'this checks if the source information can be deduced and if so updates the structure from the GEDCOM tree
        'firstly it checks if the GL has information
        If GL Is Nothing Then Exit Sub
        ' An earlier successful identification is kept; it is lost only when something calls
        ' Clear, such as FillSourceTypeDDL or DisplayCitations.
        If SourceEditInformation.Identified Then Exit Sub

        Dim SourceID As Long = ReturnSelectedSourceID(frmMain.ddlEditSourceList)

        ' The list is fetched again, so its order must match the one DisplayCitations used for the
        ' row tags.
        Dim CitationsList As List(Of clsGEDCOMTree.EditSourceCitation) = GL.ReturnCitationsForSource(SourceID)
        ' With no citations the structure is left as it stands and is not cleared.
        If CitationsList.Count <= 0 Then Exit Sub 'nothing to see here

        'OK, there is a list, check if all the facts are the same for the type of source type selected
        'if it gets to the end without being sure it's unique then read from the citationslist
        'if it is determined that it is unique before the end of the list then update the structure

        Dim ThisCitation As clsGEDCOMTree.EditSourceCitation
        Dim DisplayText(7) As String
        Dim SourceType As String

        Dim showID As Boolean = Opt.GetBooleanValue("Custom ID", "00")
        SourceType = GetCurrentSourceType(frmMain.ddlEditSourceType)
        Dim CitationsIsAdded As Boolean = False
        Dim CitationOK As Boolean = True
        ' ID is incremented for every citation before the checks, so it equals the citation's list
        ' index and lines up with the Tag set by DisplayCitations.
        Dim ID As Integer = -1

        SourceEditInformation.Clear()
        If Opt.GetIntegerValue("Method", SourceType) = 2 Then
            Dim TypeOfImages As Integer = Opt.GetIntegerValue("Method2AddImages", SourceType)
            Dim JustMainFact As Boolean = Opt.GetBooleanValue("Method2AddImagesJustMainFact", SourceType)
        End If

        For Each ThisCitation In CitationsList
            Dim ShowThis As Boolean = False
            If ThisCitation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctIndividualFact Then
                'need to check that the fact is relevent and get the correct date and place and address that will be used as the main details
                '01 is Census
                Select Case SourceType
                    Case "01"
                        If ThisCitation.FactName = "Census" Then ShowThis = True
                    Case "02"
                        If (ThisCitation.FactName = "Baptism") Or (ThisCitation.FactName = "Christening") Then ShowThis = True
                    Case "06"
                        If ThisCitation.FactName = "Birth" Then ShowThis = True
                    Case "05"
                        If (ThisCitation.FactName = "Burial") Or (ThisCitation.FactName = "Cremation") Then ShowThis = True
                    Case "04"
                        If ThisCitation.FactName = "Death" Then ShowThis = True
                    Case "08"
                        ShowThis = True
                    Case "07"
                        If (ThisCitation.FactName = "Will") Or (ThisCitation.FactName = "Probate") Then ShowThis = True
                End Select
            ElseIf ThisCitation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctFamilyFact Then
                If (SourceType = "03") And (ThisCitation.FactName = "Married") Then ShowThis = True
            End If

            ' The counter advances for irrelevant citations too, keeping it aligned with the list
            ' index.
            ID += 1

            If ShowThis Then
                ' Relevant citations that were filtered out or unticked are skipped, so the user
                ' controls which facts feed the deduction.
                If ListItemExistsOrTicked(ID) Then
                    If ((ThisCitation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctIndividualFact) Or
                (ThisCitation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctFamilyFact)) And CitationOK Then
                        ' The first relevant ticked fact fills the structure (Else branch). Each
                        ' later one is checked against that first fact according to the source
                        ' type.
                        If CitationsIsAdded Then
                            'need to check that the fact is relevent and get the correct date and place and address that will be used as the main details
                            Select Case SourceType
                                ' For single-event types a second relevant ticked fact makes the
                                ' result ambiguous. The structure is cleared, a specific error is
                                ' set and the loop stops. Example: two ticked baptisms give "there
                                ' is more than one baptism selected or associated with this
                                ' source".
                                Case "02", "03", "05", "04", "06" 'check only one relevent fact
                                    Dim typed As String = ""
                                    Select Case SourceType
                                        Case "02"
                                            typed = "baptism"
                                        Case "06"
                                            typed = "birth"
                                        Case "03"
                                            typed = "marriage"
                                        Case "05"
                                            typed = "burial/cremation"
                                        Case "04"
                                            typed = "death"
                                    End Select
                                    SourceEditInformation.Clear()
                                    CitationOK = False
                                    SourceEditInformation.ErrorDescription = "there is more than one " & typed & " selected or associated with this source"
                                    Exit For
                                ' Census sources allow many facts, but each must share the first
                                ' fact's place, date and address. Example: a first fact at "Leeds"
                                ' and a second at "York" clears the structure and stops.
                                Case "01" 'census
                                    'all census facts must be the same otherwise ignore, but add to list
                                    If (Not (ThisCitation.FactPlace = SourceEditInformation.FactPlace) Or
                                        Not (ThisCitation.FactDate = SourceEditInformation.FactDate) Or
                                        Not (ThisCitation.FactAddress = SourceEditInformation.FactAddress)) Then
                                        SourceEditInformation.Clear()
                                        CitationOK = False
                                        SourceEditInformation.ErrorDescription = "there are census facts which do not have matching dates and/or places and/or addresses"
                                        Exit For
                                    Else
                                        ' A matching census fact adds its person to the household.
                                        ' For probate "07" and inscription "08", later facts match
                                        ' no case and leave the structure unchanged.
                                        SourceEditInformation.FactIndividuals.Add(ThisCitation.ID)
                                    End If
                            End Select
                        Else 'after determining that the information is correct then update the structure if not already added
                            ' For a family fact the parents are ordered so a male parent becomes
                            ' KeyPerson. If the first parent is not "M" and a second exists, they
                            ' are swapped, whatever the second parent's gender; a lone second
                            ' parent is moved to the first slot.
                            If ThisCitation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctFamilyFact Then
                                Dim Parent1 As Long
                                Dim Parent2 As Long
                                GL.ReturnFamilyParents(ThisCitation.ID, Parent1, Parent2)
                                If Parent1 <> -1 Then
                                    If GL.GetIndividualGender(Parent1) <> "M" Then
                                        If Parent2 <> -1 Then
                                            Dim sw As Long = Parent1
                                            Parent1 = Parent2
                                            Parent2 = sw
                                        End If
                                    End If
                                Else
                                    If Parent2 <> -1 Then Parent1 = Parent2 : Parent2 = -1
                                End If
                                If Parent1 <> -1 Then
                                    SourceEditInformation.FactIndividuals.Add(Parent1)
                                    SourceEditInformation.KeyPerson = Parent1
                                End If
                                If Parent2 <> -1 Then
                                    SourceEditInformation.FactIndividuals.Add(Parent2)
                                    SourceEditInformation.Spouse = Parent2
                                End If
                            Else
                                SourceEditInformation.FactIndividuals.Add(ThisCitation.ID)
                                ' Only baptism and birth take the individual as KeyPerson. Other
                                ' individual facts leave KeyPerson at -1.
                                If (SourceType = "02") Or (SourceType = "06") Then SourceEditInformation.KeyPerson = ThisCitation.ID
                            End If
                            ' Place, date, address and reference all come from this first fact,
                            ' and later census facts are compared against them.
                            SourceEditInformation.Identified = True

                            SourceEditInformation.FactPlace = ThisCitation.FactPlace
                            SourceEditInformation.FactDate = ThisCitation.FactDate
                            SourceEditInformation.FactAddress = ThisCitation.FactAddress
                            SourceEditInformation.Reference = ThisCitation.WhereInSource
                            SourceEditInformation.SourceType = SourceType
                            CitationsIsAdded = True
                        End If
                    End If
                End If
            End If

        Next

        If SourceEditInformation.Identified Then
            ' When the fact gives no where-in-source text, the source's publication information is
            ' used as the reference.
            If SourceEditInformation.Reference = "" Then SourceEditInformation.Reference = GL.GetSourcePublicationInformation(SourceID)
            If SourceType = "01" Then
                ' A census identification also needs CensusInfo. The census picker dialog is shown
                ' with the fact date, between the image viewer checks before and after it.
                If SourceEditInformation.CensusInfo Is Nothing Then
                    ImageViewerOnTopCheckBefore()
                    Dim CensusPicker As New frmCensusPicker
                    ChangeStartUpPositionIfNecessary(CensusPicker, frmMain)
                    CensusPicker.ShowDialog(SourceEditInformation.FactDate)
                    CensusPicker.Dispose()
                    ImageViewerOnTopCheckAfter()
                End If
                ' If CensusInfo is still Nothing after the dialog, the identification is undone
                ' and an error is recorded.
                If SourceEditInformation.CensusInfo Is Nothing Then
                    SourceEditInformation.Clear()
                    SourceEditInformation.ErrorDescription = "the selected census is not recognised by Ancestral Sources."
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Empty values become "&lt;No Value&gt;" so they can be chosen; ApplyFilter maps that text
    ''' back to "". Contains stops duplicate entries.
    ''' </summary>
    Private Sub AddToFilter(ByVal ddlFilterList As ComboBox, ByVal Value As String)
        If Value = "" Then Value = "<No Value>"
        If Not ddlFilterList.Items.Contains(Value) Then ddlFilterList.Items.Add(Value)
    End Sub

    ''' <summary>
    ''' Re-fetches and redisplays the citations, then removes every row that does not match all the
    ''' chosen filters. Filters left at "&lt;No filter applied&gt;" (index 0) are ignored.
    ''' </summary>
    Public Sub ApplyFilter()
        'applies the filter routine
        'basically redisplays the citations aplying just the filter given

        Dim SourceID As Long = ReturnSelectedSourceID(frmMain.ddlEditSourceList)
        Dim CitationsList As List(Of clsGEDCOMTree.EditSourceCitation) = GL.ReturnCitationsForSource(SourceID)
        ' SetupFilters False keeps the filter lists and their current selections. With no
        ' citations the list is not rebuilt and the existing rows are filtered as they are.
        If CitationsList.Count > 0 Then DisplayCitations(CitationsList, False)

        Dim FilterText As String = ""
        Dim listitem As ListViewItem
        Dim ListItemsToRemove As New ArrayList
        Dim RemoveMe As Boolean
        Dim ItmCount As Integer = 0

        ' The count is re-read on every pass because removing rows shortens the list.
        While ItmCount <= (frmMain.lvwEditCitations.Items.Count - 1)
            'removes all items from the display listview not meeting the filter
            'assume delete a candidate until a filter does not match the value

            listitem = frmMain.lvwEditCitations.Items.Item(ItmCount)
            RemoveMe = False
            ' The filters combine with AND, and each later filter is tested only when the row has
            ' passed the earlier ones. The columns are where-in-source 7, place 5 and date 4.
            If frmMain.ddlEditFilterWhereInSource.SelectedIndex > 0 Then
                FilterText = CStr(frmMain.ddlEditFilterWhereInSource.SelectedItem)
                ' The "<No Value>" entry stands for rows whose column is empty, so it is turned
                ' back into "" before the comparison.
                If FilterText = "<No Value>" Then FilterText = ""
                If Not (listitem.SubItems(7).Text = FilterText) Then RemoveMe = True
            End If
            If Not (RemoveMe) Then
                If frmMain.ddlEditFilterPlace.SelectedIndex > 0 Then
                    FilterText = CStr(frmMain.ddlEditFilterPlace.SelectedItem)
                    If FilterText = "<No Value>" Then FilterText = ""
                    If Not (listitem.SubItems(5).Text = FilterText) Then RemoveMe = True
                End If

                If Not (RemoveMe) Then
                    If frmMain.ddlEditFilterDate.SelectedIndex > 0 Then
                        FilterText = CStr(frmMain.ddlEditFilterDate.SelectedItem)
                        If FilterText = "<No Value>" Then FilterText = ""
                        If Not (listitem.SubItems(4).Text = FilterText) Then RemoveMe = True
                    End If
                End If
            End If

            ' After RemoveAt the next row moves into the same index, so the index is advanced only
            ' when the row is kept.
            If RemoveMe Then
                'remove item from the display list
                frmMain.lvwEditCitations.Items.RemoveAt(ItmCount)
            Else
                ItmCount = ItmCount + 1
            End If

        End While
    End Sub

    ''' <summary>
    ''' Validates the selections, stores the image information, backs up the GEDCOM file, links the
    ''' images into the tree and writes the file. Returns True only when the file was written and
    ''' the log saved.
    ''' </summary>
    Public Function SaveSourceEditDataToTree() As Boolean
        'Based on the information in tsbAddImagesToExistingSource accesses the GEDCOM tree of AncestralSourcesGlobals.GL to add images according to the options selected

        Dim ReturnValue As Boolean = False

        'check for an error - e.g. no images selected, no source type chosen
        Dim SourceType As String = GetCurrentSourceType(frmMain.ddlEditSourceType)
        ' The checks run in order and stop at the first failure: type, then source, then images,
        ' then at least one ticked row when check boxes are shown.
        If SourceType = "-1" Then
            ASMessageBox("You must select a source type, a source and link at least one image before saving", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Return ReturnValue
        ElseIf frmMain.ddlEditSourceList.SelectedIndex = -1 Then
            ASMessageBox("You must select a source and link at least one image before saving", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Return ReturnValue
        ElseIf ASImages.ImageCount = 0 Then
            ASMessageBox("You must select at least one image to link to this entry before saving", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Return ReturnValue
        ElseIf frmMain.lvwEditCitations.CheckBoxes Then
            'check if one tick...
            Dim OneTick As Boolean = False
            Dim item As ListViewItem
            For Each item In frmMain.lvwEditCitations.Items
                If item.Checked Then OneTick = True : Exit For
            Next
            ' Without check boxes (template method) no tick is needed, because images go to the
            ' source node.
            If Not OneTick Then ASMessageBox("You must select at least one event or citation to link your images to", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing) : Return ReturnValue
        End If

        If ASImages.ImageCount > 0 Then
            ' A failure to store the image information stops the save before any backup or tree
            ' change.
            If Not modImageFunctions.SaveImageInformation(ASImages, CurrentEntryType) Then Return ReturnValue
        End If

        'updating the tree is all about finding the correct GEDCOM node and pointer and adding the image to a node accordingly
        'GEDCOM - OBJE to Multimedia record, REFN contains reference to the current file of the ReferenceID, FILE which has image file information
        'could use FORM or TITL Sub-node at the moment

        'So, for the GEDCOM structure settings
        'Determine the settings for the source type
        'if the method is 1 (all images attached to the source) then 
        'find the source node by calling for the id stored in frmMain.TsbAddImagesToEXistingSource.Tag
        '       then add the images to the node as relevant based on the OBJEOption
        'If the method is 2 (given citations only) then 
        'Check for each citation in the citation listview which is checked and confirm what level of image is needed and attach the images to the indicated node pointers
        'If the method is 3 (given facts only) then 
        'Check for each citation in the citation listview which is checked and confirm what level of image is needed and attach the images to the indicated node pointers Type of node pointer depends on the citation selected
        'it is possible that more than one fact is linked to the image information

        If BackupFile(CurrentGEDCOMFilePath) Then
            ' Nothing in the tree is changed unless the backup succeeds; otherwise the user is
            ' told the entry was not saved.
            Dim CurrObject As clsImages.ImageDetails
            Dim SourceID As strucListbox = DirectCast(frmMain.ddlEditSourceList.SelectedItem, strucListbox)

            ' Under the template method every image is linked below the source's top-level node,
            ' and one log sub-entry is written per image.
            If Opt.GetIntegerValue("Method", SourceType) = ESourceTitleMethod.eMethodTemplate Then
                'add images to sources
                GL.AddImageLinksBelowNode(GL.FindNodeByID(SourceID.Value, clsGEDCOMNode.TopLevelNodeTypes.gcSource), ASImages)
                For LoopCount As Integer = 0 To ASImages.ImageCount - 1
                    CurrObject = ASImages.GetImageDetails(LoopCount)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asSource, SourceID.Value, clsLog.EntryTypesEnum.asImagesBelow, CurrObject.ObjectID)
                Next
            Else
                Dim ImagesAttachedToFact As Boolean = True
                If Opt.GetIntegerValue("Method2AddImages", SourceType) = 2 Then ImagesAttachedToFact = False
                ' The citation list is fetched again so the row tags, which are indexes from
                ' DisplayCitations, can find each ticked citation's node.
                Dim CitationList As List(Of clsGEDCOMTree.EditSourceCitation) = GL.ReturnCitationsForSource(SourceID.Value)
                Dim item As ListViewItem
                'OK, go for the ticked sources
                For Each item In frmMain.lvwEditCitations.Items
                    If item.Checked Then
                        'find the correct reference...
                        If ImagesAttachedToFact Then
                            ' Attaching to the citation uses the citation node itself; attaching
                            ' to the fact uses its parent node, which holds the citation.
                            GL.AddImageLinksBelowNode(CitationList(item.Tag).CitationPointer, ASImages)
                        Else
                            GL.AddImageLinksBelowNode(CitationList(item.Tag).CitationPointer.Parent, ASImages)
                        End If
                        ' Each image gets a log sub-entry per ticked row, recorded as a citation
                        ' or a fact to match where it was attached.
                        For LoopCount As Integer = 0 To ASImages.ImageCount - 1
                            CurrObject = ASImages.GetImageDetails(LoopCount)
                            If ImagesAttachedToFact Then
                                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asCitation, CitationList(item.Tag).LogDescription, clsLog.EntryTypesEnum.asImagesBelow, CurrObject.ObjectID)
                            Else
                                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asFact, CitationList(item.Tag).LogDescription, clsLog.EntryTypesEnum.asImagesBelow, CurrObject.ObjectID)
                            End If
                        Next
                    End If
                Next
            End If

            ' The log's main information is set and saved only after the GEDCOM file has been
            ' written.
            If GL.WriteFile(CurrentGEDCOMFilePath, frmMain) Then
                ASLog.SetMainLogInfo(CurrentEntryType, CurrentGEDCOMFilePath)
                ASLog.SaveToXML()
                ReturnValue = True
            Else
                ' If the write fails but the file still exists, the tree is reloaded from disk.
                If FileIO.FileSystem.FileExists(CurrentGEDCOMFilePath) Then
                    'warn user that file has been written too but that with GEDCOM loading issues enountered a new file will not be created. This means that changes will be lost
                    Dim FileChangeDate As Date = Lanlevo_Sources_Functions.GetFileChangeDate(CurrentGEDCOMFilePath)
                    ' The file's change date is read before the reload and put back afterwards, so
                    ' CurrentGEDCOMFileChangeDate ends up holding the value read before the
                    ' reload.
                    frmMain.ReloadFollowingFileChange(False)
                    'now reset the filechangedate manually

                    CurrentGEDCOMFileChangeDate = FileChangeDate
                Else
                    ' If the file no longer exists, the user is warned and the main screen and
                    ' entry variables are cleared.
                    ASMessageBox("The file could not be created and the original file no longer exists. This is a serious error. This entry will be lost.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, Nothing)
                    frmMain.ClearAndDisableMainScreenAndEntryVariables(True, False)
                End If
            End If
        Else
            ASMessageBox("This entry has not been saved", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Refreshes the edit controls after the GEDCOM file is reloaded. It rebuilds the source list
    ''' for the current type and reselects the previous source when it is still there.
    ''' </summary>
    Public Sub CheckSourceEditEntriesFollowingReload()
        'this is part of reload routine to tidy up the edit screen
        'reloads the source type combobox with the relevant information and reselects the previous source selected if it exists

        Dim currentsourcetype As String = GetCurrentSourceType(frmMain.ddlEditSourceType)
        ' With no type chosen there is nothing to refresh, so the source list and the no-images
        ' check box are disabled.
        If currentsourcetype = "-1" Then frmMain.ddlEditSourceList.Enabled = False : frmMain.chkEditSourceNoImages.Enabled = False : Exit Sub

        Dim HasValue As Boolean = False
        ' Index 0 is taken as not a real choice, so only a later entry is remembered for
        ' reselection.
        If frmMain.ddlEditSourceList.SelectedIndex > 0 Then HasValue = True
        ' The selected item is copied before the list is rebuilt, because the rebuild replaces the
        ' items.
        Dim currentsource As strucListbox = DirectCast(frmMain.ddlEditSourceList.SelectedItem, strucListbox)

        'now refresh the display
        AddSourcesToComboBox(frmMain.ddlEditSourceList, GL, currentsourcetype, False)

        DisplayLabEditFilter(currentsourcetype)

        ' When the list holds exactly two items, the second (the only source) is chosen
        ' automatically; otherwise the first entry is selected.
        If frmMain.ddlEditSourceList.Items.Count = 2 Then frmMain.ddlEditSourceList.SelectedIndex = 1 Else frmMain.ddlEditSourceList.SelectedIndex = 0

        frmMain.ddlEditSourceList.Enabled = True
        frmMain.lvwEditCitations.Items.Clear()

        ' Method 2 needs the citation filters, so the filter panel is enabled and the no-images
        ' check box hidden. Other methods do the reverse and restore the box from the saved
        ' "EditSourceNoImages" option.
        If Opt.GetIntegerValue("Method", currentsourcetype) = 2 Then
            frmMain.PanEditFilter.Enabled = True
            frmMain.chkEditSourceNoImages.Enabled = False 'disables the no image tick box radio button
            frmMain.chkEditSourceNoImages.Visible = False
        Else
            frmMain.PanEditFilter.Enabled = False
            frmMain.chkEditSourceNoImages.Enabled = True 'enables the no image tick box radio button
            frmMain.chkEditSourceNoImages.Visible = True
            frmMain.chkEditSourceNoImages.Checked = Opt.GetBooleanValue("EditSourceNoImages", "00")
        End If

        ' This runs after the automatic selection so the earlier choice wins. IndexOf compares the
        ' structure by value, so an equal entry in the rebuilt list is found.
        If HasValue Then If frmMain.ddlEditSourceList.Items.IndexOf(currentsource) > -1 Then frmMain.ddlEditSourceList.SelectedItem = currentsource

    End Sub

End Module
