Option Explicit On

Imports System.Windows.Forms

Public Class ASLinkedIndividuals
    ''' <summary>
    ''' ID of the individual shown in the editor; -1 means none is chosen, which is also the state
    ''' for a typed "just a name" entry.
    ''' </summary>
    Public CurrentInd As Long = -1
    ''' <summary>
    ''' The three Original* fields hold the parsed text each box showed when it was last filled, and
    ''' serve as baselines: while a box still matches its baseline it is treated as unedited and can
    ''' be re-parsed.
    ''' </summary>
    Private OriginalDescription As String = ""
    Private OriginalDescription2 As String = ""
    Private OriginalNote As String = ""
    ''' <summary>
    ''' The three OriginalUnParsed* fields hold the keyword templates the boxes were parsed from, so
    ''' the boxes can be re-parsed for a different individual.
    ''' </summary>
    Private OriginalUnParsedDescription As String = ""
    Private OriginalUnParsedDescription2 As String = ""
    Private OriginalUnParsedNote As String = ""

    ''' <summary>
    ''' True as soon as the list holds any entry, whatever the editor boxes contain.
    ''' </summary>
    Public ReadOnly Property HasBeenEdited() As Boolean
        Get
            If lstAssociated.Items.Count = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim Params As CreateParams = MyBase.CreateParams
            ' ORs an extra bit into the extended window style before the control's window is
            ' created.
            Params.ExStyle = Params.ExStyle Or &H2000000
            Return Params
        End Get
    End Property

    ''' <summary>
    ''' Skipped in the designer because Clear reads the runtime association type data.
    ''' </summary>
    Private Sub ASLinkedIndividuals_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not Me.DesignMode Then
            'use the Associated Individuals Object
            Clear(True)
        End If
    End Sub

    ''' <summary>
    ''' Short-circuiting AndAlso means the prompt appears only when nothing in the list is selected
    ''' and the editor holds an unconfirmed individual or typed name; the function returns True only
    ''' when the user then picks Cancel.
    ''' </summary>
    Public Function IndividualsNeedToBeSaved() As Boolean
        'Returns TRUE if an associated individual has been entered but not confirmed
        'and the user cancels saving the entry

        If Me.lstAssociated.SelectedIndex = -1 AndAlso _
            (Me.CurrentInd <> -1 Or Me.txtName.Text.Trim <> "") AndAlso _
            Lanlevo_Sources_Functions.ASMessageBox("Are you sure you want to save this entry without confirming changes to the Associated Individuals record?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = Windows.Forms.DialogResult.Cancel Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Resets the list and editor for a new entry; passing False keeps the dropdown as it is.
    ''' </summary>
    Public Sub Clear(Optional CallDisplayAssociationTypes As Boolean = True)
        ' When the entry type is "10" or "01", nothing is reset at all.
        If CurrentEntryType <> "10" And CurrentEntryType <> "01" Then
            'following calls the DisplayAssociationTypes Sub.... this will need to be changed
            'if the way the other controls use the AssocIndividual object is changed!!!
            OriginalUnParsedDescription = ""
            OriginalUnParsedNote = ""
            OriginalUnParsedDescription2 = ""
            ' The parsed baselines are not reset here; DisplayAssociationTypes, through the
            ' dropdown's change handler, sets them again.
            lstAssociated.Items.Clear()
            CurrentInd = -1
            If CallDisplayAssociationTypes = True Then DisplayAssociationTypes()
            CmdDelete.Enabled = False
            cmdSave.Text = "&Add"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the dropdown from the association types for the current entry type and selects the
    ''' remembered default, which in turn drives the change handler and DisplaySelectedType.
    ''' </summary>
    Private Sub DisplayAssociationTypes()
        'selects the AITypes which match this entry type
        Dim Assoc As ModListboxFunctions.strucListbox
        ddlAssociation.Items.Clear()
        ' Only types whose SourceType equals CurrentEntryType are listed, so the dropdown position
        ' differs from the position in AITypes.
        For Each AssocType As clsAssociatedIndividuals.AIType In AssocIndividuals.AITypes
            If AssocType.SourceType = CurrentEntryType Then
                With Assoc
                    .Data = AssocType.Title
                    ' Stores the position in the full AITypes list, so every later
                    ' AITypes(item.Value) lookup reaches the right type even though the dropdown
                    ' is filtered.
                    .Value = AssocIndividuals.AITypes.IndexOf(AssocType)
                End With
                ddlAssociation.Items.Add(Assoc)
            End If
        Next

        If ddlAssociation.Items.Count > 0 Then
            ShowHideAllOptions(True)
            ' The stored default is a position in this filtered dropdown, written by cmdSave_Click
            ' after each save.
            Dim DefaultAssocType As Integer = Opt.GetIntegerValue("AssociatedIndividualDefault", CurrentEntryType)
            ' A stored default past the end falls back to the first item; for example, a default
            ' of 4 with only 3 types listed selects item 0.
            If DefaultAssocType <= ddlAssociation.Items.Count - 1 Then
                ddlAssociation.SelectedIndex = DefaultAssocType
            Else
                ddlAssociation.SelectedIndex = 0
            End If
        Else
            cmdSave.Enabled = False
            ShowHideAllOptions(False)
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides every editor control together; used when the entry type has no association
    ''' types.
    ''' </summary>
    Private Sub ShowHideAllOptions(ByVal Show As Boolean)
        LabName.Visible = Show
        txtName.Visible = Show
        LabDescription.Visible = Show
        txtDescription.Visible = Show
        LabDescription2.Visible = Show
        txtDescription2.Visible = Show
        TxtNote.Visible = Show
        LabNote.Visible = Show
        RadIndividualInFile.Visible = Show
        RadJustAName.Visible = Show
        CmdDelete.Visible = Show
        cmdSave.Visible = Show
        cmdCancel.Visible = Show

    End Sub

    'Used to write the Associated Individuals Rec
    Public ReadOnly Property IndividualsForDisplay() As List(Of AssocIndivid)
        Get
            ' Only entries with IndID > 0 are returned, so typed "just a name" entries (IndID -1)
            ' are left out.
            Dim ReturnValue As New List(Of AssocIndivid)
            For Each AssoIndiv As AssocIndivid In Me.lstAssociated.Items
                If AssoIndiv.IndID > 0 Then
                    ReturnValue.Add(AssoIndiv)
                End If
            Next
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Runs whenever the dropdown selection changes, including when the code sets it; with no
    ''' selection the editor panel and Save are disabled.
    ''' </summary>
    Private Sub ddlAssociation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlAssociation.SelectedIndexChanged
        If Not Me.DesignMode And Not GL Is Nothing And ddlAssociation.SelectedIndex > -1 Then
            'called when the user selects an  Associated Individual Type
            PanAssocInfo.Enabled = True

            Dim ThisAssocType As ModListboxFunctions.strucListbox = CType(ddlAssociation.SelectedItem, ModListboxFunctions.strucListbox)
            ' InFileOption 0 allows only an individual from the file, 1 allows only a typed name,
            ' and 2 allows both with the typed name checked first.
            Select Case AssocIndividuals.AITypes(ThisAssocType.Value).InFileOption
                Case 0
                    Me.RadIndividualInFile.Enabled = True
                    Me.RadIndividualInFile.Checked = True
                    Me.RadJustAName.Enabled = False
                Case 1
                    Me.RadJustAName.Enabled = True
                    Me.RadJustAName.Checked = True
                    Me.RadIndividualInFile.Enabled = False
                Case 2
                    Me.RadJustAName.Enabled = True
                    Me.RadIndividualInFile.Enabled = True
                    Me.RadJustAName.Checked = True
            End Select

            ' Called explicitly because setting Checked to the value it already has raises no
            ' CheckedChanged, and the boxes must still be refreshed for the new type.
            DisplaySelectedType()
            My.Forms.frmMain.EnableDisableSelectIndividualButton()
            cmdSave.Enabled = True
        Else
            PanAssocInfo.Enabled = False
            cmdSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Lays out the boxes for the selected type and mode, fills them with that type's templates,
    ''' parses them and records the results as the new baselines, discarding any individual or text
    ''' in the editor.
    ''' </summary>
    Private Sub DisplaySelectedType()
        'called following change in assocType or In file selection
        If Not Me.DesignMode And ddlAssociation.SelectedIndex > -1 Then

            Dim DescModified As Boolean = True
            Dim NoteModified As Boolean = True
            Dim Description2Modified As Boolean = False

            Dim ThisAssoc As ModListboxFunctions.strucListbox = CType(ddlAssociation.SelectedItem, ModListboxFunctions.strucListbox)
            Dim DescTip As String = ""
            Dim Desc2Tip As String = ""
            Dim NoteTip As String = ""
            ' The second description is hidden first; only the cases that need it show it again.
            LabDescription2.Visible = False
            txtDescription2.Visible = False

            ' In-file mode: the name box is read-only because the name comes from the chosen
            ' individual.
            If RadIndividualInFile.Checked Then
                Me.txtName.ReadOnly = True
                txtName.Text = ""
                ' The chosen individual is cleared, so the templates are parsed below with no
                ' individual (-1).
                CurrentInd = -1

                With AssocIndividuals.AITypes(ThisAssoc.Value)

                    ' Each method sets which boxes will show and the tooltips for them; the
                    ' *Modified flags decide at the end which template is loaded and which boxes
                    ' stay visible.
                    Select Case .InFileMethod
                        Case clsAssociatedIndividuals.enumAssocMethod.AIAssocStruc
                            'Assocation Strucs only used for Godchildren
                            LabDescription2.Text = "Relation:"
                            DescModified = False
                            LabDescription.Visible = False
                            LabDescription2.Visible = True
                            Description2Modified = True
                            txtDescription2.Visible = True

                            LabNote.Text = "Note:"
                            NoteModified = True
                            TxtNote.Visible = True
                            Desc2Tip = "Relationship of the individual to the associated individual e.g. god-child"
                            NoteTip = "The note box can be used to describe the nature of this relationship"

                        Case clsAssociatedIndividuals.enumAssocMethod.AIAssocTwoWayStruc
                            LabDescription.Text = "Indiv:"
                            LabDescription2.Text = "Assoc:"
                            DescModified = True
                            txtDescription.Visible = True

                            LabNote.Text = "Note:"
                            NoteModified = True
                            TxtNote.Visible = True

                            LabDescription.Visible = True
                            LabDescription2.Visible = True
                            txtDescription2.Visible = True
                            Description2Modified = True
                            DescTip = "Relationship of the associated individual to the individual who is the subject of this source e.g. god-parent"
                            Desc2Tip = "Relationship of the individual to the associated individual e.g. god-child"
                            NoteTip = "The note box can be used to describe the nature of this relationship"

                        Case clsAssociatedIndividuals.enumAssocMethod.AICustomEvent
                            LabDescription.Text = "Event:"
                            LabDescription.Visible = True
                            DescModified = True
                            txtDescription.Visible = True

                            LabNote.Text = "Note:"
                            NoteModified = True
                            TxtNote.Visible = True
                            DescTip = "Custom event title"
                            NoteTip = "The note box can be used to describe further details of the association being recorded"

                        Case clsAssociatedIndividuals.enumAssocMethod.AICustomAttr
                            LabDescription.Text = "Attr:"
                            LabDescription.Visible = True
                            LabDescription2.Text = "Value:"
                            txtDescription2.Visible = True
                            DescModified = True
                            txtDescription.Visible = True
                            LabDescription2.Visible = True
                            txtDescription2.Visible = True
                            Description2Modified = True

                            LabNote.Text = "Note:"
                            NoteModified = True
                            TxtNote.Visible = True
                            DescTip = "Custom attribute title"
                            Desc2Tip = "Value for this custom attribute"
                            NoteTip = "The note box can be used to describe further details of the association being recorded"

                        Case clsAssociatedIndividuals.enumAssocMethod.AILocalNote
                            LabDescription.Text = "Desc:"
                            DescModified = True
                            txtDescription.Visible = True
                            LabNote.Text = "Note:"
                            NoteModified = False
                            TxtNote.Visible = False
                            DescTip = "This description will be inserted into a local note attached to the event being recorded, together with the name of the associated person."

                        Case clsAssociatedIndividuals.enumAssocMethod.AILinkedNotes
                            DescModified = False
                            txtDescription.Visible = True
                            LabNote.Text = "Note:"
                            NoteModified = True
                            TxtNote.Visible = False
                            NoteTip = "This note will be created and linked to the associated individual and also the event being recorded."

                        Case clsAssociatedIndividuals.enumAssocMethod.AINotRecorded
                            LabDescription.Text = "Desc:"
                            DescModified = False
                            txtDescription.Visible = False
                            LabNote.Text = "Note:"
                            NoteModified = False
                            TxtNote.Visible = False

                    End Select


                    ' Visible boxes receive the type's in-file template text; hidden ones are
                    ' emptied so no stale text is saved with the entry.
                    If DescModified = True Then
                        txtDescription.Text = .InFileDescription
                    Else
                        txtDescription.Text = ""
                    End If

                    If Description2Modified = True Then
                        txtDescription2.Text = .InFileDescription2
                    Else
                        txtDescription2.Text = ""
                    End If

                    If NoteModified = True Then
                        TxtNote.Text = .InFileNote
                        LabNote.Visible = True
                    Else
                        TxtNote.Text = ""
                        LabNote.Visible = False
                    End If

                End With

            Else

                ' Just-a-name mode: the user types the name, and only the local note and
                ' not-recorded methods are handled here.
                Me.txtName.ReadOnly = False
                txtName.Text = ""
                TxtNote.Text = ""
                CurrentInd = -1

                With AssocIndividuals.AITypes(ThisAssoc.Value)
                    Select Case .JustNameMethod
                        Case clsAssociatedIndividuals.enumAssocMethod.AILocalNote
                            LabDescription.Text = "Desc:"
                            DescModified = True
                            txtDescription.Visible = True
                            LabNote.Text = "Note:"
                            NoteModified = False
                            TxtNote.Visible = False
                            DescTip = "This description will be inserted into a local note attached to the event being recorded, together with the name of the associated person that you enter."
                        Case clsAssociatedIndividuals.enumAssocMethod.AINotRecorded
                            LabDescription.Text = "Desc:"
                            DescModified = False
                            txtDescription.Visible = False
                            LabNote.Text = "Note:"
                            NoteModified = False
                            TxtNote.Visible = False
                    End Select

                    If DescModified = True Then
                        txtDescription.Text = .JustNameDescription
                    Else
                        txtDescription.Text = ""
                    End If

                    If NoteModified = True Then
                        TxtNote.Text = .JustNameNote
                    Else
                        TxtNote.Text = ""
                    End If

                End With

            End If
            ' Each label shares its box's tooltip; an empty string leaves the tooltip blank for
            ' fields this type does not use.
            ToolTip1.SetToolTip(Me.txtDescription, DescTip)
            ToolTip1.SetToolTip(Me.txtDescription2, Desc2Tip)
            ToolTip1.SetToolTip(TxtNote, NoteTip)
            ToolTip1.SetToolTip(Me.LabDescription, DescTip)
            ToolTip1.SetToolTip(Me.LabDescription2, Desc2Tip)
            ToolTip1.SetToolTip(Me.LabNote, NoteTip)

            ' These assignments decide the final visibility, overriding any Visible set inside the
            ' cases above; for example, the linked-notes case ends with the description hidden
            ' because DescModified is False.
            txtDescription.Visible = DescModified
            TxtNote.Visible = NoteModified
            LabNote.Visible = NoteModified

            ' The templates are captured before parsing, since parsing replaces the box text.
            OriginalUnParsedDescription = txtDescription.Text
            OriginalUnParsedNote = TxtNote.Text
            OriginalUnParsedDescription2 = txtDescription2.Text
            ' Force = True parses every visible box even though it no longer matches the old
            ' baseline; the parsed text then becomes the new baseline.
            UpdateDescriptionAndNoteKeywords(CurrentInd, True)
            OriginalDescription = txtDescription.Text
            OriginalNote = TxtNote.Text
            OriginalDescription2 = txtDescription2.Text
        End If
    End Sub

    ''' <summary>
    ''' Linear search over the list; passing -1 returns True whenever any typed-name entry is
    ''' present.
    ''' </summary>
    Public Function IncludesIndividual(ByVal IndividualID As Long) As Boolean
        Dim ReturnValue As Boolean = False
        For Each AsocIndivid As AssocIndivid In lstAssociated.Items
            ' Stops at the first match.
            If AsocIndivid.IndID = IndividualID Then
                ReturnValue = True
                Exit For
            End If
        Next
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Each radio change rebuilds the editor for the newly chosen mode.
    ''' </summary>
    Private Sub Rad_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadIndividualInFile.CheckedChanged, RadJustAName.CheckedChanged
        DisplaySelectedType()
    End Sub

    ''' <summary>
    ''' Entry point for an individual picked elsewhere in the program; it does nothing unless an
    ''' association type is selected.
    ''' </summary>
    Public Sub IndividualSelected(ByVal IndividualID As Long)
        Dim OK As DialogResult = DialogResult.OK
        If Me.ddlAssociation.SelectedIndex >= 0 Then
            ' Confirmation is asked only when replacing a different individual already in the
            ' editor or a name already typed; the first pick of an individual goes through without
            ' a prompt.
            If (IndividualID <> CurrentInd And CurrentInd <> -1) Or _
                (CurrentInd = -1 And txtName.Text <> "") Then OK = ASMessageBox("Are you sure you want to change the associated individual to be " & GL.NameForenamesSurnameID(IndividualID, Opt.GetBooleanValue("Custom ID", "00"), "") & "?", _
                                                                                 "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing)
            If OK = Windows.Forms.DialogResult.OK Then
                'If rad "in file" has not been selected, do it
                If Me.RadIndividualInFile.Checked = False Then RadIndividualInFile.PerformClick()
                ' The in-file radio is switched first because its change rebuilds the editor and
                ' clears CurrentInd; loading the individual afterwards keeps it from being wiped.
                DisplayIndividual(IndividualID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-parses each visible box from its stored template for IndividualID, but only when Force is
    ''' set or the box still equals its baseline, so text the user typed is kept; for example, if
    ''' the parsed text shown for individual 5 is untouched, picking individual 9 re-parses it for
    ''' 9.
    ''' </summary>
    Public Sub UpdateDescriptionAndNoteKeywords(ByVal IndividualID As Long, Optional ByVal Force As Boolean = False)
        'Changes the individual related keywords - i.e. if 'HUSB' etc has been selected.
        If Me.PanAssocInfo.Enabled And Not Me.DesignMode Then
            Dim AutoTextError As clsAutoText.clsAutoTextError
            ' Skipped entirely while the panel is disabled, which is the state when no association
            ' type is selected.
            If txtDescription.Visible And (Force Or OriginalDescription = txtDescription.Text) Then
                AutoTextError = Nothing
                Dim TypeNumber As Integer = 0
                Dim CheckSpecialField As Boolean = True
                If Me.RadIndividualInFile.Checked = True Then
                    Dim ThisAssoc As ModListboxFunctions.strucListbox = CType(ddlAssociation.SelectedItem, ModListboxFunctions.strucListbox)
                    TypeNumber = ThisAssoc.Value
                    ' Custom attribute and custom event descriptions are copied raw from the
                    ' template instead of being parsed.
                    If (AssocIndividuals.AITypes(TypeNumber).InFileMethod = clsAssociatedIndividuals.enumAssocMethod.AICustomAttr Or AssocIndividuals.AITypes(TypeNumber).InFileMethod = clsAssociatedIndividuals.enumAssocMethod.AICustomEvent) Then
                        'Don't parse the keywords as the description should be TAG= when entered into GEDCOM, and be exactly what is entered into the textbox
                        CheckSpecialField = False
                    End If
                End If
                If CheckSpecialField = True Then
                    txtDescription.Text = AutoTextFunctions.ParseTextString _
                    (CurrentEntryType, OriginalUnParsedDescription, AutoTextError, False, IndividualID, False, False, False, 0, Nothing)
                Else
                    txtDescription.Text = OriginalUnParsedDescription
                End If

                ' Updating the baseline makes the next individual change treat this freshly parsed
                ' text as unedited again.
                OriginalDescription = txtDescription.Text
            End If

            ' The second description and the note are always parsed, with no custom attribute or
            ' event exception.
            If txtDescription2.Visible And (Force Or OriginalDescription2 = txtDescription2.Text) Then

                AutoTextError = Nothing
                txtDescription2.Text = AutoTextFunctions.ParseTextString _
                (CurrentEntryType, OriginalUnParsedDescription2, AutoTextError, False, IndividualID, False, False, False, 0, Nothing)

                OriginalDescription2 = txtDescription2.Text
            End If
            If TxtNote.Visible And (Force Or OriginalNote = TxtNote.Text) Then
                AutoTextError = Nothing
                TxtNote.Text = AutoTextFunctions.ParseTextString _
                (CurrentEntryType, OriginalUnParsedNote, AutoTextError, False, IndividualID, False, False, False, 0, Nothing)

                OriginalNote = TxtNote.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-parses the stored fields of every list entry against its own individual, for example
    ''' after names in the file change, skipping fields flagged as edited.
    ''' </summary>
    Public Sub UpdateSavedDecriptionAndNoteKeywords()
        For i As Integer = 0 To lstAssociated.Items.Count - 1
            Dim AutoTextError As clsAutoText.clsAutoTextError = Nothing
            Dim AsocInd As AssocIndivid = CType(lstAssociated.Items(i), AssocIndivid)
            ' Only entries whose description was saved unedited have a template worth re-parsing.
            If AsocInd.DescEdited = False Then
                Dim CheckSpecialField As Boolean = True
                If AsocInd.Method = clsAssociatedIndividuals.enumAssocMethod.AICustomAttr Or AsocInd.Method = clsAssociatedIndividuals.enumAssocMethod.AICustomEvent Then
                    'Don't parse the keywords as the description should be TAG= when entered into GEDCOM, and be exactly what is entered into the textbox
                    CheckSpecialField = False
                End If
                If CheckSpecialField = True Then AsocInd.Description = AutoTextFunctions.ParseTextString _
                (CurrentEntryType, AsocInd.OriginalUnParsedDescription, AutoTextError, False, AsocInd.IndID, False, False, False, 0, Nothing)


            End If
            ' Each field is checked on its own, so one edited field does not stop the others from
            ' being refreshed.
            If AsocInd.Desc2Edited = False Then
                AsocInd.Description2 = AutoTextFunctions.ParseTextString _
                (CurrentEntryType, AsocInd.OriginalUnParsedDescription2, AutoTextError, False, AsocInd.IndID, False, False, False, 0, Nothing)
            End If
            If AsocInd.NoteEdited = False Then
                AsocInd.Note = AutoTextFunctions.ParseTextString _
                (CurrentEntryType, AsocInd.OriginalUnparsedNote, AutoTextError, False, AsocInd.IndID, False, False, False, 0, Nothing)
            End If
            ' Assigning the item back makes the ListBox fetch its ToString text again.
            lstAssociated.Items.Item(i) = AsocInd

        Next
        ' The main form is then asked to rebuild its automatic text from the refreshed entries.
        My.Forms.frmMain.AutoUpdateAutoText()
    End Sub

    ''' <summary>
    ''' Maps a name keyword to the matching name format for IndividualID; an unknown keyword yields
    ''' an empty string.
    ''' </summary>
    Public Function AutoTextKeyWord(ByVal IndividualID As Long, ByVal Keyword As String) As String
        'Called from the parse routine to return the required text for the Keyword
        'e.g. if keyword is SN - just the surname would be returned
        Dim ReturnValue As String = ""
        ' An empty keyword is treated as FULL.
        If Keyword = "" Then Keyword = "FULL"

        Select Case Keyword
            Case "SN_GN"
                ReturnValue = GL.NameSurnameForenames(IndividualID, False, False, "")
            Case "SN_GN.CAPS"
                ReturnValue = GL.NameSurnameForenames(IndividualID, True, False, "")
            Case "FULL"
                ReturnValue = GL.NameForenamesSurname(IndividualID, False, "")
            Case "FULL.CAPS"
                ReturnValue = GL.NameForenamesSurname(IndividualID, True, "")
            Case "SN"
                ReturnValue = GL.NameSurname(IndividualID, False, "")
            Case "SN.CAPS"
                ReturnValue = GL.NameSurname(IndividualID, True, "")
            Case "GN"
                ReturnValue = GL.NameForenames(IndividualID, False, False, False, "")
            Case "GN.CAPS"
                ReturnValue = GL.NameForenames(IndividualID, True, False, False, "")
            ' The CAPS and PERIODS suffixes are detected by substring; for example,
            ' "GN_INIT.CAPSPERIODS" contains both, while "GN_INIT.PERIODS" contains only PERIODS.
            Case "GN_INIT", "GN_INIT.CAPS", "GN_INIT.PERIODS", "GN_INIT.CAPSPERIODS"
                ' The initials are added after the forenames with one space; when the initials are
                ' empty, the forenames are returned alone with no trailing space.
                Dim Inits As String = GL.NameInitials(IndividualID, Keyword.Contains("PERIODS"), True, "")
                ReturnValue = GL.NameForenames(IndividualID, Keyword.Contains("CAPS"), True, False, "") & IIf(Inits = "", "", " " & Inits)
            Case "INIT"
                ReturnValue = GL.NameInitials(IndividualID, False, False, "")
            Case "INIT.PERIODS"
                ReturnValue = GL.NameInitials(IndividualID, True, False, "")

        End Select
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Loads the individual into the editor without asking for confirmation; IndividualSelected is
    ''' the caller that asks.
    ''' </summary>
    Private Sub DisplayIndividual(ByVal IndividualID As Long)
        'Shows the name in the name txtbox for the selected individual
        Me.CurrentInd = IndividualID
        Me.txtName.Text = GL.NameForenamesSurnameID(IndividualID, Opt.GetBooleanValue("Custom ID", "00"), "")

        ' Force = False re-parses only the boxes the user has not changed.
        UpdateDescriptionAndNoteKeywords(IndividualID, False)
    End Sub

    ''' <summary>
    ''' Mirrors whether the in-file radio is enabled, which the dropdown handler sets from the
    ''' type's InFileOption.
    ''' </summary>
    Public ReadOnly Property IndividualSelectable() As Boolean
        Get
            If Me.RadIndividualInFile.Enabled Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shows an error box and returns False at the first missing required value; the required
    ''' fields depend on the mode and on the type's method.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        ' The cast expects a selected type; Save is enabled only after the dropdown handler has
        ' seen one.
        Dim ThisAssoc As ModListboxFunctions.strucListbox = CType(ddlAssociation.SelectedItem, ModListboxFunctions.strucListbox)
        'Checks that minimum data has been entered/individual has been selected
        If Me.RadIndividualInFile.Checked = True Then

            ' In-file mode needs an individual picked from the file, not only typed text.
            If Me.CurrentInd = -1 Then
                ASMessageBox("You must select an individual first", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                Return False
            End If
            ' The same individual can be associated more than once only after the user agrees.
            For Each AssocInd As ASLinkedIndividuals.AssocIndivid In lstAssociated.Items
                If AssocInd.IndID = CurrentInd Then
                    ' The entry being updated is excluded by its position, so re-saving it does
                    ' not count as a duplicate.
                    If lstAssociated.SelectedIndex <> lstAssociated.Items.IndexOf(AssocInd) Then
                        If ASMessageBox("This individual has already been associated as type '" & AssocInd.Title & "'. Are you sure you want to associate them more than once?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) <> Windows.Forms.DialogResult.OK Then
                            Return False
                        End If
                    End If
                End If
            Next

            ' Each method requires the boxes it shows to be filled; AINotRecorded requires nothing
            ' beyond the individual.
            Select Case AssocIndividuals.AITypes(ThisAssoc.Value).InFileMethod
                Case clsAssociatedIndividuals.enumAssocMethod.AIAssocStruc
                    If txtDescription2.Text.Trim = "" Then
                        ASMessageBox("You must enter a description for this association", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                        Return False
                    End If
                Case clsAssociatedIndividuals.enumAssocMethod.AIAssocTwoWayStruc
                    If txtDescription.Text.Trim = "" Or txtDescription2.Text.Trim = "" Then
                        ASMessageBox("You must enter relationship descriptions for both the associated individual and the the individual who is the subject of this entry.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                        Return False
                    End If
                Case clsAssociatedIndividuals.enumAssocMethod.AILinkedNotes
                    If TxtNote.Text.Trim = "" Then
                        ASMessageBox("You must enter text into the linked note", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                        Return False
                    End If
                Case clsAssociatedIndividuals.enumAssocMethod.AICustomEvent
                    If txtDescription.Text.Trim = "" Then
                        ASMessageBox("You must enter a title for this event", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                        Return False
                    End If
                Case clsAssociatedIndividuals.enumAssocMethod.AICustomAttr
                    If txtDescription.Text.Trim = "" Then
                        ASMessageBox("You must enter a title for this attribute", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                        Return False
                    End If
                Case clsAssociatedIndividuals.enumAssocMethod.AILocalNote
                    If txtDescription.Text.Trim = "" Then
                        ASMessageBox("You must enter a description for this local note", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                        Return False
                    End If
            End Select

        Else
            ' Just-a-name mode needs a typed name, plus a description when the method is a local
            ' note.
            If txtName.Text.Trim = "" Then
                ASMessageBox("You must enter a name for this individual first", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                Return False
            End If
            Select Case AssocIndividuals.AITypes(ThisAssoc.Value).JustNameMethod
                Case clsAssociatedIndividuals.enumAssocMethod.AILocalNote
                    If txtDescription.Text.Trim = "" Then
                        ASMessageBox("You must enter a description for this local note", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                        Return False
                    End If
            End Select
        End If

        Return True

    End Function

    ''' <summary>
    ''' Writes the editor into a new entry, or into the selected entry when one is being updated,
    ''' then resets the editor and remembers the dropdown position as this entry type's default.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        'Saves changes to the lstAssociated list
        If ValidateEntry() = True Then
            Dim Assoc As AssocIndivid
            ' A selected list item means the existing entry object is updated in place.
            If Me.lstAssociated.SelectedIndex > -1 Then
                Assoc = CType(Me.lstAssociated.SelectedItem, AssocIndivid)
            Else
                Assoc = New AssocIndivid
            End If

            Dim ThisAssoc As ModListboxFunctions.strucListbox = CType(ddlAssociation.SelectedItem, ModListboxFunctions.strucListbox)
            With Assoc
                .IndID = CurrentInd
                .IndName = txtName.Text
                .Description = txtDescription.Text
                .Description2 = txtDescription2.Text
                .Note = TxtNote.Text
                .Title = AssocIndividuals.AITypes(ThisAssoc.Value).Title
                ' A box still equal to its baseline is saved as unedited together with its
                ' template, so it can be re-parsed later; an edited box keeps whatever template
                ' the entry already held, which is empty for a new entry.
                If txtDescription.Text = OriginalDescription Then
                    .DescEdited = False
                    .OriginalUnParsedDescription = OriginalUnParsedDescription
                Else
                    .DescEdited = True
                End If
                If txtDescription2.Text = OriginalDescription2 Then
                    .Desc2Edited = False
                    .OriginalUnParsedDescription2 = OriginalUnParsedDescription2
                Else
                    .Desc2Edited = True
                End If

                If TxtNote.Text = OriginalNote Then
                    .NoteEdited = False
                    .OriginalUnparsedNote = OriginalUnParsedNote
                Else
                    .NoteEdited = True
                End If

                If Me.RadIndividualInFile.Checked Then
                    ' The stored method follows the radio choice, and CheckExistingRecordsExist
                    ' later compares it with the type's settings.
                    .Method = AssocIndividuals.AITypes(ThisAssoc.Value).InFileMethod
                Else
                    .Method = AssocIndividuals.AITypes(ThisAssoc.Value).JustNameMethod
                End If
            End With
            ' The selection is unchanged since the check above, so this branch matches the one
            ' that chose the entry object.
            If Me.lstAssociated.SelectedIndex = -1 Then
                Me.lstAssociated.Items.Add(Assoc)
            Else
                ' Removing and re-inserting at the same position refreshes the displayed text, and
                ' also clears the selection.
                Dim Index As Integer = Me.lstAssociated.SelectedIndex
                Me.lstAssociated.Items.RemoveAt(Index)
                Me.lstAssociated.Items.Insert(Index, Assoc)
            End If
            ' Clears the editor and reloads the current type's templates, ready for the next
            ' entry.
            cmdCancel_Click(Nothing, Nothing)
            My.Forms.frmMain.AutoUpdateAutoText()

            'Save the default
            If ddlAssociation.SelectedIndex >= 0 Then
                ' Saves the position within the filtered dropdown, which DisplayAssociationTypes
                ' reads back as the default.
                Opt.SetIntegerValue("AssociatedIndividualDefault", ddlAssociation.SelectedIndex, CurrentEntryType, True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes entries whose type title is no longer offered for this entry type, or whose type no
    ''' longer allows the entry's mode or method.
    ''' </summary>
    Public Sub CheckExistingRecordsExist()
        'This is called when the edit association types form closes.
        'It checks that the current records still exist (if they've been edited/deleted)
        'And if not, deletes them from the listbox
        Dim ItemsToDelete As New List(Of Integer)
        Dim Count As Integer = 0
        ' Count tracks each entry's list position, because For Each gives no index.
        For Each AssIndiv As AssocIndivid In Me.lstAssociated.Items
            Dim ConfirmFound As Boolean = False
            For Each Item As ModListboxFunctions.strucListbox In Me.ddlAssociation.Items
                ' Entries are matched to types by title alone.
                If Item.Data = AssIndiv.Title Then
                    Dim ThisType As clsAssociatedIndividuals.AIType = AssocIndividuals.AITypes(Item.Value)
                    If ThisType.SourceType = CurrentEntryType Then
                        ' An in-file entry stays only if the type still allows in-file use (option
                        ' 0 or 2) with the same in-file method.
                        If AssIndiv.IndID > -1 And (ThisType.InFileOption = 0 Or ThisType.InFileOption = 2) Then
                            If AssIndiv.Method = ThisType.InFileMethod Then
                                ConfirmFound = True
                                Exit For
                            End If

                        ElseIf AssIndiv.IndID = -1 And (ThisType.InFileOption = 1 Or ThisType.InFileOption = 2) Then
                            ' A typed-name entry stays only if the type still allows names (option
                            ' 1 or 2) with the same just-name method.
                            If AssIndiv.Method = ThisType.JustNameMethod Then
                                ConfirmFound = True
                                Exit For
                            End If
                        End If
                    End If
                End If
            Next
            If ConfirmFound = False Then
                ' Inserting at the front keeps the positions in descending order; for example,
                ' failures at 1 and 3 give [3, 1].
                ItemsToDelete.Insert(0, Count)
            End If
            Count += 1
        Next

        If ItemsToDelete.Count > 0 Then
            ASMessageBox("As you have made changes to Associated Individual types, " & _
                         ItemsToDelete.Count.ToString & _
                         " of your Associated Individuals will be deleted.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            ' Removing the highest position first keeps the lower positions valid; removing 1
            ' before 3 would shift the later entry.
            For Each Item As Integer In ItemsToDelete
                Me.lstAssociated.Items.RemoveAt(Item)
            Next
            ' The editor is reset, since the entry it showed may have been removed.
            Me.cmdCancel.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' After a reload, removes in-file entries whose individual can no longer be found; typed-name
    ''' entries are never removed here, and ShowMessage = False suppresses the notice.
    ''' </summary>
    Public Sub CheckEntriesFollowingReload(Optional ShowMessage As Boolean = True)
        'This is called when a file reload has happened
        'It checks that the 'in file' associated individuals still exist, and removes them if they don't
        'And if not, deletes them from the listbox
        Dim ItemsToDelete As New List(Of Integer)
        Dim Count As Integer = 0
        For Each AssIndiv As AssocIndivid In Me.lstAssociated.Items
            ' Typed-name entries (IndID -1) have no record to look up.
            If AssIndiv.IndID <> -1 Then
                If GL.FindNodeByID(AssIndiv.IndID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) Is Nothing Then
                    ItemsToDelete.Insert(0, Count)
                End If
            End If
            Count += 1
        Next

        If ItemsToDelete.Count > 0 Then
            If ShowMessage = True Then
                ASMessageBox("Following the reload, " & _
                             ItemsToDelete.Count.ToString & _
                             " of your Associated Individuals no longer exists in your file.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            End If

            ' Positions were inserted at the front and run highest first, as in
            ' CheckExistingRecordsExist, so each removal leaves the positions still to be removed
            ' unchanged.
            For Each Item As Integer In ItemsToDelete
                Me.lstAssociated.Items.RemoveAt(Item)
            Next
            Me.cmdCancel.PerformClick()
        Else
            'The current name might be deleted as part of a reload...
            If CurrentInd > -1 Then
                ' With no entry removed, the editor is still reset if the individual it shows has
                ' gone.
                If GL.FindNodeByID(CurrentInd, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) Is Nothing Then
                    Me.cmdCancel.PerformClick()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected entry into the editor for updating; when the selection is cleared, the
    ''' buttons return to Add mode.
    ''' </summary>
    Private Sub lstAssociated_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAssociated.SelectedIndexChanged
        'displays the selected association for editing
        If Not Me.DesignMode And lstAssociated.SelectedIndex > -1 Then
            Dim thisAssoc As AssocIndivid = CType(lstAssociated.SelectedItem, AssocIndivid)
            ' The dropdown item is found by title; if no item has this title, the editor is left
            ' unchanged.
            Dim Lookfor As Integer = -1
            For Each Item As ModListboxFunctions.strucListbox In ddlAssociation.Items
                If Item.Data = thisAssoc.Title Then
                    Lookfor = ddlAssociation.Items.IndexOf(Item)
                    Exit For
                End If
            Next

            If Lookfor > -1 Then
                ' The dropdown and radio are set before the boxes are filled, because their change
                ' handlers rebuild the editor and clear the boxes.
                ddlAssociation.SelectedIndex = Lookfor
                If thisAssoc.IndID > -1 Then
                    Me.RadIndividualInFile.Checked = True
                Else
                    Me.RadJustAName.Checked = True
                End If
                ' Restored after those handlers, which reset CurrentInd to -1.
                CurrentInd = thisAssoc.IndID
                txtName.Text = thisAssoc.IndName
                Me.txtDescription.Text = thisAssoc.Description
                Me.txtDescription2.Text = thisAssoc.Description2
                TxtNote.Text = thisAssoc.Note

                If thisAssoc.DescEdited = True Then
                    ' A fixed marker text that the box is not expected to hold, so an edited field
                    ' never equals its baseline and stays edited; its stored template is not
                    ' loaded.
                    OriginalDescription = "FDGSSDFGwer"
                Else
                    OriginalDescription = txtDescription.Text
                    OriginalUnParsedDescription = thisAssoc.OriginalUnParsedDescription
                End If
                If thisAssoc.Desc2Edited = True Then
                    OriginalDescription2 = "FDGSSDFGwer"
                Else
                    OriginalDescription2 = txtDescription2.Text
                    OriginalUnParsedDescription2 = thisAssoc.OriginalUnParsedDescription2
                End If
                If thisAssoc.NoteEdited = True Then
                    OriginalNote = "FDGSSDFGwer"
                Else
                    OriginalNote = TxtNote.Text
                    OriginalUnParsedNote = thisAssoc.OriginalUnparsedNote
                End If

                ' Re-parses only the fields not marked as edited, for this entry's individual, and
                ' makes what they now show their baseline. Edited fields keep the mismatch, so an
                ' update keeps them as edited.
                Me.UpdateDescriptionAndNoteKeywords(thisAssoc.IndID, False)
                CmdDelete.Enabled = True
                cmdSave.Text = "&Update"
            End If
        Else
            cmdSave.Text = "&Add"
            CmdDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Also called directly by cmdSave_Click and CmdDelete_Click with Nothing arguments, which are
    ''' not used.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        CurrentInd = -1
        txtName.Text = ""
        txtDescription.Text = ""
        TxtNote.Text = ""
        OriginalUnParsedDescription = ""
        OriginalUnParsedNote = ""
        ' Clearing the selection raises the list handler, which switches the buttons back to Add
        ' mode.
        lstAssociated.SelectedIndex = -1
        CmdDelete.Enabled = False
        cmdSave.Text = "&Add"
        ' Refills the boxes with the current type's templates and baselines.
        DisplaySelectedType()


    End Sub

    ''' <summary>
    ''' Removes the selected entry; the selection change resets the buttons, and the editor and main
    ''' form text are refreshed afterwards.
    ''' </summary>
    Private Sub CmdDelete_Click(sender As Object, e As EventArgs) Handles CmdDelete.Click
        If Me.lstAssociated.SelectedIndex > -1 Then
            ' Removing the item clears the selection, which raises the list handler.
            Me.lstAssociated.Items.RemoveAt(lstAssociated.SelectedIndex)
            DisplaySelectedType()
            My.Forms.frmMain.AutoUpdateAutoText()
        End If
    End Sub

    ''' <summary>
    ''' Builds one text block per title from the listed entries: Parameter "*" takes every title
    ''' with a heading, and any other value takes only entries whose title matches it, ignoring
    ''' case, with no heading. Index 1 puts each name on a new line after a comma, and index 2 joins
    ''' the last two names with " and ".
    ''' </summary>
    Public Function AutoText(ByVal index As Integer, ByVal Parameter As String, ByVal RTF As Boolean) As String
        ' this is the function for use in the XML file
        'Each autotext is created in turn passing the index and the parameter as read from the xml file
        Dim Titles As New List(Of String)
        Dim TextDescription As New List(Of String)
        Dim Count As New List(Of Integer)
        Dim FinalText As String = ""

        ' With RTF off, the heading and normal markers are empty strings, so the result is plain
        ' text.
        Dim RTFHeadON As String = IIf(RTF, AutoTextFunctions.RTFHeadON, "")
        Dim RTFHeadOFF As String = IIf(RTF, AutoTextFunctions.RTFHeadOFF, "")
        Dim RTFNormalON As String = IIf(RTF, AutoTextFunctions.RTFNormalON, "")
        Dim RTFNormalOFF As String = IIf(RTF, AutoTextFunctions.RTFNormalOFF, "")

        For Each AssInd As AssocIndivid In lstAssociated.Items
            ' Entries are grouped by exact title text, while the filter ignores case; titles
            ' differing only in case form separate groups.
            If Parameter = "*" Or AssInd.Title.Equals(Parameter, StringComparison.CurrentCultureIgnoreCase) Then
                Dim IsUsed As Boolean = False
                ' The first entry of a title starts its group, with a count of zero.
                If Not Titles.Contains(AssInd.Title) Then
                    Titles.Add(AssInd.Title)
                    ' bold heading
                    If Parameter = "*" Then
                        ' With "*", each group starts with its title in heading style, then
                        ' switches to normal style for the names.
                        TextDescription.Add(RTFHeadON & AssInd.Title & ": " & RTFHeadOFF & RTFNormalON)
                    Else
                        TextDescription.Add("")
                    End If

                    Count.Add(0)
                    IsUsed = True

                End If
                ' comma or newline
                If Not IsUsed Then
                    ' Later names in a group are separated by ", ", and index 1 adds a line break
                    ' after the comma.
                    TextDescription(Titles.IndexOf(AssInd.Title)) += ", "
                    If index = 1 Then
                        TextDescription(Titles.IndexOf(AssInd.Title)) += vbNewLine
                    End If
                End If

                ' create the name with the link if appropriate
                If RTF And Opt.GetBooleanValue("RTFLinkIndividuals", "00") And AssInd.IndID <> -1 Then
                    ' When RTF and the link option are both on, an in-file individual is written
                    ' as a rec token holding the ID and the escaped current name, instead of plain
                    ' text.
                    TextDescription(Titles.IndexOf(AssInd.Title)) &= "<rec=" & AssInd.IndID.ToString & _
                        ",""" & AutoTextFunctions.EscapeFunctionString(GL.NameForenamesSurname(AssInd.IndID, False, ""), True) & """,text>"
                Else
                    ' Typed-name entries use the stored name, and in-file entries look up the
                    ' individual's current name.
                    TextDescription(Titles.IndexOf(AssInd.Title)) &= IIf(AssInd.IndID = -1, AssInd.IndName, GL.NameForenamesSurname(AssInd.IndID, False, ""))
                End If
                Count(Titles.IndexOf(AssInd.Title)) += 1
            End If
        Next
        ' check the count and change and / to , and building final result
        For Each Text As String In TextDescription
            ' With index 2 and more than one name, the last ", " becomes " and "; for example, "A,
            ' B, C" becomes "A, B and C".
            If Count(TextDescription.IndexOf(Text)) > 1 And index = 2 Then
                Text = Text.Substring(0, Text.LastIndexOf(", ")) + " and " + Text.Substring(Text.LastIndexOf(", ") + 2)
            End If
            If Parameter = "*" Then Text += RTFNormalOFF

            ' Groups are joined with line breaks, and the first group gets none before it.
            If Not FinalText = "" Then FinalText += vbNewLine
            FinalText += Text
        Next
        Return FinalText
    End Function

    ''' <summary>
    ''' Re-lays out the controls by hand when the size or font changes.
    ''' </summary>
    Private Sub ASLinkedIndividuals_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        PanAssocInfo.Left = 3
        PanAssocInfo.Width = Me.Width - (PanAssocInfo.Left + 3)
        ' The editor panel spans the full width, with a 3-pixel margin, and sits at the bottom.
        PanAssocInfo.Top = Me.Height - (PanAssocInfo.Height + 3)

        lstAssociated.Left = LabTitle.Left + LabTitle.Width + 3
        ' The list fills the space between the title label and a 150-pixel strip on the right,
        ' above the panel.
        lstAssociated.Width = Me.Width - (lstAssociated.Left + 150)
        lstAssociated.Height = Me.Height - (PanAssocInfo.Height + lstAssociated.Top + 3)

        LabAssoc.Left = 3
        LabName.Left = 3
        LabDescription.Left = 3
        ' The note column starts just left of the control's horizontal midpoint, and the name and
        ' description boxes end 3 pixels before it.
        LabNote.Left = CInt((Me.Width / 2) - 14)
        ddlAssociation.Left = LabAssoc.Left + LabAssoc.Width + 3
        ddlAssociation.Width = CInt((Me.Width / 2) - (ddlAssociation.Left + 66))
        lnkEdit.Left = ddlAssociation.Left + ddlAssociation.Width + 3
        txtName.Left = LabName.Left + LabName.Width + 20
        txtDescription.Left = txtName.Left
        txtName.Width = LabNote.Left - (txtName.Left + 3)
        txtDescription.Width = txtName.Width
        txtDescription2.Left = txtDescription.Left
        txtDescription2.Width = txtDescription.Width
        TxtNote.Left = LabNote.Left + LabNote.Width + 3
        Call SetControlSizeToRight(TxtNote, 5)
        RadIndividualInFile.Left = TxtNote.Left
        RadJustAName.Left = RadIndividualInFile.Left + RadIndividualInFile.Width + 3

        cmdSave.Left = TxtNote.Left
        cmdCancel.Left = cmdSave.Left + cmdSave.Width + 7
        CmdDelete.Left = cmdCancel.Left + cmdCancel.Width + 7

    End Sub

    ''' <summary>
    ''' Opens the association types editor for the current entry type and title, then rebuilds the
    ''' dropdown, removes entries that no longer fit their types, and reselects the title if it
    ''' still exists.
    ''' </summary>
    Private Sub lnkEdit_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEdit.LinkClicked
        'called when the user clicks an edit link
        'calls the edit association types form
        Dim CurrentTitle As String = ""
        If Me.ddlAssociation.SelectedIndex > -1 Then
            Dim ThisAssoc As ModListboxFunctions.strucListbox = CType(ddlAssociation.SelectedItem, ModListboxFunctions.strucListbox)
            CurrentTitle = ThisAssoc.Data
        End If
        ImageViewerOnTopCheckBefore()
        ' Owned by the parent form, so the modal dialog stays in front of it.
        Dim Edit As New frmAssociatedIndividuals With {
            .Owner = Me.ParentForm,
            .StartPosition = FormStartPosition.WindowsDefaultLocation
        }
        Edit.ShowDialog(CurrentEntryType, CurrentTitle)
        Edit.Dispose()
        ImageViewerOnTopCheckAfter()
        'redisplay the Association types
        DisplayAssociationTypes()
        ' Must follow the dropdown rebuild, because the check matches entries against the
        ' dropdown's items.
        CheckExistingRecordsExist()
        ' Rebuilding the dropdown selected the saved default, so the title in use before the edit
        ' is selected again if it still exists.
        If CurrentTitle <> "" Then
            For Each Item As ModListboxFunctions.strucListbox In Me.ddlAssociation.Items
                If Item.Data = CurrentTitle Then
                    Me.ddlAssociation.SelectedItem = Item
                End If
            Next
        End If

    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged

    End Sub

    ''' <summary>
    ''' One confirmed associated individual as stored in the list; it holds the shown text, the
    ''' method used, and the templates and edited flags needed to re-parse its fields later.
    ''' </summary>
    Public Class AssocIndivid
        Public Title As String = ""
        ''' <summary>
        ''' -1 marks a typed-name entry; any other value is the ID of an individual in the file.
        ''' </summary>
        Public IndID As Long = -1
        Public IndName As String = ""
        Public Description As String = ""
        Public Description2 As String = ""
        Public Note As String = ""

        ''' <summary>
        ''' The in-file or just-name method of the type that was in force when the entry was saved.
        ''' </summary>
        Public Method As clsAssociatedIndividuals.enumAssocMethod
        ''' <summary>
        ''' The edited flags are True when the user changed the parsed text before saving; such a
        ''' field is never re-parsed.
        ''' </summary>
        Public DescEdited As Boolean = False
        Public Desc2Edited As Boolean = False
        Public NoteEdited As Boolean = False

        ''' <summary>
        ''' Templates used to re-parse the unedited fields; they are filled only for fields saved
        ''' unedited.
        ''' </summary>
        Public OriginalUnParsedDescription As String = ""
        Public OriginalUnParsedDescription2 As String = ""
        Public OriginalUnparsedNote As String = ""

        ''' <summary>
        ''' Supplies the list's display text; in-file entries look up the individual's current name
        ''' each time, while typed-name entries show the stored name.
        ''' </summary>
        Public Overrides Function ToString() As String
            If IndID > -1 Then
                Return Title & ": " & GL.NameForenamesSurnameID(IndID, Opt.GetBooleanValue("Custom ID", "00"), "")
            Else
                Return Title & ": " & IndName
            End If
        End Function

    End Class

End Class
