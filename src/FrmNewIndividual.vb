''' <summary>
''' Collects a name, gender and optional custom ID, and adds a new person to the tree as a parent,
''' child, spouse, sibling or unrelated individual of NewIndividual.connectedIndividualID. On load,
''' SetCaptionsTitles picks a Display routine by NewIndividual.Relationship. That routine fills
''' IndividualsFamilies from GL and lists choices in lstFamilies, where each item's Value is an
''' index into IndividualsFamilies or -1 for a new family. Each selection change reruns
''' DisplayIndividualName, which prefills a surname and a default gender. cmdOK_Click validates,
''' then an Add routine reuses the chosen family or creates one, and creates the person with family
''' links.
''' </summary>
Public Class FrmNewIndividual
    ''' <summary>
    ''' Holds the text ShowLastName last placed in txtname. While txtname still equals it, the box
    ''' counts as untouched and may be overwritten with another surname, so anything the user typed
    ''' is never replaced.
    ''' </summary>
    Private OriginalName As String = ""
    ''' <summary>
    ''' Individual/family ID pairs from GL for the connected person, refilled by each Display
    ''' routine. The Value of every lstFamilies item other than -1 indexes this list, so the two
    ''' must stay in step.
    ''' </summary>
    Private IndividualsFamilies As New List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc)
    ''' <summary>
    ''' Read once when the form is created. It decides whether the custom ID field is shown and is
    ''' passed to each GL.NameForenamesSurnameID call used for list captions.
    ''' </summary>
    Private OptCustomID As Boolean = Opt.GetBooleanValue("Custom ID", "00")

    Private Sub FrmNewIndividual_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        ' Nothing in this form reads LabID back. The Add routines take their IDs from
        ' NewOriginalID.
        LabID.Text = CStr(GL.NextIndividualID)
        ' Reset before DisplayIndividualName so that its comparison with the name box, which
        ' SetCaptionsTitles empties, matches and a surname can be prefilled.
        OriginalName = ""

        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        ' Must run before DisplayIndividualName. It clears the name box and fills, and possibly
        ' selects, lstFamilies, and the name and gender defaults are derived from those.
        SetCaptionsTitles()
        DisplayIndividualName()

        chkAddToEntry.Checked = True

        'We only want this control if we are viewing the person from a census entry
        If CurrentEntryType = "01" Then
            chkAddToEntry.Visible = True
        Else
            chkAddToEntry.Visible = False
        End If

    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanFamily.BackColor = ColourSchemeCurrent.ColourPanel
        PanNewIndividual.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp("140", HelpNavigator.Topic, True)
    End Sub
    ''' <summary>
    ''' Places the form's top edge directly below the main window's menu strip and top tool strip
    ''' panel, flush with the main window's left edge. It is called from Shown.
    ''' </summary>
    Private Sub SetStartPosition()

        Me.Top = frmMain.Top + frmMain.MenuStripTop.Height + frmMain.ToolStripContainer1.TopToolStripPanel.Height
        Me.Left = frmMain.Left

    End Sub

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Routes F1 to the same handler as the Help button, passing the sender through and Nothing
        ' as event args.
        If e.KeyCode = Keys.F1 Then
            cmdHelp_Click(sender, Nothing)
        End If

    End Sub

    Private Sub SetCaptionsTitles()
        Dim s As String

        ' Emptied here, and OriginalName is "" from Load, so ShowLastName treats the box as
        ' untouched.
        txtname.Text = ""

        If OptCustomID = True Then
            LabCustomID.Visible = True
            TxtCustomID.Visible = True
        Else
            LabCustomID.Visible = False
            TxtCustomID.Visible = False
        End If
        TxtCustomID.Text = ""

        Select Case NewIndividual.Relationship
            Case StrucNewIndividualToCreate.RelationshipType.RelChild
                Me.Text = "Ancestral Sources - Add Child"
                LabFamilyTopCaption.Text = "Add child to: "
                DisplayAddChildFamilies()
            Case StrucNewIndividualToCreate.RelationshipType.RelParent
                Me.Text = "Ancestral Sources - Add Parent"
                LabFamilyTopCaption.Text = "Available options:"
                DisplayAddParentFamilies()
            Case StrucNewIndividualToCreate.RelationshipType.RelSpouse
                Me.Text = "Ancestral Sources - Add Spouse"
                LabFamilyTopCaption.Text = "Available options: "
                DisplayAddSpouseFamilies()
                ' For a spouse, the gender box defaults to the opposite of the connected person.
                ' Every Add routine maps index 1 to "F" and index 0 to "M", so a male connected
                ' person preselects female. Any other gender value leaves the box as it is.
                s = GL.GetIndividualGender(NewIndividual.connectedIndividualID)
                If s = "M" Then
                    ComGender.SelectedIndex = 1
                ElseIf s = "F" Then
                    ComGender.SelectedIndex = 0
                End If

            Case StrucNewIndividualToCreate.RelationshipType.RelSibling
                Me.Text = "Ancestral Sources - Add Sibling"
                LabFamilyTopCaption.Text = "Add sibling as child of this family: "
                DisplayAddSiblingFamilies()

            ' No family choice applies here, so the family panel is hidden. The controls panel
            ' moves to where the new-person panel was, that panel takes the family panel's place,
            ' and the form shrinks by the family panel's height. lstFamilies stays empty, which
            ' cmdOK_Click accepts for this relationship only.
            Case StrucNewIndividualToCreate.RelationshipType.RelUnrelated
                Me.Text = "Ancestral Sources - Add Unrelated Individual"
                PanControls.Top = PanNewIndividual.Top
                PanNewIndividual.Top = PanFamily.Top
                Me.Height = Me.Height - PanFamily.Height
                PanFamily.Visible = False
            Case Else

        End Select

        ' Auto-selects a sole choice. This raises SelectedIndexChanged and so reruns
        ' DisplayIndividualName for that family.
        If lstFamilies.Items.Count = 1 Then
            lstFamilies.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Lists the families in which the connected person is a child, offering an item for each
    ''' family that still lacks a parent. Entries sharing a FamilyID are collapsed: the first
    ''' supplies SpouseID and the last later match supplies ChildID, with -1 meaning no known
    ''' person.
    ''' </summary>
    Private Sub DisplayAddParentFamilies()
        Dim i, j As Integer
        Dim tmpIndividualsFamilies As clsGEDCOMTree.IndividualIDAndFamilyIDStruc
        Dim NextIndividualsFamilies As clsGEDCOMTree.IndividualIDAndFamilyIDStruc
        Dim ListItem As strucListbox
        Dim FoundFamilyID As Boolean
        Dim SpouseID, ChildID As Long

        IndividualsFamilies.Clear()
        IndividualsFamilies = GL.GetIndividualsParents(NewIndividual.connectedIndividualID)
        lstFamilies.Items.Clear()

        ' No parent family exists yet, so a single -1 item makes AddParent create one.
        If IndividualsFamilies.Count = 0 Then
            ListItem.Data = "Add parent of " & GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, OptCustomID, "")
            ListItem.Value = -1
            lstFamilies.Items.Add(ListItem)
            lstFamilies.SelectedIndex = 0

        Else
            For i = 0 To IndividualsFamilies.Count - 1
                tmpIndividualsFamilies = IndividualsFamilies.Item(i)

                ' Skips FamilyIDs that are already listed. Indexing with ListItem.Value works here
                ' because each item added in this loop carries a real index, not -1.
                FoundFamilyID = False
                For Each ListItem In lstFamilies.Items
                    If IndividualsFamilies.Item(ListItem.Value).FamilyID = tmpIndividualsFamilies.FamilyID Then
                        FoundFamilyID = True
                        Exit For
                    End If
                Next

                If FoundFamilyID = False Then
                    SpouseID = tmpIndividualsFamilies.IndividualID
                    ChildID = -1

                    For j = i + 1 To IndividualsFamilies.Count - 1
                        NextIndividualsFamilies = IndividualsFamilies.Item(j)
                        If NextIndividualsFamilies.FamilyID = tmpIndividualsFamilies.FamilyID Then
                            ChildID = NextIndividualsFamilies.IndividualID
                        End If
                    Next

                    ' Example: entries (5,F1),(7,F1),(-1,F2) give F1 SpouseID 5 and ChildID 7, so
                    ' it gets the "***" caption. F2 gives -1 and -1, so it reads "unknown
                    ' parents". Only the F2 item survives the purge below.
                    If SpouseID = -1 And ChildID = -1 Then
                        ListItem.Data = "Add parent to existing family with unknown parents"
                    ElseIf SpouseID = -1 Then
                        ListItem.Data = "Add spouse/partner to parent " & GL.NameForenamesSurnameID(ChildID, OptCustomID, "")
                    ElseIf ChildID = -1 Then
                        ListItem.Data = "Add spouse/partner to parent " & GL.NameForenamesSurnameID(SpouseID, OptCustomID, "")
                    Else
                        ' The *** prefix marks items that the purge below removes. While they are
                        ' listed, they still stop later entries of that FamilyID from being added.
                        ListItem.Data = "***Family with both parents"
                    End If

                    ' Stores the index of the family's first entry, which AddParent uses to look
                    ' up FamilyID.
                    ListItem.Value = i
                    lstFamilies.Items.Add(ListItem)
                End If
            Next
        End If

        ' Removes every *** item. After each removal the scan restarts at 0, because Remove shifts
        ' the remaining items down.
        i = 0
        Do While i <= lstFamilies.Items.Count - 1
            ListItem = lstFamilies.Items.Item(i)

            If Strings.Left(ListItem.Data, 3) = "***" Then
                lstFamilies.Items.Remove(ListItem)
                i = 0
            Else
                i += 1
            End If
        Loop

        ' No family is left to choose. Cancelling closes the form. Accepting lists a -1 item, so
        ' AddParent creates a further family with the connected person as its child.
        If lstFamilies.Items.Count = 0 Then
            If ASMessageBox("This individual already has a family with two parents. Do you want to add a new family with another set of parents?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                Me.Close()
                Exit Sub
            End If
            ListItem.Data = "Add parent of another family for " & GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, OptCustomID, "")
            ListItem.Value = -1
            lstFamilies.Items.Add(ListItem)
            lstFamilies.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Lists the connected person's spouse families whose partner is unknown (IndividualID -1),
    ''' plus a -1 item that makes AddSpouse create a new family. Families with a known partner are
    ''' not offered.
    ''' </summary>
    Private Sub DisplayAddSpouseFamilies()
        Dim i As Integer
        Dim ListItem As strucListbox

        IndividualsFamilies.Clear()
        IndividualsFamilies = GL.GetIndividualsSpouses(NewIndividual.connectedIndividualID)
        lstFamilies.Items.Clear()

        If IndividualsFamilies.Count = 0 Then
            ListItem.Data = "New spouse for " & GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, OptCustomID, "")
            ListItem.Value = -1
            lstFamilies.Items.Add(ListItem)
        Else

            For i = 0 To IndividualsFamilies.Count - 1
                If IndividualsFamilies.Item(i).IndividualID = -1 Then
                    LabFamilyTopCaption.Text = "Choose family to add spouse to: "
                    ListItem.Data = GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, OptCustomID, "") & " and unknown spouse/partner"
                    ListItem.Value = i
                    lstFamilies.Items.Add(ListItem)
                End If
            Next

            ' Always added after any unknown-partner families, so the list ends with the
            ' new-family choice.
            ListItem.Data = "New spouse and family for " & GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, OptCustomID, "")
            ListItem.Value = -1
            lstFamilies.Items.Add(ListItem)

        End If

        ' With no unknown-partner families only the new-family item exists, and it is selected.
        If lstFamilies.Items.Count = 1 Then
            lstFamilies.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Lists families that a sibling could join as a child: the connected person's own parent
    ''' families, or a -1 item for a new family holding both. Unlike the parent list, families with
    ''' both parents stay listed.
    ''' </summary>
    Private Sub DisplayAddSiblingFamilies()
        Dim i, j As Integer
        Dim tmpIndividualsFamilies As clsGEDCOMTree.IndividualIDAndFamilyIDStruc
        Dim NextIndividualsFamilies As clsGEDCOMTree.IndividualIDAndFamilyIDStruc
        Dim ListItem As strucListbox
        Dim FoundFamilyID As Boolean
        Dim SpouseID, ChildID As Long
        Dim CheckFamilyID As Long = -1
        Dim ConsistantFamilyID As Boolean = False

        IndividualsFamilies.Clear()
        IndividualsFamilies = GL.GetIndividualsParents(NewIndividual.connectedIndividualID)
        lstFamilies.Items.Clear()

        If IndividualsFamilies.Count = 0 Then
            ListItem.Data = "Family of " & GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, OptCustomID, "")
            ListItem.Value = -1
            lstFamilies.Items.Add(ListItem)
            lstFamilies.SelectedIndex = 0
        Else

            'Check if there is only one family that the individual is an orphan of
            For i = 0 To IndividualsFamilies.Count - 1
                tmpIndividualsFamilies = IndividualsFamilies.Item(i)
                ' CheckFamilyID keeps the index of the first entry, which is always 0, and every
                ' later entry's FamilyID is compared with it. ConsistantFamilyID becomes True once
                ' a different FamilyID appears.
                If CheckFamilyID = -1 Then
                    CheckFamilyID = i
                Else
                    If IndividualsFamilies.Item(CheckFamilyID).FamilyID <> tmpIndividualsFamilies.FamilyID Then
                        'There is not just one family that the individual belongs to
                        ConsistantFamilyID = True
                        Exit For
                    End If
                End If
            Next

            ' All entries belong to one family, so one item pointing at entry 0 is listed and
            ' selected, whatever parents that family has.
            If ConsistantFamilyID = False Then
                ListItem.Data = "Family of " & GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, OptCustomID, "")
                ListItem.Value = CheckFamilyID
                lstFamilies.Items.Add(ListItem)
                lstFamilies.SelectedIndex = 0
            Else

                ' Several families: the same collapse as in DisplayAddParentFamilies, giving one
                ' item per FamilyID labelled by its known parents.
                For i = 0 To IndividualsFamilies.Count - 1
                    tmpIndividualsFamilies = IndividualsFamilies.Item(i)

                    FoundFamilyID = False
                    For Each ListItem In lstFamilies.Items
                        If IndividualsFamilies.Item(ListItem.Value).FamilyID = tmpIndividualsFamilies.FamilyID Then
                            FoundFamilyID = True
                            Exit For
                        End If
                    Next

                    If FoundFamilyID = False Then
                        SpouseID = tmpIndividualsFamilies.IndividualID
                        ChildID = -1

                        For j = i + 1 To IndividualsFamilies.Count - 1
                            NextIndividualsFamilies = IndividualsFamilies.Item(j)
                            If NextIndividualsFamilies.FamilyID = tmpIndividualsFamilies.FamilyID Then
                                ChildID = NextIndividualsFamilies.IndividualID
                            End If
                        Next

                        If SpouseID = -1 And ChildID = -1 Then
                            ListItem.Data = "Family with unknown parents"
                        ElseIf SpouseID = -1 Then
                            ListItem.Data = "Family with parent " & GL.NameForenamesSurnameID(ChildID, OptCustomID, "")
                        ElseIf ChildID = -1 Then
                            ListItem.Data = "Family with parent " & GL.NameForenamesSurnameID(SpouseID, OptCustomID, "")
                        ElseIf GL.GetIndividualGender(SpouseID) = "M" Then
                            ListItem.Data = "Family with parents " & GL.NameForenamesSurnameID(SpouseID, OptCustomID, "") & " & " & GL.NameForenamesSurnameID(ChildID, OptCustomID, "")
                        Else
                            ListItem.Data = "Family with parents " & GL.NameForenamesSurnameID(ChildID, OptCustomID, "") & " & " & GL.NameForenamesSurnameID(SpouseID, OptCustomID, "")
                        End If

                        ListItem.Value = i
                        lstFamilies.Items.Add(ListItem)
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lists each spouse family of the connected person, naming the partner or "unknown
    ''' spouse/partner" for IndividualID -1. A final -1 item offers a new family with another
    ''' partner.
    ''' </summary>
    Private Sub DisplayAddChildFamilies()
        Dim ListItem As strucListbox

        IndividualsFamilies.Clear()
        IndividualsFamilies = GL.GetIndividualsSpouses(NewIndividual.connectedIndividualID)
        lstFamilies.Items.Clear()

        ' No spouse families exist, so a single -1 item makes AddChild create a family with the
        ' connected person as the only parent.
        If IndividualsFamilies.Count = 0 Then
            ListItem.Data = GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, OptCustomID, "")
            ListItem.Value = -1
            lstFamilies.Items.Add(ListItem)
            lstFamilies.SelectedIndex = 0
        Else
            Dim i As Integer
            Dim tmpIndividualsFamilies As clsGEDCOMTree.IndividualIDAndFamilyIDStruc

            For i = 0 To IndividualsFamilies.Count - 1
                tmpIndividualsFamilies = IndividualsFamilies.Item(i)
                ListItem.Data = GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, OptCustomID, "") & " and " & IIf(tmpIndividualsFamilies.IndividualID = -1, "unknown spouse/partner", GL.NameForenamesSurnameID(tmpIndividualsFamilies.IndividualID, OptCustomID, ""))
                ListItem.Value = i
                lstFamilies.Items.Add(ListItem)

            Next

            ListItem.Data = GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, OptCustomID, "") & " and another spouse/partner"
            ListItem.Value = -1
            lstFamilies.Items.Add(ListItem)
            ' With exactly one existing family the list has two items, and that family (index 0)
            ' is preselected. With more families the user must choose.
            If lstFamilies.Items.Count <= 2 Then
                lstFamilies.SelectedIndex = 0
            End If

        End If
    End Sub

    ''' <summary>
    ''' Chooses whose surname, if anyone's, to prefill and, for a new parent, a default gender, from
    ''' the connected person and the selected family. It runs on load and on each selection change.
    ''' </summary>
    Private Sub DisplayIndividualName()
        Dim NewIndividualMale As Boolean = False
        Dim ConnectedIndividualID As Long = NewIndividual.connectedIndividualID
        Dim ListItem As strucListbox

        ' A male connected person supplies the surname. Otherwise, if the selected family's listed
        ' person is male, that person's ID replaces ConnectedIndividualID. A Value of -1 (new
        ' family) and an IndividualID of -1 are both skipped.
        If GL.GetIndividualGender(NewIndividual.connectedIndividualID) = "M" Then
            NewIndividualMale = True
        ElseIf lstFamilies.SelectedIndex > -1 Then
            Dim SelectedStrucListbox As strucListbox
            SelectedStrucListbox = lstFamilies.SelectedItem

            If SelectedStrucListbox.Value > -1 Then
                If IndividualsFamilies.Item(SelectedStrucListbox.Value).IndividualID > -1 Then
                    If GL.GetIndividualGender(IndividualsFamilies.Item(SelectedStrucListbox.Value).IndividualID) = "M" Then
                        NewIndividualMale = True
                        ConnectedIndividualID = IndividualsFamilies.Item(SelectedStrucListbox.Value).IndividualID
                    End If
                End If
            End If
        End If

        ' For a new parent, the gender defaults to the opposite of the parent already in the
        ' chosen family. A male existing parent gives index 1 ("F"); any other gender gives index
        ' 0 ("M").
        If NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelParent Then
            If lstFamilies.SelectedIndex > -1 Then
                ListItem = lstFamilies.SelectedItem

                If ListItem.Value > -1 Then
                    If IndividualsFamilies.Item(ListItem.Value).IndividualID > -1 Then
                        If GL.GetIndividualGender(IndividualsFamilies.Item(ListItem.Value).IndividualID) = "M" Then
                            ComGender.SelectedIndex = 1
                        Else
                            ComGender.SelectedIndex = 0
                        End If
                    End If
                End If
            End If
        End If

        ' A surname is prefilled for a child with a male parent and always for a sibling, using
        ' ConnectedIndividualID as chosen above. Passing -1 clears a still-untouched name box.
        If (NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelChild And NewIndividualMale = True) Or NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelSibling Then
            ShowLastName(ConnectedIndividualID)
        Else
            ShowLastName(-1)
        End If

        ' Puts the caret at the very start, before the leading space ShowLastName adds, ready for
        ' forenames.
        txtname.SelectionStart = 0
        txtname.SelectionLength = 0
        txtname.Focus()

    End Sub
    ''' <summary>
    ''' Prefills txtname with " /Surname/" of the given person, or clears it for -1, but only while
    ''' the box still holds OriginalName.
    ''' </summary>
    Private Sub ShowLastName(ByVal IndividualID As Long)
        Dim s As String
        Dim i, j As Integer

        If OriginalName = txtname.Text Then
            If IndividualID = -1 Then
                txtname.Text = ""
                OriginalName = ""
            Else
                ' Example: "John /Smith/" has slashes at 6 and 12, so Mid(s, 6, 7) gives "/Smith/"
                ' and the box becomes " /Smith/". Without two slashes, the box and OriginalName
                ' are left unchanged.
                s = GL.GetNameGedcomFormat(IndividualID)
                i = InStr(s, "/")
                If i > 0 Then
                    j = InStr(i + 1, s, "/")

                    If j > i Then
                        'If the name begins with the surname followed by a slash then of course the original name of the person would be initialised as a space
                        txtname.Text = " " & Mid(s, i, j + 1 - i)
                        ' An empty surname ("//") prefills nothing.
                        If txtname.Text.Trim = "//" Then
                            txtname.Text = ""
                        End If
                        ' Recording what was written lets a later family change replace this
                        ' surname too.
                        OriginalName = txtname.Text
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For a -1 choice, first creates a family with the connected person as its child (CHIL in the
    ''' family, FAMC on the person). Otherwise the chosen family's FamilyID is reused. The new
    ''' person is then linked by FAMS and as HUSB or WIFE.
    ''' </summary>
    Private Sub AddParent()
        Dim TmpListbox As strucListbox = lstFamilies.SelectedItem
        Dim FamilyID As String
        Dim IndividualID, Gender As String

        If TmpListbox.Value = -1 Then
            'New family
            FamilyID = NewOriginalID()
            CreateNewIndividualFamily(FamilyID)
            CreateNewIndividualFamilyHUSBWIFECHILD("CHIL", FamilyID, CStr(NewIndividual.connectedIndividualID))
            CreateNewIndividualFamSorC("FAMC", FamilyID, CStr(NewIndividual.connectedIndividualID))

        Else
            'Existing family
            FamilyID = IndividualsFamilies(TmpListbox.Value).FamilyID
        End If

        'All situations the parent will be a new individual
        IndividualID = NewOriginalID()
        ' Combo index 0 maps to "M" and index 1 to "F"; with nothing selected the gender stays "".
        Gender = ""

        If ComGender.SelectedIndex = 1 Then
            Gender = "F"
        ElseIf ComGender.SelectedIndex = 0 Then
            Gender = "M"
        End If

        CreateNewIndividualGenderCustomID(IndividualID, txtname.Text, Gender, TxtCustomID.Text)

        CreateNewIndividualFamSorC("FAMS", FamilyID, IndividualID)

        ' Any gender other than "M" is recorded as WIFE. cmdOK_Click requires a gender for
        ' parents, so here it is "M" or "F".
        If Gender = "M" Then
            CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyID, IndividualID)
        Else
            CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyID, IndividualID)
        End If

    End Sub
    ''' <summary>
    ''' Makes the same family choice as AddParent, including a new family with the connected person
    ''' as its child. The new person joins that family as a further child, with both CHIL and FAMC
    ''' links.
    ''' </summary>
    Private Sub AddSibling()

        Dim TmpListbox As strucListbox = lstFamilies.SelectedItem
        Dim FamilyID As String
        Dim IndividualID, Gender As String

        If TmpListbox.Value = -1 Then
            'New family
            FamilyID = NewOriginalID()
            CreateNewIndividualFamily(FamilyID)
            CreateNewIndividualFamilyHUSBWIFECHILD("CHIL", FamilyID, CStr(NewIndividual.connectedIndividualID))
            CreateNewIndividualFamSorC("FAMC", FamilyID, CStr(NewIndividual.connectedIndividualID))

        Else
            'Existing family
            FamilyID = IndividualsFamilies(TmpListbox.Value).FamilyID
        End If

        IndividualID = NewOriginalID()
        Gender = ""

        If ComGender.SelectedIndex = 1 Then
            Gender = "F"
        ElseIf ComGender.SelectedIndex = 0 Then
            Gender = "M"
        End If

        CreateNewIndividualGenderCustomID(IndividualID, txtname.Text, Gender, TxtCustomID.Text)

        CreateNewIndividualFamSorC("FAMC", FamilyID, IndividualID)

        CreateNewIndividualFamilyHUSBWIFECHILD("CHIL", FamilyID, IndividualID)

    End Sub

    ''' <summary>
    ''' For a -1 choice, creates a family with the connected person as HUSB if male, otherwise as
    ''' WIFE (unknown gender included), plus its FAMS link. The new person is then added to the
    ''' family as a child.
    ''' </summary>
    Private Sub AddChild()
        Dim TmpListbox As strucListbox = lstFamilies.SelectedItem
        Dim FamilyID As String
        Dim IndividualID, Gender As String


        If TmpListbox.Value = -1 Then
            'New family
            FamilyID = NewOriginalID()
            CreateNewIndividualFamily(FamilyID)
            If GL.GetIndividualGender(NewIndividual.connectedIndividualID) = "M" Then
                CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyID, CStr(NewIndividual.connectedIndividualID))
            Else
                CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyID, CStr(NewIndividual.connectedIndividualID))
            End If
            CreateNewIndividualFamSorC("FAMS", FamilyID, CStr(NewIndividual.connectedIndividualID))
        Else
            'Existing family
            FamilyID = IndividualsFamilies(TmpListbox.Value).FamilyID
        End If

        IndividualID = NewOriginalID()
        Gender = ""

        If ComGender.SelectedIndex = 1 Then
            Gender = "F"
        ElseIf ComGender.SelectedIndex = 0 Then
            Gender = "M"
        End If

        CreateNewIndividualGenderCustomID(IndividualID, txtname.Text, Gender, TxtCustomID.Text)

        CreateNewIndividualFamSorC("FAMC", FamilyID, IndividualID)

        CreateNewIndividualFamilyHUSBWIFECHILD("CHIL", FamilyID, IndividualID)
    End Sub

    ''' <summary>
    ''' The new-family path matches AddChild's. The new person is then linked by FAMS and as HUSB or
    ''' WIFE by their own gender, which cmdOK_Click has required.
    ''' </summary>
    Private Sub AddSpouse()
        Dim TmpListbox As strucListbox = lstFamilies.SelectedItem
        Dim FamilyID As String
        Dim IndividualID, Gender As String


        If TmpListbox.Value = -1 Then
            'New family
            FamilyID = NewOriginalID()
            CreateNewIndividualFamily(FamilyID)
            If GL.GetIndividualGender(NewIndividual.connectedIndividualID) = "M" Then
                CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyID, CStr(NewIndividual.connectedIndividualID))
            Else
                CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyID, CStr(NewIndividual.connectedIndividualID))
            End If
            CreateNewIndividualFamSorC("FAMS", FamilyID, CStr(NewIndividual.connectedIndividualID))
        Else
            'Existing family
            FamilyID = IndividualsFamilies(TmpListbox.Value).FamilyID
        End If

        IndividualID = NewOriginalID()
        Gender = ""

        If ComGender.SelectedIndex = 1 Then
            Gender = "F"
        ElseIf ComGender.SelectedIndex = 0 Then
            Gender = "M"
        End If

        CreateNewIndividualGenderCustomID(IndividualID, txtname.Text, Gender, TxtCustomID.Text)

        CreateNewIndividualFamSorC("FAMS", FamilyID, IndividualID)

        If Gender = "M" Then
            CreateNewIndividualFamilyHUSBWIFECHILD("HUSB", FamilyID, IndividualID)
        Else
            CreateNewIndividualFamilyHUSBWIFECHILD("WIFE", FamilyID, IndividualID)
        End If

    End Sub

    ''' <summary>
    ''' Creates the person alone, with no family links.
    ''' </summary>
    Private Sub AddUnrelated()
        Dim IndividualID, Gender As String


        IndividualID = NewOriginalID()
        Gender = ""

        If ComGender.SelectedIndex = 1 Then
            Gender = "F"
        ElseIf ComGender.SelectedIndex = 0 Then
            Gender = "M"
        End If

        CreateNewIndividualGenderCustomID(IndividualID, txtname.Text, Gender, TxtCustomID.Text)

    End Sub

    ''' <summary>
    ''' Re-derives the prefilled surname and default gender whenever the family choice changes.
    ''' </summary>
    Private Sub lstFamilies_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFamilies.SelectedIndexChanged
        DisplayIndividualName()
    End Sub

    ''' <summary>
    ''' Checks run in order: the name is reformatted, then gender is checked, then the family
    ''' choice. Any failure exits with the form still open; the form closes only after the matching
    ''' Add routine has run.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ErrGender.Clear()

        ' Runs before validation, so the box is reformatted even when an error keeps the form
        ' open.
        txtname.Text = FormatAsGedcomName(txtname.Text)

        If ComGender.SelectedIndex = -1 Then
            ' Spouses and parents must have a gender, since it decides their HUSB or WIFE link.
            ' Other relationships may go ahead without one after a confirmation whose default
            ' answer is No.
            If NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelSpouse Or NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelParent Then
                ErrGender.SetError(ComGender, "You must select gender")
                Exit Sub
            Else
                If ASMessageBox("Are you sure you want to create this individual record without selecting gender?", "Ancestral Sources - New Individual", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.No Then
                    Exit Sub
                End If

            End If
        End If

        ' Every relationship but unrelated needs a selected item, because its Add routine reads
        ' that item's Value. Every relationship except spouse gets the child wording.
        If NewIndividual.Relationship <> StrucNewIndividualToCreate.RelationshipType.RelUnrelated Then
            'Check that a family has been chosen

            If lstFamilies.SelectedIndex = -1 Then
                'Display an error message
                If NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelSpouse Then
                    ASMessageBox("You must choose the family you want to add a spouse to", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                Else
                    'Child
                    ASMessageBox("You must choose the family you wish the child to be added to", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                End If
                Exit Sub
            End If
        End If

        Select Case NewIndividual.Relationship
            Case StrucNewIndividualToCreate.RelationshipType.RelParent
                'Parent
                AddParent()
            Case StrucNewIndividualToCreate.RelationshipType.RelChild
                'Child
                AddChild()
            Case StrucNewIndividualToCreate.RelationshipType.RelSpouse
                'Spouse
                AddSpouse()
            Case StrucNewIndividualToCreate.RelationshipType.RelSibling
                'Sibling
                AddSibling()
            Case StrucNewIndividualToCreate.RelationshipType.RelUnrelated
                AddUnrelated()

        End Select

        Me.Close()

    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtname_LostFocus(sender As Object, e As EventArgs) Handles txtname.LostFocus

    End Sub

    ''' <summary>
    ''' Clears the gender error as soon as a gender is picked.
    ''' </summary>
    Private Sub ComGender_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComGender.SelectedIndexChanged
        ErrGender.Clear()

    End Sub

    Private Sub FrmNewIndividual_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        SetStartPosition()

        MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub

End Class
