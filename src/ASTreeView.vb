' Shows an individual and their descendants as a tree that fills in only as far as needed, colours
' names by gender, and lets the user highlight, tick and pick people for a record.
' DisplayIndividualTree builds the root from DisplayIndividual, and AddChildren fills a few levels
' below it. AfterExpand then fills deeper levels when a branch opens, using the NodeInfo in each
' node's Tag to know the person and whether that node's children are loaded. Three dictionaries
' are shared across the methods. IndividualsDisplayed maps IDs to nodes for highlighting and
' renaming, IndividualsAdded marks people already on the record, and IndividualsChecked holds the
' multi-select choice shown in the toolbar. Selection is mirrored into frmMain's individual list,
' and menu and button choices reach the host only through the events.
Option Explicit On

Public Class ASTreeView

#Region "Data_Structures"
    ''' <summary>
    ''' Kept in each person node's Tag. ChildrenPopulated tells AfterExpand whether AddChildren has
    ''' already run for that node, and IndGender caches "M" or "F" so UpdateNodeColours can recolour
    ''' without asking GL again.
    ''' </summary>
    Private Class NodeInfo
        Public IndID As Long
        Public ChildrenPopulated As Boolean = False
        Public IndGender As String = ""
        Public Sub New(IndividualID As Long, Populated As Boolean, Gender As String)
            IndID = IndividualID
            ChildrenPopulated = Populated
            IndGender = Gender
        End Sub
    End Class
#End Region

#Region "Collection_Enums_Delegates_Events"
    ''' <summary>
    ''' Carries only the relation picked from the node context menu; TreChart_MouseDown makes the
    ''' right-clicked node the selected one.
    ''' </summary>
    Public Event IndividualAdded(ByVal IndividualAdded As IndividualAddedType)
    Public Enum IndividualAddedType
        Parent = 0
        Spouse = 1
        Sibling = 2
        Child = 3
    End Enum

    Public Event HideTreeClicked()
    Public Event AddChosenClicked()
    Public Event ChangeNameClicked()
#End Region

#Region "Properties"
    ''' <summary>
    ''' -1 means no individual, and DisplayIndividualTree leaves the tree as it is while it holds
    ''' that value.
    ''' </summary>
    Private CurrentID As Long = -1
    Public Property DisplayIndividual() As Long
        Set(value As Long)
            CurrentID = value
        End Set
        Get
            DisplayIndividual = CurrentID
        End Get
    End Property

    Private _MultiSelect As Boolean = False
    Public Property AllowMultiSelect As Boolean
        Set(value As Boolean)
            ' CheckBoxes is touched only on a real change. ShowMultiSelectToolbar and
            ' cmdSpouses_Click read the flag, so turning it off hides the toolbar on the next
            ' refresh even while IDs remain in IndividualsChecked.
            If value <> _MultiSelect Then
                TreChart.CheckBoxes = value
            End If
            _MultiSelect = value
        End Set
        Get
            AllowMultiSelect = _MultiSelect
        End Get
    End Property
#End Region

#Region "MultiSelect_Toolbar"
    Private Sub ShowMultiSelectToolbar()
        ' Hidden when nothing is ticked or multi-select is off. Three ticked IDs give "3
        ' individuals chosen to add to record." and one gives "1 individual …". The button is
        ' placed 10 pixels right of the label after the text is set, so it follows the label's
        ' current width.
        If IndividualsChecked.Count = 0 Or (Not AllowMultiSelect) Then
            lblMultiSelect.Visible = False
            cmdAddToEntry.Visible = False
        Else
            lblMultiSelect.Visible = True
            lblMultiSelect.Text = IndividualsChecked.Count.ToString & " individual" & IIf(IndividualsChecked.Count > 1, "s", "") & " chosen to add to record."
            cmdAddToEntry.Left = lblMultiSelect.Left + lblMultiSelect.Width + 10
            cmdAddToEntry.Visible = True
        End If
    End Sub
#End Region

#Region "Initialisation&Controls"

    ''' <summary>
    ''' Scheme colours replace the male and female defaults only when a scheme is set. Existing
    ''' nodes are then recoloured so a scheme change shows at once.
    ''' </summary>
    Public Sub SetColours()
        If ColourSchemeCurrent IsNot Nothing Then
            Me.BackColor = ColourSchemeCurrent.ColourPanel
            panTop.BackColor = ColourSchemeCurrent.ColourSubPanel
            ColourTreeMale = ColourSchemeCurrent.ColourTextTreeMale
            ColourTreeFemale = ColourSchemeCurrent.ColourTextTreeFemale
        End If
        If TreChart.Nodes.Count > 0 Then
            UpdateNodeColours(TreChart.Nodes(0))
        End If
    End Sub

    ''' <summary>
    ''' Walks every descendant of root depth first, but not root itself. Nodes without a Tag, and
    ''' genders other than M or F, keep their current ForeColor.
    ''' </summary>
    Private Sub UpdateNodeColours(ByVal root As TreeNode)

        For Each n As TreeNode In root.Nodes
            If n.Tag IsNot Nothing Then
                If CType(n.Tag, NodeInfo).IndGender = "M" Then
                    n.ForeColor = ColourTreeMale
                ElseIf CType(n.Tag, NodeInfo).IndGender = "F" Then
                    n.ForeColor = ColourTreeFemale
                End If
            End If
            If n.Nodes.Count > 0 Then
                UpdateNodeColours(n)
            End If
        Next

    End Sub

    ''' <summary>
    ''' IndividualsDisplayed is emptied with the nodes so it never points at removed nodes.
    ''' IndividualsAdded survives when the flag is False, so CreateNode re-highlights those people
    ''' when the tree is rebuilt.
    ''' </summary>
    Public Sub ClearTree(ByVal IncludeIndividualsAdded As Boolean)
        IndividualsDisplayed.Clear()
        IndividualsChecked.Clear()
        TreChart.Nodes.Clear()
        cmdSpouses.Visible = False
        If IncludeIndividualsAdded Then
            IndividualsAdded.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Puts a two-level sample tree with fixed text and no NodeInfo tags in the view. Handlers that
    ''' read Tag skip such nodes, and DisplayIndividualTree clears them once an individual is set.
    ''' </summary>
    Public Sub InitialiseASTreeView()
        Dim NewNode As New TreeNode
        NewNode.Text = "Hello"
        TreChart.Nodes.Add(NewNode)
        Dim NewSubNode As New TreeNode
        NewSubNode.Text = "There"
        NewNode.Nodes.Add(NewSubNode)

        NewNode.Expand()
    End Sub

    Public Sub DisplayIndividualTree()
        ShowMultiSelectToolbar()

        TreChart.BeginUpdate()
        TreChart.Scrollable = True

        ' The root is added first, and AddChildren with depth 2 then marks levels 0 to 3 as
        ' populated. Level-4 nodes are created but left for AfterExpand to fill.
        If CurrentID <> -1 Then
            ClearTree(False)
            Dim CurrentNode As TreeNode
            CurrentNode = CreateNode(CurrentID)
            TreChart.Nodes.Add(CurrentNode)
            AddChildren(CurrentID, TreChart.Nodes(0), 2)
        End If

        TreChart.EndUpdate()

    End Sub

    Public Sub ExpandRoot()
        TreChart.BeginUpdate()
        If TreChart.Nodes.Count > 0 Then
            TreChart.Nodes(0).Expand()
        End If
        TreChart.EndUpdate()
    End Sub

#End Region

#Region "Treeview_Nodes"
    ''' <summary>
    ''' Builds "Forenames Surname (birth-death)" from the first BIRT and DEAT facts whose dates give
    ''' a non-empty description. Birth and death give "Name (B-D)", birth only "Name (B-)", death
    ''' only "Name (-D)", and neither gives just "Name". BirthDone and DeathStarted decide which
    ''' brackets are written.
    ''' </summary>
    Private Function GetNodeText(ByVal indID As Long, ByVal IncludeSpouses As Boolean, Optional ByVal StepChild As Boolean = False) As String
        Dim name As String = GL.NameForenamesSurname(indID, False, "")
        Dim BirthDone As Boolean = False
        Dim DeathStarted As Boolean = False
        Dim TempFacts As List(Of clsGEDCOMTree.Factstruc) = GL.GetFactsForIndividual(indID, "BIRT")
        If TempFacts.Count > 0 Then
            Dim Age As String = ReturnDateDescriptionFromGEDCOMDate(TempFacts(0).FactDate)
            If Age.Length > 0 Then
                name &= " (" & Age & "-"
                BirthDone = True
            End If
        End If
        TempFacts = GL.GetFactsForIndividual(indID, "DEAT")
        If TempFacts.Count > 0 Then
            Dim Age As String = ReturnDateDescriptionFromGEDCOMDate(TempFacts(0).FactDate)
            If Age.Length > 0 Then
                If Not BirthDone Then
                    name &= " (-"
                End If
                name &= Age & ")"
                DeathStarted = True
            End If
        End If
        ' Closes the bracket opened for a birth when no death text followed it.
        If BirthDone And Not DeathStarted Then
            name &= ")"
        End If

        ' Each spouse appends " = Name", so two spouses give "Name (B-D) = Spouse1 = Spouse2". The
        ' spouse drop-down passes False to leave this tail out.
        If IncludeSpouses Then
            Dim Spouses As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc) = GL.GetIndividualsSpouses(indID)
            For Each Spouse As clsGEDCOMTree.IndividualIDAndFamilyIDStruc In Spouses
                name &= " = " & GL.NameForenamesSurname(Spouse.IndividualID, False, "")
            Next
        End If

        If StepChild Then
            name = "Spouse Child: " & name
        End If

        GetNodeText = name
    End Function
    ''' <summary>
    ''' Every person node is made here, so gender colour, NodeInfo tag, context menu, highlight and
    ''' IndividualsDisplayed entry stay consistent. If a person is shown twice, for example as a
    ''' child and as a spouse's child, only the latest node stays in IndividualsDisplayed.
    ''' HighlightIndividual and RenameIndividualNode then reach only that node.
    ''' </summary>
    Private Function CreateNode(ByVal IndID As Long, Optional ByVal StepChild As Boolean = False) As TreeNode
        CreateNode = New TreeNode(GetNodeText(IndID, True, StepChild))
        Dim IndividualGender As String = GL.GetIndividualGender(IndID)
        If IndividualGender = "M" Then
            CreateNode.ForeColor = ColourTreeMale
        ElseIf IndividualGender = "F" Then
            CreateNode.ForeColor = ColourTreeFemale
        End If
        CreateNode.Tag = New NodeInfo(IndID, False, IndividualGender)
        CreateNode.ContextMenuStrip = ContextMenuAddIndividualTree
        IndividualsDisplayed(IndID) = CreateNode

        ' Keeps already-added people highlighted when they are drawn again after a rebuild or an
        ' expansion.
        If IndividualsAdded.ContainsKey(IndID) Then
            CreateNode.BackColor = ColourTreeHighlight
        End If
    End Function

    ''' <summary>
    ''' Marks CurrentNode populated, adds a node for each child, and recurses while
    ''' CurrentNode.Level &lt;= MaxLevelExpand; the level is read after the child node is attached.
    ''' From the root with 2, the calls reach level-3 nodes, which add their level-4 children
    ''' without recursing further.
    ''' </summary>
    Private Sub AddChildren(ByVal IndID As Long, ByVal CurrentNode As TreeNode, ByVal MaxLevelExpand As Integer)
        CType(CurrentNode.Tag, NodeInfo).ChildrenPopulated = True
        Dim Children As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc) = GL.GetIndividualsChildren(IndID)
        Dim ChildrenList As New List(Of Long)
        For Each Child As clsGEDCOMTree.IndividualIDAndFamilyIDStruc In Children

            Dim childNode As TreeNode = CreateNode(Child.IndividualID)
            ' ChildrenList lets the step-child pass below skip children that IndID shares with a
            ' spouse.
            ChildrenList.Add(Child.IndividualID)
            CurrentNode.Nodes.Add(childNode)
            If CurrentNode.Level <= MaxLevelExpand Then
                AddChildren(Child.IndividualID, childNode, MaxLevelExpand)
            End If
            ' Only the root is expanded automatically; deeper branches open when the user expands
            ' them.
            If CurrentNode.Nodes.Count > 0 And CurrentNode.Level = 0 Then
                CurrentNode.Expand()
            End If
        Next
        ' With this option on, each spouse's children who are not IndID's own are added under
        ' IndID. They carry the "Spouse Child: " prefix and are filled to the same depth.
        If AncestralSourcesGlobals.Opt.GetBooleanValue("TreeViewShowStepChildren", "00") Then
            Dim Spouses As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc) = GL.GetIndividualsSpouses(IndID)
            For Each spouse As clsGEDCOMTree.IndividualIDAndFamilyIDStruc In Spouses
                Dim SpouseChildren As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc) = GL.GetIndividualsChildren(spouse.IndividualID)
                For Each Child As clsGEDCOMTree.IndividualIDAndFamilyIDStruc In SpouseChildren
                    If Not (ChildrenList.Contains(Child.IndividualID)) Then
                        Dim ChildNode As TreeNode = CreateNode(Child.IndividualID, True)
                        CurrentNode.Nodes.Add(ChildNode)
                        If CurrentNode.Level <= MaxLevelExpand Then
                            AddChildren(Child.IndividualID, ChildNode, MaxLevelExpand)
                        End If
                        If CurrentNode.Nodes.Count > 0 And CurrentNode.Level = 0 Then
                            CurrentNode.Expand()
                        End If
                    End If
                Next


            Next
        End If
    End Sub

    ''' <summary>
    ''' Each still-unpopulated child of the expanded node is filled with MaxLevelExpand set to its
    ''' level + 2, so loaded levels stay ahead of what is visible. Opening a level-3 node whose
    ''' children sit at level 4 fills down to level-8 nodes, which are left unpopulated.
    ''' </summary>
    Private Sub TreChart_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreChart.AfterExpand
        'Handle populating when node expand is pressed. Also does children after clicking the 'plus' icon (Expand just until next level populated)

        TreChart.BeginUpdate()
        For Each n As TreeNode In e.Node.Nodes

            If n.Tag IsNot Nothing Then
                Dim details As NodeInfo = CType(n.Tag, NodeInfo)
                If Not details.ChildrenPopulated Then
                    AddChildren(details.IndID, n, n.Level + 2)
                End If
            End If
        Next
        TreChart.EndUpdate()

    End Sub

    ''' <summary>
    ''' Any new selection hides the spouse drop-down before syncing.
    ''' </summary>
    Private Sub TreChart_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreChart.AfterSelect
        lvwSpouses.Visible = False
        NodeSelect(e.Node)
    End Sub

    ''' <summary>
    ''' Syncs the main individual list to the chosen person and sets up the spouse button. The
    ''' button is hidden when the person is not in the list or has no spouses; otherwise it reads
    ''' "Spouse" for one spouse and "Spouses" for more. Nodes without a Tag are ignored.
    ''' </summary>
    Private Sub NodeSelect(SelectedNode As TreeNode)
        If SelectedNode IsNot Nothing AndAlso SelectedNode.Tag IsNot Nothing Then
            TreChart.BeginUpdate()
            Dim NewSelectIndex As Long = ListboxFindID(frmMain.lstAllIndividuals, CType(SelectedNode.Tag, NodeInfo).IndID)
            ' For an ID not in the list, setting index 0 and then -1 leaves the main list with
            ' nothing selected.
            If NewSelectIndex = -1 Then
                frmMain.lstAllIndividuals.SelectedIndex = 0
                frmMain.lstAllIndividuals.SelectedIndex = -1
                cmdSpouses.Visible = False
            Else
                frmMain.SmoothSelectAllIndividuals(NewSelectIndex)
                Dim Spouses As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc) = GL.GetIndividualsSpouses(CType(SelectedNode.Tag, NodeInfo).IndID)
                If Spouses.Count = 0 Then
                    cmdSpouses.Visible = False
                Else
                    If Spouses.Count = 1 Then
                        cmdSpouses.Text = "Spouse"
                    Else
                        cmdSpouses.Text = "Spouses"
                    End If
                    cmdSpouses.Visible = True
                End If
            End If
            TreChart.EndUpdate()
        End If
    End Sub
#End Region

#Region "MenuClicks"
    Private Sub ASTreeView_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Mono's OwnerDrawAll, even with DrawDefault, draws only the text on a white fill: no check
        ' boxes, lines, node BackColor or selection, and the selected text in white. Its Normal
        ' mode draws what Windows' DrawDefault does. Without root lines Mono puts the root's check
        ' box an indent left of the view, out of reach.
        If RunningOnMono Then
            TreChart.DrawMode = TreeViewDrawMode.Normal
            TreChart.ShowRootLines = True
        End If
        ' Tmp has no Tag, so the check, select and expand handlers skip it. ClearTree in
        ' DisplayIndividualTree removes it once an individual is set.
        SetColours()
        Dim Tmp As New TreeNode()
        TreChart.Nodes.Add(Tmp)
        Tmp.ExpandAll()
    End Sub

    ''' <summary>
    ''' These menu items only raise events; nothing in this control acts on them.
    ''' </summary>
    Private Sub menContextRename_Click(sender As Object, e As System.EventArgs) Handles menContextRename.Click
        RaiseEvent ChangeNameClicked()
    End Sub
    Private Sub menContextAddParent_Click(sender As Object, e As System.EventArgs) Handles menContextAddParent.Click
        RaiseEvent IndividualAdded(IndividualAddedType.Parent)
    End Sub

    Private Sub menContextAddSpouse_Click(sender As Object, e As System.EventArgs) Handles menContextAddSpouse.Click
        RaiseEvent IndividualAdded(IndividualAddedType.Spouse)
    End Sub

    Private Sub menContextAddSibling_Click(sender As Object, e As System.EventArgs) Handles menContextAddSibling.Click
        RaiseEvent IndividualAdded(IndividualAddedType.Sibling)
    End Sub

    Private Sub menContextAddChild_Click(sender As Object, e As System.EventArgs) Handles menContextAddChild.Click
        RaiseEvent IndividualAdded(IndividualAddedType.Child)
    End Sub
#End Region

#Region "Individual_Highlighting"
    ''' <summary>
    ''' IndividualsDisplayed maps each ID to its latest node and is filled only by CreateNode.
    ''' IndividualsAdded and IndividualsChecked use the ID as both key and value, acting as sets of
    ''' people already on the record and people ticked for adding.
    ''' </summary>
    Public IndividualsDisplayed As New Dictionary(Of Long, TreeNode)
    Public IndividualsAdded As New Dictionary(Of Long, Long)
    Public IndividualsChecked As New Dictionary(Of Long, Long)

    ''' <summary>
    ''' ColourTreeHighlight marks added people. TreChart_AfterCheck refuses to tick a node with any
    ''' BackColor, and lvwSpouses_ItemChecked refuses an item in this colour, so the highlight also
    ''' blocks adding someone twice.
    ''' </summary>
    Private ColourTreeHighlight As Color = SystemColors.Highlight
    Private ColourTreeMale As Color = Color.DodgerBlue
    Private ColourTreeFemale As Color = ColorTranslator.FromHtml("#FF4C4C")
    ''' <summary>
    ''' IDs with no node shown are ignored here. IndividualsAddedUpdate also records the ID, so
    ''' CreateNode highlights the person when they are drawn later.
    ''' </summary>
    Public Sub HighlightIndividual(ByVal IndividualID As Long)
        Dim FindNode As TreeNode = Nothing
        If IndividualsDisplayed.TryGetValue(IndividualID, FindNode) Then
            FindNode.BackColor = ColourTreeHighlight
        End If
    End Sub
    Public Sub DeHighlightIndividual(ByVal IndividualID As Long)
        Dim FindNode As TreeNode = Nothing
        If IndividualsDisplayed.TryGetValue(IndividualID, FindNode) Then
            ' Nothing here is Color.Empty, which TreChart_AfterCheck tests with IsEmpty before it
            ' allows ticking again.
            FindNode.BackColor = Nothing
        End If
    End Sub

    Public Sub IndividualsAddedClear()
        TreChart.BeginUpdate()
        ' DeHighlightIndividual leaves the dictionary unchanged, so its keys can be enumerated
        ' while it runs; the clear comes after the loop.
        For Each A As Long In IndividualsAdded.Keys
            DeHighlightIndividual(A)
        Next
        IndividualsAdded.Clear()
        TreChart.EndUpdate()
    End Sub

    Public Sub IndividualsAddedUpdate(ByVal IndividualID As Long)
        TreChart.BeginUpdate()
        ' Negative IDs, including -1, are ignored.
        If IndividualID > -1 Then
            IndividualsAdded(IndividualID) = IndividualID
            HighlightIndividual(IndividualID)
        End If
        TreChart.EndUpdate()
    End Sub

    ''' <summary>
    ''' Set while ClearCheckedNodes unticks nodes, because each Checked = False raises AfterCheck.
    ''' Without it, the handler would remove entries from IndividualsChecked while the loop is still
    ''' enumerating its keys, and would move the selection to every node.
    ''' </summary>
    Private _InClearCheckedNodes As Boolean = False
    Public Sub ClearCheckedNodes()
        ' The drop-down's ticks come from IndividualsChecked, so it is emptied and hidden with
        ' them.
        lvwSpouses.Items.Clear()
        lvwSpouses.Visible = False
        _InClearCheckedNodes = True

        For Each A As Long In IndividualsChecked.Keys
            Dim FoundNode As TreeNode = Nothing
            If IndividualsDisplayed.TryGetValue(A, FoundNode) Then
                FoundNode.Checked = False
            End If
        Next
        IndividualsChecked.Clear()
        ShowMultiSelectToolbar()
        _InClearCheckedNodes = False
    End Sub

#End Region

#Region "Manage_Parent_Nodes_And_Renaming"
    ''' <summary>
    ''' The new person gets a node under each displayed parent, so with both parents shown it
    ''' appears twice and IndividualsDisplayed keeps the later node. The new node starts
    ''' unpopulated, and AfterExpand fills it when its parent is next expanded.
    ''' </summary>
    Public Sub AddNewIndividualIfParentOrSpouseInTree(IndividualID As Long)
        TreChart.BeginUpdate()
        'parent
        Dim Families As List(Of clsGEDCOMTree.FamilyParentStruc) = GL.GetIndividualFamilyParents(IndividualID)
        For Each Family As clsGEDCOMTree.FamilyParentStruc In Families
            Dim ParentNode As TreeNode = Nothing
            If Family.Parent1 <> -1 Then
                If IndividualsDisplayed.TryGetValue(Family.Parent1, ParentNode) Then
                    ParentNode.Nodes.Add(CreateNode(IndividualID))
                End If
            End If
            If Family.Parent2 <> -1 Then
                If IndividualsDisplayed.TryGetValue(Family.Parent2, ParentNode) Then
                    ParentNode.Nodes.Add(CreateNode(IndividualID))
                End If
            End If
        Next

        'spouse
        Dim Spouses As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc) = GL.GetIndividualsSpouses(IndividualID)

        ' Spouses shown in the tree get their " = Name" tail rebuilt by GetNodeText so it includes
        ' the new person.
        For Each Spouse As clsGEDCOMTree.IndividualIDAndFamilyIDStruc In Spouses
            Dim SpouseNode As TreeNode = Nothing
            If Spouse.IndividualID <> -1 Then
                If IndividualsDisplayed.TryGetValue(Spouse.IndividualID, SpouseNode) Then
                    'spouse probably already anyway in there. Just need to update text
                    SpouseNode.Text = GetNodeText(Spouse.IndividualID, True, False)
                End If
            End If
        Next
        TreChart.EndUpdate()
    End Sub
    ''' <summary>
    ''' Rebuilds the text, with dates and spouses, of the node held in IndividualsDisplayed only.
    ''' </summary>
    Public Sub RenameIndividualNode(IndividualID As Long)
        Dim FindNode As TreeNode = Nothing
        If IndividualsDisplayed.TryGetValue(IndividualID, FindNode) Then
            FindNode.Text = GetNodeText(IndividualID, True, False)
        End If
    End Sub
#End Region

#Region "Control_Clicks"
    ''' <summary>
    ''' Any mouse press closes the spouse drop-down, and a right click moves the selection to the
    ''' node under the pointer. NodeSelect is called directly because AfterSelect is not raised when
    ''' that node was already selected. GetNodeAt gives Nothing over empty space, which NodeSelect
    ''' ignores.
    ''' </summary>
    Private Sub TreChart_MouseDown(sender As Object, e As MouseEventArgs) Handles TreChart.MouseDown
        lvwSpouses.Visible = False
        ' If right-clicked
        If e.Button = MouseButtons.Right Then
            ' Select the node at the mouse position.
            TreChart.SelectedNode = TreChart.GetNodeAt(e.X, e.Y)
            NodeSelect(TreChart.SelectedNode)
        End If
    End Sub
    ''' <summary>
    ''' Ticks are dropped before the host hides the tree.
    ''' </summary>
    Private Sub cmdHide_Click(sender As Object, e As System.EventArgs) Handles cmdHide.Click
        'hide the tree
        ClearCheckedNodes()
        RaiseEvent HideTreeClicked()
    End Sub
    ''' <summary>
    ''' Ticking records the ID, but a node with any BackColor is unticked at once. That re-enters
    ''' this handler on the untick branch, where the ID is absent, so only the toolbar refreshes.
    ''' Unticking removes the ID and selects the node. Untagged nodes, and calls during
    ''' ClearCheckedNodes, are ignored.
    ''' </summary>
    Private Sub TreChart_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles TreChart.AfterCheck
        If Not _InClearCheckedNodes AndAlso e.Node.Tag IsNot Nothing Then
            If e.Node.Checked Then
                If e.Node.BackColor.IsEmpty Then
                    If Not (IndividualsChecked.ContainsKey(CType(e.Node.Tag, NodeInfo).IndID)) Then
                        IndividualsChecked(CType(e.Node.Tag, NodeInfo).IndID) = CType(e.Node.Tag, NodeInfo).IndID
                        'also select so that clear all works properly without additional clicks (instead is triggering it)...and is helpful
                        TreChart.SelectedNode = e.Node
                    End If
                Else
                    e.Node.Checked = False
                End If
            Else
                If IndividualsChecked.ContainsKey(CType(e.Node.Tag, NodeInfo).IndID) Then
                    IndividualsChecked.Remove(CType(e.Node.Tag, NodeInfo).IndID)
                    TreChart.SelectedNode = e.Node
                End If
            End If
            ShowMultiSelectToolbar()
        End If
    End Sub
#End Region

#Region "Control_Realign"
    ''' <summary>
    ''' Also runs on FontChanged. Row height scales with the font and the main form's scale
    ''' fraction, never below the base 23 pixels. For example, a 12-point font with a fraction of 1
    ''' gives 1.2, so ItemHeight is CInt(27.6) = 28. The panels are then stretched to the control,
    ''' and the hide button is kept 10 pixels from the right edge.
    ''' </summary>
    Private Sub ASTreeView_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        Dim scaleFrac As Single = 1.0F
        If (ASFont IsNot Nothing) And (ParentForm IsNot Nothing) Then
            scaleFrac = (Me.Font.Size * ScaleFractionCalculate(frmMain) / 10.0F)
            If scaleFrac < 1.0F Then
                scaleFrac = 1.0F
            End If
        End If
        TreChart.ItemHeight = CInt(23 * scaleFrac)
        panTop.Width = Me.Width
        cmdHide.Left = panTop.Width - (cmdHide.Width + 10)

        PanMain.Width = Me.Width
        PanMain.Height = Me.Height - panTop.Height

        cmdAddToEntry.Left = lblMultiSelect.Left + lblMultiSelect.Width + 10
    End Sub
#End Region

#Region "Button_Clicks"
    Private Sub cmdAddToEntry_Click(sender As Object, e As EventArgs) Handles cmdAddToEntry.Click
        RaiseEvent AddChosenClicked()
    End Sub

#End Region

#Region "Spouses"
    ''' <summary>
    ''' Toggles a drop-down list of the selected person's spouses, and a click while it is shown
    ''' hides it. Spouse IDs of -1 are skipped. Each item gets the gender colour, the highlight if
    ''' already added and a tick if already chosen; check boxes appear only with multi-select on.
    ''' </summary>
    Private Sub cmdSpouses_Click(sender As Object, e As EventArgs) Handles cmdSpouses.Click
        If Not lvwSpouses.Visible And TreChart.SelectedNode IsNot Nothing Then
            lvwSpouses.Items.Clear()
            lvwSpouses.CheckBoxes = AllowMultiSelect
            lvwSpouses.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            Dim Spouses As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc) = GL.GetIndividualsSpouses(CType(TreChart.SelectedNode.Tag, NodeInfo).IndID)
            For Each Spouse As clsGEDCOMTree.IndividualIDAndFamilyIDStruc In Spouses
                If Spouse.IndividualID <> -1 Then
                    ' Item(1) declares two elements, so the second column is left unset.
                    Dim Item(1) As String
                    Item(0) = GetNodeText(Spouse.IndividualID, False, False)
                    Dim ListItem As New ListViewItem(Item)

                    Dim SpouseGender As String = GL.GetIndividualGender(Spouse.IndividualID)
                    If SpouseGender = "M" Then
                        ListItem.ForeColor = ColourTreeMale
                    ElseIf SpouseGender = "F" Then
                        ListItem.ForeColor = ColourTreeFemale
                    End If
                    If IndividualsAdded.ContainsKey(Spouse.IndividualID) Then
                        ListItem.BackColor = ColourTreeHighlight
                    End If
                    If IndividualsChecked.ContainsKey(Spouse.IndividualID) Then
                        ListItem.Checked = True
                    End If
                    ' The spouse ID in Tag is what lvwSpouses_ItemChecked and
                    ' lvwSpouses_SelectedIndexChanged read back.
                    ListItem.Tag = Spouse.IndividualID
                    lvwSpouses.Items.Add(ListItem)
                    lvwSpouses.Columns(0).Width = lvwSpouses.Width
                End If
            Next
            ' The final resize sizes the column to the longest text, overriding the per-item width
            ' set in the loop.
            lvwSpouses.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)

            ' Placed directly under the spouse button and brought to the front so it covers the
            ' tree.
            lvwSpouses.Top = cmdSpouses.Top + cmdSpouses.Height
            lvwSpouses.Left = cmdSpouses.Left
            lvwSpouses.BringToFront()
            lvwSpouses.Visible = True
        Else
            lvwSpouses.Visible = False
        End If
    End Sub

    Private Sub lvwSpouses_LostFocus(sender As Object, e As EventArgs) Handles lvwSpouses.LostFocus

    End Sub

    ''' <summary>
    ''' Leaving the control, leaving or clicking the tree, or clicking the top panel all close the
    ''' spouse drop-down.
    ''' </summary>
    Private Sub ASTreeView_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        lvwSpouses.Visible = False
    End Sub

    Private Sub TreChart_MouseLeave(sender As Object, e As EventArgs) Handles TreChart.MouseLeave
        lvwSpouses.Visible = False
    End Sub

    Private Sub TreChart_Click(sender As Object, e As EventArgs) Handles TreChart.Click
        lvwSpouses.Visible = False
    End Sub

    Private Sub panTop_Paint(sender As Object, e As PaintEventArgs) Handles panTop.Paint

    End Sub

    Private Sub panTop_Click(sender As Object, e As EventArgs) Handles panTop.Click
        lvwSpouses.Visible = False
    End Sub

    ''' <summary>
    ''' Spouse ticks go into the same IndividualsChecked as tree ticks, so the toolbar count covers
    ''' both. An item in the highlight colour is unticked at once, and that re-enters here on the
    ''' untick branch, where nothing is removed.
    ''' </summary>
    Private Sub lvwSpouses_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvwSpouses.ItemChecked

        If e.Item.Checked Then
            If e.Item.BackColor <> ColourTreeHighlight Then
                If Not (IndividualsChecked.ContainsKey(CLng(e.Item.Tag))) Then
                    IndividualsChecked(CLng(e.Item.Tag)) = CLng(e.Item.Tag)
                End If
            Else
                e.Item.Checked = False
            End If
        Else
            If IndividualsChecked.ContainsKey(CLng(e.Item.Tag)) Then
                IndividualsChecked.Remove(CLng(e.Item.Tag))
            End If
        End If
        ShowMultiSelectToolbar()

    End Sub

    ''' <summary>
    ''' Only a single selection syncs the main list. A spouse missing from the list clears the main
    ''' list's selection and hides the spouse button.
    ''' </summary>
    Private Sub lvwSpouses_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwSpouses.SelectedIndexChanged
        If lvwSpouses.SelectedItems.Count = 1 Then
            Dim indID As Long = CLng(lvwSpouses.SelectedItems(0).Tag)
            Dim NewSelectIndex As Long = ListboxFindID(frmMain.lstAllIndividuals, indID)
            If NewSelectIndex = -1 Then
                frmMain.lstAllIndividuals.SelectedIndex = 0
                frmMain.lstAllIndividuals.SelectedIndex = -1
                cmdSpouses.Visible = False
                Exit Sub
            End If
            frmMain.SmoothSelectAllIndividuals(NewSelectIndex)
        End If
    End Sub

#End Region

End Class
