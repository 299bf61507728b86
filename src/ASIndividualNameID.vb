''' <summary>
''' Shows one person in a record entry as a user control with name, gender, record ID, optional
''' custom ID, and include and deceased check boxes, all keyed by a numeric ID: -1 means nobody, -10
''' or less means a name with no record, and 0 or more means a person loaded from GL. Setting
''' IndividualID goes through ResetValue and IDUpdated, which fill the fields and pass the ID to
''' matching occupation and marriage controls on frmMain; ResetValue may also clear related controls
''' there. AutoTextKeyWord builds text for a keyword such as "GN_INIT.CAPS". NameChangeCreateRecord
''' and AddNewIndividual write renames and new people into NewRecordsToAdd.
''' </summary>
Public Class ASIndividualNameID
    ''' <summary>
    ''' Each value except NotSpecified doubles as the ddlGender index: IndividualGender maps index 0
    ''' to "F" and 1 to "M". NotSpecified (-1) leaves the list with no selection when it is assigned
    ''' to SelectedIndex.
    ''' </summary>
    Public Enum EnumDefaultGender
        Female = 0
        Male = 1
        NotSpecified = -1
    End Enum

    ' The default gender when creating a new record. 0 = Female, 1 = Male
    Public Event ControlGotFocus(sender As Object)
    ''' <summary>
    ''' Raised with this control whenever the include check box changes, whether the user ticks it
    ''' or code sets it through the Checked property.
    ''' </summary>
    Public Event CheckedChanged(sender As Object)
    ''' <summary>
    ''' Raised after TxtName loses focus, once its text has been reformatted by FormatAsGedcomName.
    ''' </summary>
    Public Event NameLostFocus()
    ''' <summary>
    ''' Edit state last applied through AllowEdit; ResetValue reassigns it at the end so that every
    ''' child control matches it again.
    ''' </summary>
    Private _AllowEdit As Boolean = True
    Private _AllowReset As Boolean = True
    ''' <summary>
    ''' -1 means no individual, -10 or below means a name with no record, and 0 or more means an
    ''' existing record in GL.
    ''' </summary>
    Private _IndividualID As Long = -1
    ''' <summary>
    ''' Starts True, so the first assignment of False through CustomID counts as a change, runs
    ''' CustomIDDisplay and hides the custom ID fields.
    ''' </summary>
    Private _CustomID As Boolean = True
    ''' <summary>
    ''' The type drives the caption, the include box defaults, deceased visibility, which controls a
    ''' reset clears, and which frmMain controls autotext reads.
    ''' </summary>
    Private _IndividualType As EnumIndividualType = EnumIndividualType.IndMain1
    ''' <summary>
    ''' With NotSpecified, new or ungendered people are shown with no gender selected.
    ''' </summary>
    Private _DefaultGender As EnumDefaultGender = EnumDefaultGender.NotSpecified
    ''' <summary>
    ''' Filled by IDUpdated from a matching NewRecordsToAdd entry, and set back to empty by
    ''' IDUpdated for no individual and by ResetValue.
    ''' </summary>
    Private _OriginalValue As String = ""

    Public ReadOnly Property RelationshipDescription() As String

        Get
            ' IndProbateMI shares the caption of IndMain1; any type not listed here yields an
            ' empty string.
            Select Case _IndividualType
                Case EnumIndividualType.IndMain1 : Return "Individual"
                Case EnumIndividualType.IndMain2 : Return "Spouse"
                Case EnumIndividualType.IndMain1Father : Return "Father"
                Case EnumIndividualType.IndMain1Mother : Return "Mother"
                Case EnumIndividualType.IndMain2Father : Return "Spouse Father"
                Case EnumIndividualType.IndMain2Mother : Return "Spouse Mother"
                Case EnumIndividualType.IndInformant : Return "Informant"
                Case EnumIndividualType.IndProbateMI : Return "Individual"
            End Select
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The untrimmed text is tested, so a name box holding only spaces counts as edited, unlike
    ''' ValidateIsEntry, which trims. A just-a-name ID (-10 or below) also counts as edited.
    ''' </summary>
    Public ReadOnly Property HasBeenEdited() As Boolean
        Get
            ' Returns true if the name has any data other than a new reset entry
            If _IndividualID <> -1 Or TxtName.Text <> "" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Property AllowEdit() As Boolean
        Get
            Return _AllowEdit
        End Get
        Set(value As Boolean)
            _AllowEdit = value
            ' The name box becomes read-only rather than disabled, while the gender, custom ID and
            ' deceased controls are disabled. The reset link follows the same flag, and colours
            ' are refreshed to match.
            If value = True Then
                TxtName.ReadOnly = False
                ddlGender.Enabled = True
                txtCID.Enabled = True
                chkDeceased.Enabled = True
            Else
                TxtName.ReadOnly = True
                ddlGender.Enabled = False
                txtCID.Enabled = False
                chkDeceased.Enabled = False

            End If
            lnkReset.Enabled = _AllowEdit
            SetColours()
        End Set
    End Property

    Public Sub SetColours()
        ' Without a current colour scheme nothing is changed, and the colours stay as they are
        ' until SetColours runs again.
        If ColourSchemeCurrent Is Nothing Then Exit Sub
        If _AllowEdit Then
            lblDescription.ForeColor = ColourSchemeCurrent.ColourText
        Else
            lblDescription.ForeColor = ColourSchemeCurrent.ColourDisabled
        End If
        ' The gender and custom ID captions copy lblDescription's colour, so that colour must be
        ' chosen first.
        lblGender.ForeColor = lblDescription.ForeColor
        LabCIDCaption.ForeColor = lblDescription.ForeColor
        Me.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    ''' <summary>
    ''' Only shows or hides the reset link; whether the link is enabled follows AllowEdit instead.
    ''' </summary>
    Public Property AllowReset() As Boolean
        Get
            Return _AllowReset
        End Get
        Set(value As Boolean)
            _AllowReset = value
            lnkReset.Visible = value
        End Set
    End Property

    Public Property OriginalValue() As String
        ' When a name change has been made the original name is recorded here
        Get
            Return _OriginalValue
        End Get
        Set(value As String)
            _OriginalValue = value
        End Set
    End Property

    Public Property DefaultGender() As EnumDefaultGender
        Get
            Return _DefaultGender
        End Get
        Set(value As EnumDefaultGender)
            _DefaultGender = value
            ' Stores the default and immediately selects it in ddlGender, so NotSpecified clears
            ' the selection. ResetValue and IDUpdated use the stored value again for new or
            ' ungendered people.
            ddlGender.SelectedIndex = value
        End Set
    End Property

    Public Property IndividualType() As EnumIndividualType
        Get
            Return _IndividualType
        End Get
        Set(value As EnumIndividualType)
            _IndividualType = value
            ' Whether the deceased box is visible depends on the type, so it is recalculated on
            ' every change.
            ShowHideDeceasedCheckbox()
        End Set
    End Property

    ''' <summary>
    ''' The caption text is held only in lblDescription; RelationshipDescription is separate and
    ''' derived from the type.
    ''' </summary>
    Public Property IndividualCaption() As String
        Get
            Return lblDescription.Text
        End Get
        Set(value As String)
            lblDescription.Text = value
        End Set
    End Property

    ''' <summary>
    ''' showWarning is only passed on to IDUpdated.
    ''' </summary>
    Public Property IndividualID(Optional showWarning As Boolean = True) As Long
        Get
            Return _IndividualID
        End Get
        Set(value As Long)

            ' Moving straight from one existing record to another first resets everything,
            ' including the cascade to related controls. ResetValue itself assigns -1 through this
            ' setter; that inner call only runs the final two lines, so the recursion stops after
            ' one level.
            If _IndividualID > -1 And value > -1 Then
                ResetValue()
            ElseIf value <= -10 Then
                ResetValue()
                Me.LabID.Visible = False
                Me.LabIDCaption.Visible = False
                Me.CustomID = False
                labJustAName.Visible = True
            End If
            ' The value is stored before IDUpdated runs, because IDUpdated reads _IndividualID to
            ' load the person.
            _IndividualID = value
            IDUpdated(showWarning)
        End Set
    End Property

    Public Property Deceased() As Boolean
        Get
            ' Reports True only while the box is both ticked and meant to be visible. In every
            ' other case the getter ends without a Return and gives False.
            If chkDeceased.Checked And DeceasedVisible Then Return True
        End Get
        Set(value As Boolean)
            chkDeceased.Checked = value
        End Set
    End Property

    Public Property IndividualGender() As String
        Get
            ' Index 0 is female and index 1 is male; no selection or any further index gives an
            ' empty string.
            If ddlGender.SelectedIndex = 0 Then
                Return "F"
            ElseIf ddlGender.SelectedIndex = 1 Then
                Return "M"
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            If value = "F" Then
                ddlGender.SelectedIndex = 0
            ElseIf value = "M" Then
                ddlGender.SelectedIndex = 1
            Else
                ' Anything other than "F" or "M", including an empty string, falls back to
                ' DefaultGender, so with NotSpecified the list is left unselected.
                ddlGender.SelectedIndex = DefaultGender
            End If
        End Set
    End Property

    Public Property CustomID() As Boolean
        Get
            Return _CustomID
        End Get
        Set(ByVal value As Boolean)
            ' The display routine runs only on a real change and before the field is stored, so it
            ' receives the new value as a parameter.
            If _CustomID <> value Then CustomIDDisplay(value)
            _CustomID = value
        End Set
    End Property

    Public ReadOnly Property NameChanged() As Boolean
        ' Returns true if this individual has been changed from their original value
        Get
            ' People without a record (-1 or just-a-name) can never count as renamed.
            If _IndividualID <= -1 Then Return False
            ' An exact string comparison between the name GL holds in GEDCOM format and the text
            ' as it stands in the box.
            If GL.GetNameGedcomFormat(_IndividualID) = TxtName.Text Then Return False
            Return True
        End Get

    End Property

    Public Sub UpdateToolTips()
        ' Updates the relevant tooltip for this control depending on whether a parent has been specified
        Dim t As String
        ' The base text describes a full reset. Under entry type "03" it is either extended for
        ' the main two people or replaced for the four parents, matching what lnkReset_LinkClicked
        ' does for them.
        t = "Clear this individual. This will reset the name, gender and ID but will not delete any information from your file. " & vbCrLf
        t = t & "It will also clear other related fields such as occupation, residence, etc."

        If CurrentEntryType = "03" Then
            Select Case _IndividualType
                Case EnumIndividualType.IndMain1, EnumIndividualType.IndMain2
                    t = t & " In addition the parents of this individual will also be reset on the Parents tab."
                Case EnumIndividualType.IndMain1Father, EnumIndividualType.IndMain1Mother, EnumIndividualType.IndMain2Father, EnumIndividualType.IndMain2Mother
                    ' This replaces the text rather than appending to it, because under "03"
                    ' clicking reset on a parent only restores the name from GL.
                    t = "Resets the name back to the original if you have edited it." & vbCrLf & "To clear this parent you will need to reset their child from the Main Details tab."
            End Select
        End If
        ToolTip1.SetToolTip(Me.lnkReset, t)
    End Sub

    Public Sub NameChangeCreateRecord()
        ' Write this rename to memory
        If NameChanged And _IndividualID > -10 Then

            ' If an earlier rename of this person is still pending, NameChangedAlready updates it
            ' in place and nothing new is created.
            If NameChangedAlready() = True Then Exit Sub
            ' Otherwise a new name change record is added, and the unlinked records are copied
            ' into the tree.
            modNewRecords.CreateNewIndividualNameChange(TxtName.Text.Trim, _IndividualID)
            modNewRecords.CopyUnlinkedRecordsToTree()
            ' Find currently selected individual. Renaming to keep them selected as they will be moved in the individuals list
            Dim selectedIndividual As Long = -1

            ' The selected list value is remembered so that the selection can be restored after
            ' the entry is removed and re-added under its new name.
            If My.Forms.frmMain.lstAllIndividuals.SelectedIndex > -1 Then selectedIndividual = CType(My.Forms.frmMain.lstAllIndividuals.SelectedItem, ModListboxFunctions.strucListbox).Value
            Dim templong As Long = ListboxFindValue(My.Forms.frmMain.lstAllIndividuals, _IndividualID)

            ' The list box index is used directly on sortedindividuals, so both must hold the
            ' individuals in the same order. The three option flags control how
            ' AddIndividualToListbox formats the re-added entry.
            If templong > -1 Then
                My.Forms.frmMain.sortedindividuals.RemoveAt(templong)
                modListboxFunctions.AddIndividualToListbox(My.Forms.frmMain.lstAllIndividuals, _IndividualID, Opt.GetBooleanValue("ID Only", "00"), GL, Opt.GetBooleanValue("Date and ID", "00"), Opt.GetBooleanValue("Custom ID", "00"))
                ' The selection is restored only when the renamed person was the one selected.
                If selectedIndividual = _IndividualID Then My.Forms.frmMain.lstAllIndividuals.SelectedIndex = ListboxFindValue(My.Forms.frmMain.lstAllIndividuals, selectedIndividual)
            End If

        End If
    End Sub

    Private Function NameChangedAlready() As Boolean
        ' Check if this name has already been changed
        Dim changedid As Integer = (-1)

        ' Finds the first pending name change whose OriginalValue matches the value
        ' GetOriginalValue gives for this individual as a RecIndividual. changedid stays -1 if
        ' there is none.
        For cnt = 0 To NewRecordsToAdd.Count - 1

            ' Find original value of each NewRecordsToAdd entry
            If NewRecordsToAdd.Item(cnt).RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange And NewRecordsToAdd.Item(cnt).OriginalValue = modNewRecords.GetOriginalValue(_IndividualID, strucNewRecordsToAdd.EnumRecordType.RecIndividual) Then
                changedid = cnt
                Exit For
            End If
        Next

        If changedid = (-1) Then Return False
        ' Found a renamed record
        Dim nra As strucNewRecordsToAdd = NewRecordsToAdd.Item(changedid)
        ' The new trimmed name replaces KeyWord, and the local is assigned back into
        ' NewRecordsToAdd at the same position. The NAME node below the individual node found from
        ' nra.NewValue is then added or amended in GL to match.
        nra.KeyWord = TxtName.Text.Trim
        NewRecordsToAdd.Item(changedid) = nra
        GL.AddorAmendNewNodeBelow(GL.FindNodeByID(nra.NewValue, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual), "NAME", nra.KeyWord, True)
        Return True

    End Function

    Public Property Checked() As Boolean
        ' Returns whether the check box is checked
        Get
            Return chkName.Checked
        End Get

        Set(ByVal value As Boolean)
            ' With no change no handler is called, so setting the same value twice raises nothing.
            If value = chkName.Checked Then Exit Property
            chkName.Checked = value
            chkName_CheckedChanged(Nothing, Nothing)
        End Set
    End Property

    Public Property CheckEnabled() As Boolean
        ' Returns whether the check box is enabled
        Get
            Return chkName.Enabled
        End Get
        Set(ByVal value As Boolean)
            chkName.Enabled = value
        End Set
    End Property

    ' Used to determine whether the deceased checkbox should be shown
    Private DeceasedVisible As Boolean = True

    Private Sub ShowHideDeceasedCheckbox()
        ' Shows or hides the deceased checkbox
        If CurrentEntryType = "03" Or CurrentEntryType = "02" Or CurrentEntryType = "04" Or CurrentEntryType = "05" Or CurrentEntryType = "06" Then
            ' Only entry types 02 to 06 can show the box. The four parent types always show it,
            ' and IndMain2 only under 04 and 05. IndMain2 under 02, 03 or 06 leaves the Select
            ' without Exit Sub and reaches the hiding lines below, as do all other types. Example:
            ' IndMain2 under "03" is hidden.
            Select Case _IndividualType
                Case EnumIndividualType.IndMain2
                    If CurrentEntryType = "04" Or CurrentEntryType = "05" Then
                        chkDeceased.Visible = True
                        DeceasedVisible = True
                        Exit Sub
                    End If
                Case EnumIndividualType.IndMain1Father, EnumIndividualType.IndMain1Mother, EnumIndividualType.IndMain2Father, EnumIndividualType.IndMain2Mother
                    chkDeceased.Visible = True
                    DeceasedVisible = True
                    Exit Sub
            End Select
        End If
        ' DeceasedVisible records the intended visibility, and Deceased and the DECEASED autotext
        ' read it rather than chkDeceased.Visible.
        DeceasedVisible = False
        chkDeceased.Visible = False
    End Sub

    Public Sub IDUpdated(Optional showWarning As Boolean = True)
        ' Updates stuff when ID value changed
        If _IndividualID = -1 Then ' Checks if ID is set to appropriate default value
            ' For no individual the fields return to blank defaults: the ID shows "<N/A>", the
            ' default gender is selected, and any rename or replace state is cleared. Editing is
            ' allowed only under entry types 02 and 06.
            LabID.Text = "<N/A>"
            ddlGender.SelectedIndex = DefaultGender
            ddlGender.Enabled = True
            _OriginalValue = ""
            _ReplaceData = False
            If CurrentEntryType = "02" Or CurrentEntryType = "06" Then AllowEdit = True Else AllowEdit = False
        Else

            ' Check if we have renamed this record
            _OriginalValue = "" ' Assume we haven't renamed
            ' Looks for a new individual already added to the tree whose assigned ID is this one,
            ' and copies that entry's OriginalValue. Only the first match is used, and with no
            ' match the value stays empty.
            For Each nra As strucNewRecordsToAdd In NewRecordsToAdd
                If nra.AddedToTree = True And nra.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual And nra.NewValue = _IndividualID Then
                    _OriginalValue = nra.OriginalValue
                    Exit For
                End If
            Next

            ' Update gender and name
            If GL IsNot Nothing Then
                ' Name, ID and custom ID come from GL; this whole block is skipped when GL is
                ' Nothing, leaving the fields as they were.
                Dim Name As String = GL.GetNameGedcomFormat(_IndividualID)
                TxtName.Text = Name
                LabID.Text = _IndividualID
                txtCID.Text = GL.GetCustomID(_IndividualID)
                Dim UpdateGender As Boolean = False
                Dim Gender As String = GL.GetIndividualGender(_IndividualID)
                ' A recorded gender is shown and locked. With none recorded, the default is shown
                ' and the list stays editable. Example: GL gives "" and DefaultGender is Male, so
                ' "M" is selected and ddlGender ends up enabled.
                If Gender = "M" Or Gender = "F" Then
                    IndividualGender = Gender
                    UpdateGender = False
                Else
                    If DefaultGender = EnumDefaultGender.NotSpecified Then
                        IndividualGender = ""
                    ElseIf DefaultGender = EnumDefaultGender.Female Then
                        IndividualGender = "F"
                    Else
                        IndividualGender = "M"
                    End If
                    UpdateGender = True
                End If
                ' AllowEdit = True enables every child control, so the gender and custom ID lines
                ' must follow it to take effect. The custom ID of an existing record is never
                ' editable here.
                AllowEdit = True
                ddlGender.Enabled = UpdateGender
                txtCID.Enabled = False
            End If

            ' If we've picked a parent in the parents tab then default it to be checked
            If CurrentEntryType = "03" Then
                ' Under "03", a parent's include box takes its starting state from the
                ' DefaultSelectFather or DefaultSelectMother option.
                If _IndividualType = EnumIndividualType.IndMain1Father Or _IndividualType = EnumIndividualType.IndMain2Father Then
                    Me.Checked = Opt.GetBooleanValue("DefaultSelectFather", "03")
                ElseIf _IndividualType = EnumIndividualType.IndMain1Mother Or _IndividualType = EnumIndividualType.IndMain2Mother Then
                    Me.Checked = Opt.GetBooleanValue("DefaultSelectMother", "03")
                End If

            End If
        End If

        ' Passes the ID on to the occupation and marriage status controls for the same person. The
        ' parent controls receive -1 as well when there is no individual, while the main
        ' individual and spouse pass on only real IDs.
        Select Case _IndividualType
            Case EnumIndividualType.IndMain1Father
                My.Forms.frmMain.ConFatherOccupation.IndividualID = _IndividualID
            Case EnumIndividualType.IndMain1Mother
                My.Forms.frmMain.ConMotherOccupation.IndividualID = _IndividualID
            Case EnumIndividualType.IndMain2Father
                My.Forms.frmMain.ConSpouseFatherOccupation.IndividualID = _IndividualID
            Case EnumIndividualType.IndMain2Mother
                My.Forms.frmMain.ConSpouseMotherOccupation.IndividualID = _IndividualID
            Case EnumIndividualType.IndMain1
                If _IndividualID <> -1 Then
                    My.Forms.frmMain.ConIndividualOccupation.IndividualID = _IndividualID
                    My.Forms.frmMain.ConIndividualMarriageStatus.IndividualID = _IndividualID
                End If
            Case EnumIndividualType.IndMain2
                If _IndividualID <> -1 Then
                    My.Forms.frmMain.ConSpouseOccupation.IndividualID = _IndividualID
                    My.Forms.frmMain.ConSpouseMarriageStatus.IndividualID = _IndividualID
                End If

        End Select

    End Sub

    ' Determines whether the data is being replaced
    Private _ReplaceData As Boolean = False
    ''' <summary>
    ''' Cleared by IDUpdated for no individual and by ResetValue; only this setter can turn it on.
    ''' </summary>
    Public Property ReplaceEntry() As Boolean
        Get
            Return _ReplaceData
        End Get
        Set(value As Boolean)
            _ReplaceData = value
        End Set
    End Property

    Private Sub CustomIDDisplay(ByVal NewCustomID As Boolean)
        ' Shows or hides the custom ID fields as required
        If NewCustomID Then
            ' Showing the custom ID row moves the ID label and its caption to fixed positions near
            ' the top. Hiding the row lines them up with the name box and the include check box.
            ' The custom ID text is reloaded from GL only for existing records.
            LabID.Top = 4
            LabIDCaption.Top = 7
            LabCIDCaption.Visible = True
            If _IndividualID > -1 Then txtCID.Text = GL.GetCustomID(_IndividualID)
            txtCID.Visible = True

        Else
            LabID.Top = TxtName.Top
            LabIDCaption.Top = chkName.Top
            LabCIDCaption.Visible = False
            txtCID.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same as ResetValue; with Cascade False only this control is cleared and related controls are
    ''' left alone.
    ''' </summary>
    Public Sub Clear(Optional Cascade As Boolean = True)
        ' Clears this person
        ResetValue(Cascade)
    End Sub

    Public Sub ResetValue(Optional Cascade As Boolean = True)
        ' Sets the value of this individual to nothing
        Me.IndividualID() = -1
        Me.txtCID.Text = ""
        Me.TxtName.Text = ""
        _OriginalValue = "" ' Reset original name
        _ReplaceData = False
        labJustAName.Visible = False
        ' Deceased visibility is recalculated before the box is unticked, so Deceased starts as
        ' False whatever the type.
        ShowHideDeceasedCheckbox()
        Me.Deceased = False
        ddlGender.SelectedIndex = _DefaultGender
        ' Blank people are editable only under entry types 02 and 06; elsewhere the fields stay
        ' locked until IDUpdated loads a record and sets AllowEdit to True.
        If CurrentEntryType = "02" Or CurrentEntryType = "06" Then AllowEdit = True Else AllowEdit = False

        ' With no entry type yet, the include box and the cascade are left alone.
        If CurrentEntryType Is Nothing = False Then

            ' Default include state: the main individual and the informant are always ticked,
            ' every type is ticked under 02 and 06, the spouse is ticked under 03, and all others
            ' are unticked.
            Select Case _IndividualType
                Case EnumIndividualType.IndMain1, EnumIndividualType.IndInformant
                    Me.Checked = True
                Case Else
                    If CurrentEntryType = "02" Or CurrentEntryType = "06" Then
                        Me.Checked = True
                    Else
                        If CurrentEntryType = "03" And _IndividualType = EnumIndividualType.IndMain2 Then
                            Me.Checked = True
                        Else
                            Me.Checked = False
                        End If
                    End If
            End Select

            ' And binds tighter than Or, so citations are cleared for IndMain1 under any entry
            ' type and for IndMain2 only under "03".
            If _IndividualType = EnumIndividualType.IndMain1 Or _IndividualType = EnumIndividualType.IndMain2 And CurrentEntryType = "03" Then CopyCitations.Clear()

            ' The cascade clears the controls tied to this person. Parents call back into the main
            ' person with Cascade False, which stops the chain. Example: resetting IndMain1 under
            ' "03" clears the father, whose reset clears IndMain1 and the mother without
            ' cascading; the mother is then cleared the same way.
            If Cascade = True Then
                If _IndividualType = EnumIndividualType.IndMain1 Then
                    If CurrentEntryType = "03" Then
                        My.Forms.frmMain.ConFatherNameID.Clear()
                        My.Forms.frmMain.ConMotherNameID.Clear()
                        My.Forms.frmMain.ConIndividualMarriageStatus.Clear()

                    ElseIf CurrentEntryType = "05" Or CurrentEntryType = "04" Then
                        My.Forms.frmMain.ConFatherNameID.Clear()
                        My.Forms.frmMain.ConMotherNameID.Clear()
                        My.Forms.frmMain.ConSpouseNameID.Clear()

                    End If

                    My.Forms.frmMain.ConIndividualAgeBirthDay.Clear()
                    My.Forms.frmMain.ConIndividualBirthPlace.Clear()
                    My.Forms.frmMain.ConIndividualOccupation.Clear()
                    My.Forms.frmMain.ConIndividualResidence.Clear()
                ElseIf _IndividualType = EnumIndividualType.IndMain1Father Then
                    If CurrentEntryType = "03" Then
                        My.Forms.frmMain.ConIndividualNameID.Clear(False)
                        My.Forms.frmMain.ConMotherNameID.Clear(False)
                        ' A parent under "03" leaves itself unticked after the cascade, overriding
                        ' the default chosen above.
                        Me.Checked = False

                    ElseIf CurrentEntryType = "02" Or CurrentEntryType = "04" Or CurrentEntryType = "05" Or CurrentEntryType = "06" Then
                        My.Forms.frmMain.ConFatherResidence.Clear()
                    End If

                    My.Forms.frmMain.ConFatherOccupation.Clear()

                ElseIf _IndividualType = EnumIndividualType.IndMain1Mother Then
                    If CurrentEntryType = "03" Then
                        My.Forms.frmMain.ConIndividualNameID.Clear(False)
                        My.Forms.frmMain.ConFatherNameID.Clear(False)
                        Me.Checked = False

                    ElseIf CurrentEntryType = "02" Or CurrentEntryType = "04" Or CurrentEntryType = "05" Or CurrentEntryType = "06" Then
                        My.Forms.frmMain.ConMotherResidence.Clear()
                    End If
                    My.Forms.frmMain.ConMotherOccupation.Clear()

                ElseIf _IndividualType = EnumIndividualType.IndMain2 Then
                    If CurrentEntryType = "03" Then
                        My.Forms.frmMain.ConSpouseFatherNameID.Clear()
                        My.Forms.frmMain.ConSpouseMotherNameID.Clear()
                        My.Forms.frmMain.ConSpouseMarriageStatus.Clear()

                    End If
                    ' The spouse's age, birthplace, occupation and residence are cleared only
                    ' under 03, 04 and 05.
                    If CurrentEntryType = "05" Or CurrentEntryType = "04" Or CurrentEntryType = "03" Then
                        My.Forms.frmMain.ConSpouseAgeBirthDay.Clear()
                        My.Forms.frmMain.ConSpouseBirthPlace.Clear()
                        My.Forms.frmMain.ConSpouseOccupation.Clear()
                        My.Forms.frmMain.ConSpouseResidence.Clear()
                    End If

                ElseIf _IndividualType = EnumIndividualType.IndMain2Father Then
                    ' The spouse's parents cascade only under "03". They clear the spouse and the
                    ' other spouse parent without any further cascade.
                    If CurrentEntryType = "03" Then
                        My.Forms.frmMain.ConSpouseNameID.Clear(False)
                        My.Forms.frmMain.ConSpouseMotherNameID.Clear(False)
                        My.Forms.frmMain.ConSpouseFatherOccupation.Clear()
                        Me.Checked = False
                    End If
                ElseIf _IndividualType = EnumIndividualType.IndMain2Mother Then
                    If CurrentEntryType = "03" Then
                        My.Forms.frmMain.ConSpouseNameID.Clear(False)
                        My.Forms.frmMain.ConSpouseFatherNameID.Clear(False)
                        My.Forms.frmMain.ConSpouseMotherOccupation.Clear()
                        Me.Checked = False
                    End If
                End If
            End If
        End If
        ' The tooltip text depends on the type and entry type. AllowEdit is reassigned to its own
        ' value so that every child control's enabled state and the colours are applied again
        ' after the changes above.
        UpdateToolTips()
        Me.AllowEdit = _AllowEdit
    End Sub

    Private Sub lnkReset_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkReset.LinkClicked
        ' Under "03", the reset link on a parent only restores the name from GL, and does nothing
        ' for a parent with no record. Every other case is a full ResetValue with cascade.
        If CurrentEntryType = "03" Then
            Select Case _IndividualType
                Case EnumIndividualType.IndMain1Father, EnumIndividualType.IndMain1Mother, EnumIndividualType.IndMain2Father, EnumIndividualType.IndMain2Mother
                    If _IndividualID <> -1 Then
                        TxtName.Text = GL.GetNameGedcomFormat(_IndividualID)
                    End If
                Case Else
                    ResetValue()
            End Select
            Exit Sub
        End If
        ResetValue()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Me.DesignMode = False Then
            ' Outside the designer, the include box starts ticked and the control starts in the
            ' reset state.
            chkName.Checked = True
            ResetValue()
        End If
    End Sub

    Private Sub TxtName_LostFocus(sender As Object, e As EventArgs) Handles TxtName.LostFocus
        ' Reformat name in case any whitespace edited
        TxtName.Text = FormatAsGedcomName(TxtName.Text)
        RaiseEvent NameLostFocus()
    End Sub

    Public Function ValidateCheckEntry(messagedescription As String) As Boolean
        ' Display a message if this entry is not recorded as an individual. Messagedescription = description of entry e.g. "a birth"
        ' Returns true if entry is OK to proceed.

        If _IndividualID <> -1 Then
            ' An existing record needs confirming only when its name differs from GL; cancelling
            ' returns False.
            If Me.NameChanged = False Then Return True
            ' Button2 is Cancel in an OKCancel box, so pressing Enter declines the rename.
            If ASMessageBox("Are you sure you want to change the name of individual " & Me.IndividualID.ToString & " from '" & GL.GetNameGedcomFormat(Me.IndividualID) & "' to '" & TxtName.Text.Trim & "'?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then Return False
            Return True
        End If

        ' For new people, a blank name and then a blank gender each get their own confirmation,
        ' and cancelling either one stops with False. Just-a-name IDs also take this path.
        If TxtName.Text.Trim = "" Then ' No name
            If ASMessageBox("Are you sure you want to create " & messagedescription & " without specifying a name?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then Return False

        End If

        If IndividualGender = "" Then ' No gender
            If ASMessageBox("Are you sure you want to create " & messagedescription & " without specifying their gender?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' Counts as an entry unless there is no ID and the name is only whitespace; just-a-name IDs
    ''' always count.
    ''' </summary>
    Public Function ValidateIsEntry() As Boolean
        ' If this is an entry, then return true
        If _IndividualID = -1 And TxtName.Text.Trim = "" Then
            Return False
        End If
        Return True
    End Function

    Public Function ValidateConfirmNoEntry(messagedescription As String) As Boolean
        ' Asks the user to confirm leaving the described item empty; Cancel returns False and OK
        ' returns True.
        If ASMessageBox("You haven't specified " & messagedescription & ". Are you sure this is what you intended?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then Return False
        Return True
    End Function

    Public Function AddNewIndividual() As String
        ' If the individual is marked as edited, but no ID is assigned, then assign a record number to them.
        ' Also update the new record to add to the screen. Return the value of the new individual ID if added, empty string if not

        If _IndividualID > -1 Or _IndividualID <= -10 Then Return "" ' ID already assigned or blank
        ' Only reached for an unassigned ID between -9 and -1; existing records and just-a-name
        ' IDs have already returned "". The new ID is registered with the untrimmed name, the
        ' gender and the custom ID text. _IndividualID is not updated here, so the caller must use
        ' the returned value.
        Dim newID As String = modNewRecords.NewOriginalID
        modNewRecords.CreateNewIndividualGenderCustomID(newID, TxtName.Text, Me.IndividualGender, txtCID.Text)
        Return newID
    End Function

    Public ReadOnly Property IndividualFriendlyName As String
        Get
            ' Returns the name without GEDCOM markup
            Dim tempString As String = TxtName.Text.Trim

            ' A blank name shows "<No Name>". Otherwise GL formats the typed text, with -1 passed
            ' in place of an ID.
            If tempString = "" Then
                tempString = "<No Name>"
            Else
                tempString = GL.NameForenamesSurname(-1, True, tempString)
            End If
            Return tempString
        End Get
    End Property

    Public Function AutoTextKeyWord(ByVal Keyword As String, ByVal SourceTemplateField As Boolean) As String
        ' Works on the trimmed name text, which may be swapped for a married name below.
        Dim t As String = TxtName.Text.Trim
        Dim name As String = ""
        ' This is concatenated on the name
        Dim gender As String = ""
        ' namecreated marks results built from the person's name or identity; only those results
        ' are blanked at the end for an informant given as just a name.
        Dim namecreated As Boolean = False
        ' Used to keep track if we have found a matching keyword that would create a name
        Dim UseEntryType As Boolean = False 'we need to use the entry type which can only be done inside parent object of this object

        ' AndAlso limits the cast to ASProbateMIIndividual to entry type 07. UseEntryType is True
        ' only for that parent's key person, and it gates the will and probate keywords.
        If CurrentEntryType = "07" AndAlso (CType(Me.Parent, ASProbateMIIndividual)).KeyPerson = True Then UseEntryType = True

        ' Get the gender of the first person
        If ddlGender.SelectedIndex > -1 Then
            If ddlGender.SelectedItem.ToString.StartsWith("F") = True Then
                gender = "F"
            Else
                gender = "M"
            End If
        End If
        ' Get the first part of the keyword
        Dim d As Integer = Keyword.IndexOf(".")
        ' Get first part of the keyword
        Dim qword As String = Keyword
        Dim Modifier As String = ""
        ' Splits at the first dot. Example: "GN_INIT.CAPSPERIODS" gives qword "GN_INIT" and
        ' Modifier "CAPSPERIODS"; a keyword without a dot keeps Modifier empty.
        If d > -1 Then
            qword = Keyword.Substring(0, d)
            Modifier = Keyword.Substring(d + 1)
        End If

        ' Override t with married name if necessary
        If gender = "F" And (_IndividualType = EnumIndividualType.IndMain1 Or IndividualType = EnumIndividualType.IndProbateMI) _
                And _IndividualID > -1 And qword <> "SN_ORIGINAL" Then

            ' A woman who is IndMain1 or IndProbateMI and has a record can have her last married
            ' name used instead, if the AutoTextUseMarriedName option is on for this entry type.
            ' Under 07 only the key person gets it. SN_ORIGINAL skips this and always uses the
            ' name box.
            If Opt.GetBooleanValue("AutoTextUseMarriedName", CurrentEntryType) = True Then
                If CurrentEntryType <> "07" OrElse UseEntryType = True Then t = GL.GetLastMarriedName(_IndividualID)
            End If

        End If

        ' Each case either builds name and falls through to the informant check at the end, or
        ' returns directly and skips that check. An unknown keyword or an unsupported modifier
        ' leaves name empty.
        Select Case qword ' Now evaluate what to put in the autotext, modifying for relevant gender of spouse
            Case "SN_GN"
                ' The CAPS modifier becomes GL's capitals flag; GL gets -1 as the ID together with
                ' the chosen text.
                If Modifier = "" Or Modifier = "CAPS" Then
                    name = GL.NameSurnameForenames(-1, Modifier = "CAPS", False, t)
                    namecreated = True
                End If
            Case "FULL"
                If Modifier = "" Or Modifier = "CAPS" Then
                    name = GL.NameForenamesSurname(-1, Modifier = "CAPS", t)
                    namecreated = True
                End If
            Case "SN", "SN_ORIGINAL"
                If Modifier = "" Or Modifier = "CAPS" Then
                    name = GL.NameSurname(-1, Modifier = "CAPS", t)
                    namecreated = True

                End If
            Case "GN"
                If Modifier = "" Or Modifier = "CAPS" Then
                    name = GL.NameForenames(-1, Modifier = "CAPS", False, False, t)
                    namecreated = True
                End If
            ' Result is the forenames plus a space and the initials. The space is left out when
            ' there are no initials.
            Case "GN_INIT"
                ' The CAPS flag goes to the forenames call and the PERIODS flag goes to the
                ' initials call; CAPSPERIODS sets both.
                If Modifier = "" Or Modifier = "CAPS" Or Modifier = "PERIODS" Or Modifier = "CAPSPERIODS" Then
                    Dim inits As String = GL.NameInitials(-1, Modifier = "PERIODS" Or Modifier = "CAPSPERIODS", True, t)
                    name = GL.NameForenames(-1, Modifier = "CAPS" Or Modifier = "CAPSPERIODS", True, False, t) & IIf(inits = "", "", " " & inits)
                    namecreated = True
                End If

            Case "INIT"
                ' INIT accepts only the PERIODS modifier, not CAPS.
                If Modifier = "" Or Modifier = "PERIODS" Then
                    name = GL.NameInitials(-1, Modifier = "PERIODS", False, t)
                    namecreated = True
                End If
            Case "ID"
                ' With no record, a named person gets a placeholder token chosen by type (IndMain1
                ' or IndProbateMI, father, or mother). Other types and a blank name give "".
                ' namecreated stays False for placeholders.
                If _IndividualID = -1 Then ' No individual ID
                    name = ""
                    If t <> "" Then ' Now check that we actually have a name
                        If Me.IndividualType = EnumIndividualType.IndMain1 Or Me.IndividualType = EnumIndividualType.IndProbateMI Then
                            name = "@INDM1@"
                        ElseIf Me.IndividualType = EnumIndividualType.IndMain1Father Then
                            name = "@INDFT@"
                        ElseIf Me.IndividualType = EnumIndividualType.IndMain1Mother Then
                            name = "@INDMT@"

                        End If
                    End If
                Else
                    name = _IndividualID.ToString
                    namecreated = True
                End If

            Case "CUSTOMID"
                ' Text is produced only when CustomID is on, while namecreated follows whether a
                ' record is set.
                If Me.CustomID = True Then name = txtCID.Text.Trim
                If _IndividualID = -1 Then
                    namecreated = False
                Else
                    namecreated = True
                End If

            Case "GENDER"

                ' Each modifier picks a masculine or feminine word from the list gender. With no
                ' gender the word is empty but namecreated is still set; an unlisted modifier
                ' leaves both unset.
                Select Case Modifier
                    Case "" : If gender = "M" Then name = "male" Else If gender = "F" Then name = "female"
                        namecreated = True
                    Case "HISHER" : If gender = "M" Then name = "his" Else If gender = "F" Then name = "her"
                        namecreated = True
                    Case "FATHERMOTHER" : If gender = "M" Then name = "father" Else If gender = "F" Then name = "mother"
                        namecreated = True
                    Case "SONDAUGHTER" : If gender = "M" Then name = "son" Else If gender = "F" Then name = "daughter"
                        namecreated = True
                    Case "BOYGIRL" : If gender = "M" Then name = "boy" Else If gender = "F" Then name = "girl"
                        namecreated = True
                    Case "HUSBANDWIFE" : If gender = "M" Then name = "husband" Else If gender = "F" Then name = "wife"
                        namecreated = True
                    Case "WIDOWERWIDOW" : If gender = "M" Then name = "widower" Else If gender = "F" Then name = "widow"
                        namecreated = True
                End Select

            Case "AGE", "BIRTHDATE"
                Dim picASAge As ASAgeBirthDay
                ' Return age or birth date of individual
                If Me.IndividualType = EnumIndividualType.IndMain1 Then ' Main individual
                    picASAge = My.Forms.frmMain.ConIndividualAgeBirthDay
                ElseIf Me.IndividualType = EnumIndividualType.IndMain2 Then
                    picASAge = My.Forms.frmMain.ConSpouseAgeBirthDay
                ElseIf Me.IndividualType = EnumIndividualType.IndMain1Father Then ' Father
                    picASAge = My.Forms.frmMain.conFatherAgeBirthDay
                ElseIf Me.IndividualType = EnumIndividualType.IndMain1Mother Then ' Mother
                    picASAge = My.Forms.frmMain.ConMotherAgeBirthDay
                ElseIf Me.IndividualType = EnumIndividualType.IndMain2Father Then ' Father
                    picASAge = My.Forms.frmMain.ConSpouseFatherAgeBirthDay
                ElseIf Me.IndividualType = EnumIndividualType.IndMain2Mother Then ' Mother
                    picASAge = My.Forms.frmMain.ConSpouseMotherAgeBirthDay
                ElseIf Me.IndividualType = EnumIndividualType.IndProbateMI Then
                    picASAge = CType(Me.Parent, ASProbateMIIndividual).conAgeBirthDay

                Else
                    Return ""
                End If
                ' A disabled control contributes nothing. AGE needs the SHORT or LONG modifier,
                ' matched against the whole keyword, while BIRTHDATE hands its modifier to
                ' ParseDateTag.
                If picASAge.Enabled = False Then Exit Select
                If Keyword = "AGE.SHORT" Then
                    name = picASAge.txtAge.Text
                ElseIf Keyword = "AGE.LONG" Then
                    name = ReturnFriendlyAge(picASAge.txtAge.Text)
                ElseIf qword = "BIRTHDATE" Then
                    name = AutoTextFunctions.ParseDateTag(picASAge.txtDOB.Text, Modifier)
                End If

            Case "DEATHDATE"
                ' The date source depends on the entry type; other entry types leave name empty.
                If CurrentEntryType = "05" Then ' Death entry
                    name = AutoTextFunctions.ParseDateTag(My.Forms.frmMain.ConRegistrationOrDeathDate.txtEventDate.Text, Modifier)
                ElseIf CurrentEntryType = "04" Then ' Marriage entry
                    name = AutoTextFunctions.ParseDateTag(My.Forms.frmMain.ConEventDate.txtEventDate.Text, Modifier)

                ElseIf CurrentEntryType = "08" Or CurrentEntryType = "07" Then ' MI or probate entries
                    name = AutoTextFunctions.ParseDateTag(CType(Me.Parent, ASProbateMIIndividual).conDeathDateCause.txtEventDate.Text, Modifier)

                End If

            Case "BURIALDATE"
                If CurrentEntryType = "08" Then ' MI entries
                    name = AutoTextFunctions.ParseDateTag(CType(Me.Parent, ASProbateMIIndividual).conBurialDate.txtEventDate.Text, Modifier)
                End If
            Case "WILLDATE"
                ' Will and probate dates are produced only for the key person under 07.
                If CurrentEntryType = "07" And UseEntryType = True Then ' Will
                    name = AutoTextFunctions.ParseDateTag(CType(Me.Parent, ASProbateMIIndividual).conWillProbateDate.txtDate1.Text, Modifier)
                End If
            Case "PROBATEDATE"
                If CurrentEntryType = "07" And UseEntryType = True Then ' Will
                    name = AutoTextFunctions.ParseDateTag(CType(Me.Parent, ASProbateMIIndividual).conWillProbateDate.txtDate2.Text, Modifier)

                End If
            Case "BURIALPLACE" ' MI's only
                ' Other entry types and individual types return "" directly.
                If CurrentEntryType = "08" And Me.IndividualType = EnumIndividualType.IndProbateMI Then
                    name = CType(Me.Parent, ASProbateMIIndividual).conBurialPlace.AutoTextProcess(Modifier, SourceTemplateField)
                Else
                    Return ""
                End If

            Case "BIRTHPLACE"
                Dim picASBirthPlace As ASIndividualBirthPlace
                ' The birthplace control is chosen by type; IndProbateMI uses the parent's control
                ' only while it is visible.
                If IndividualType = EnumIndividualType.IndMain1 Then
                    picASBirthPlace = My.Forms.frmMain.ConIndividualBirthPlace
                ElseIf IndividualType = EnumIndividualType.IndMain2 Then
                    picASBirthPlace = My.Forms.frmMain.ConSpouseBirthPlace
                ElseIf Me.IndividualType = EnumIndividualType.IndMain1Father Then
                    picASBirthPlace = My.Forms.frmMain.conFatherBirthPlace
                ElseIf Me.IndividualType = EnumIndividualType.IndMain1Mother Then
                    picASBirthPlace = My.Forms.frmMain.ConMotherBirthPlace
                ElseIf Me.IndividualType = EnumIndividualType.IndMain2Father Then
                    picASBirthPlace = My.Forms.frmMain.conSpouseFatherBirthPlace
                ElseIf Me.IndividualType = EnumIndividualType.IndMain2Mother Then
                    picASBirthPlace = My.Forms.frmMain.conSpouseMotherBirthPlace
                ElseIf Me.IndividualType = EnumIndividualType.IndProbateMI AndAlso CType(Me.Parent, ASProbateMIIndividual).conBirthPlace.Visible = True Then
                    picASBirthPlace = CType(Me.Parent, ASProbateMIIndividual).conBirthPlace
                Else
                    Return ""
                End If
                name = picASBirthPlace.AutoTextProcess(Modifier, SourceTemplateField)

            Case "DEATHPLACE"
                Dim picASBirthPlace As ASIndividualBirthPlace
                ' Only the main individual under 05, or a visible IndProbateMI death place, gives
                ' a value.
                If IndividualType = EnumIndividualType.IndMain1 And CurrentEntryType = "05" Then
                    picASBirthPlace = My.Forms.frmMain.ConIndividualDeathPlace
                ElseIf Me.IndividualType = EnumIndividualType.IndProbateMI AndAlso CType(Me.Parent, ASProbateMIIndividual).conDeathPlace.Visible = True Then
                    picASBirthPlace = CType(Me.Parent, ASProbateMIIndividual).conDeathPlace
                Else
                    Return ""
                End If
                name = picASBirthPlace.AutoTextProcess(Modifier, SourceTemplateField)

            Case "OCCUPATION"
                Dim currentOcc As ASOccupationControl
                ' Return occupation of individual
                Select Case Me.IndividualType
                    Case Is = EnumIndividualType.IndMain1Father : currentOcc = My.Forms.frmMain.ConFatherOccupation
                    Case Is = EnumIndividualType.IndMain1Mother : currentOcc = My.Forms.frmMain.ConMotherOccupation
                    Case EnumIndividualType.IndMain1 : currentOcc = My.Forms.frmMain.ConIndividualOccupation
                    Case EnumIndividualType.IndMain2 : currentOcc = My.Forms.frmMain.ConSpouseOccupation
                    Case EnumIndividualType.IndMain2Father : currentOcc = My.Forms.frmMain.ConSpouseFatherOccupation
                    Case EnumIndividualType.IndMain2Mother : currentOcc = My.Forms.frmMain.ConSpouseMotherOccupation
                    Case EnumIndividualType.IndProbateMI : currentOcc = (CType(Me.Parent, ASProbateMIIndividual)).conOccupation

                    Case Else : Return "" 'No occupation box to report
                End Select

                name = currentOcc.cmbOccupation.Text

            Case "RESIDENCE"
                Dim currentRes As ASIndividualBirthPlace
                ' Residence controls format their own text through AutoTextProcess with the
                ' modifier; for IndInformant the informant's place is used.
                Select Case Me.IndividualType
                    Case EnumIndividualType.IndMain1Father : currentRes = My.Forms.frmMain.ConFatherResidence
                    Case EnumIndividualType.IndMain1Mother : currentRes = My.Forms.frmMain.ConMotherResidence
                    Case EnumIndividualType.IndMain1 : currentRes = My.Forms.frmMain.ConIndividualResidence
                    Case EnumIndividualType.IndMain2 : currentRes = My.Forms.frmMain.ConSpouseResidence
                    Case EnumIndividualType.IndInformant : currentRes = My.Forms.frmMain.ConInformant.conInformantPlace
                    Case EnumIndividualType.IndProbateMI : currentRes = CType(Me.Parent, ASProbateMIIndividual).conResidence
                    Case Else
                        Return ""
                End Select
                name = currentRes.AutoTextProcess(Modifier, SourceTemplateField)

            Case "WILLPLACE"
                If CurrentEntryType = "07" And UseEntryType = True Then

                    name = CType(Me.Parent, ASProbateMIIndividual).conWillPlace.AutoTextProcess(Modifier, SourceTemplateField)
                Else
                    Return ""
                End If

            Case "PROBATEPLACE"
                If CurrentEntryType = "07" And UseEntryType = True Then
                    name = CType(Me.Parent, ASProbateMIIndividual).conProbatePlace.AutoTextProcess(Modifier, SourceTemplateField)
                Else
                    Return ""
                End If

            Case "MARITALSTATUS"
                'only show marital status and religion if a marriage is available (i.e. either individual or spouse is diplayed). Religion shold return religion
                ' otherwise return "" for both
                If CurrentEntryType = "03" Or CurrentEntryType = "04" Or CurrentEntryType = "05" Then
                    ' The spouse's value is used only under "03", so a spouse under 04 or 05, or
                    ' any other type, returns "". Outside 03, 04 and 05 the case falls through
                    ' with name empty.
                    If Me.IndividualType = EnumIndividualType.IndMain1 Then
                        Return My.Forms.frmMain.ConIndividualMarriageStatus.cmbMarriageStatus.Text
                    ElseIf Me.IndividualType = EnumIndividualType.IndMain2 And CurrentEntryType = "03" Then
                        Return My.Forms.frmMain.ConSpouseMarriageStatus.cmbMarriageStatus.Text

                    End If
                    Return ""
                End If
            Case "RELIGION"

                ' Same rule as MARITALSTATUS, giving the trimmed religion text.
                If CurrentEntryType = "03" Or CurrentEntryType = "04" Or CurrentEntryType = "05" Then
                    If Me.IndividualType = EnumIndividualType.IndMain1 Then
                        Return My.Forms.frmMain.ConIndividualMarriageStatus.txtReligion.Text.Trim
                    ElseIf Me.IndividualType = EnumIndividualType.IndMain2 And CurrentEntryType = "03" Then
                        Return My.Forms.frmMain.ConSpouseMarriageStatus.txtReligion.Text.Trim
                    End If
                    Return ""
                End If
            Case "DECEASED"
                ' Return if individual is deceased
                If (CurrentEntryType = "03" Or CurrentEntryType = "05" Or CurrentEntryType = "04" Or CurrentEntryType = "06" Or CurrentEntryType = "02") AndAlso DeceasedVisible = True And chkDeceased.Enabled = True And chkDeceased.Checked = True Then
                    ' Needs an entry type from 02 to 06, and the deceased box must be intended
                    ' visible, enabled and ticked; otherwise the result is "".
                    Return "(Deceased)"
                Else
                    Return ""
                End If

                ' Return cause of death
                ' Only flag for marriage sources is the spouse died and caused their death.
            Case "CAUSEOFDEATH"
                ' Under 07 and 08 the IndProbateMI parent's cause is used; all other cases fall
                ' through with name empty.
                If CurrentEntryType = "05" Or CurrentEntryType = "04" Then
                    ' Only show cause of death for individual, not spouse
                    If Me.IndividualType = EnumIndividualType.IndMain1 Then Return My.Forms.frmMain.ConCauseofDeath.txtCause.Text.Trim Else Exit Select
                ElseIf (CurrentEntryType = "08" Or CurrentEntryType = "07") And Me.IndividualType = EnumIndividualType.IndProbateMI Then
                    Return (CType(Me.Parent, ASProbateMIIndividual)).conDeathDateCause.txtCause.Text.Trim
                Else
                    Exit Select
                End If
            Case "CAUSECERTIFIED"
                ' The certified text is given only for the main individual under 04 or 05.
                If (CurrentEntryType = "05" Or CurrentEntryType = "04") AndAlso Me.IndividualType = EnumIndividualType.IndMain1 Then
                    Return My.Forms.frmMain.ConCauseofDeath.txtCertified.Text.Trim
                Else
                    Exit Select
                End If
            ' Return description of informant
            Case "DESCRIPTION"
                ' Under 06 the answer follows the birth registration person choice, and uses the
                ' informant description only for Other.
                If CurrentEntryType = "04" Then
                    If Me.IndividualType = EnumIndividualType.IndInformant Then Return My.Forms.frmMain.ConInformant.cmbDescription.Text Else Exit Select
                ElseIf CurrentEntryType = "06" Then
                    Select Case My.Forms.frmMain.conBirthRegistrationPerson.Value
                        Case ASBirthRegistrationPerson.RegistrationPersonEnum.None : Return ""
                        Case ASBirthRegistrationPerson.RegistrationPersonEnum.Father : Return "Father"
                        Case ASBirthRegistrationPerson.RegistrationPersonEnum.Mother : Return "Mother"
                        Case ASBirthRegistrationPerson.RegistrationPersonEnum.Other
                            Return My.Forms.frmMain.ConInformant.cmbDescription.Text
                    End Select
                Else
                    Exit Select
                End If
            ' Return information provider of informant
            Case "INFORMATION"
                If CurrentEntryType = "04" AndAlso Me.IndividualType = EnumIndividualType.IndInformant Then
                    Return My.Forms.frmMain.ConInformant.cmbInformation.Text
                Else
                    Exit Select
                End If
            ' Returns "FATHER" if birth registration person is father
            Case "IDENTITY"
                ' Gives a fixed upper-case word for each registration person choice under 06.
                If CurrentEntryType = "06" Then
                    Select Case My.Forms.frmMain.conBirthRegistrationPerson.Value
                        Case ASBirthRegistrationPerson.RegistrationPersonEnum.None : Return "NONE"
                        Case ASBirthRegistrationPerson.RegistrationPersonEnum.Father : Return "FATHER"
                        Case ASBirthRegistrationPerson.RegistrationPersonEnum.Mother : Return "MOTHER"
                        Case ASBirthRegistrationPerson.RegistrationPersonEnum.Other : Return "OTHER"
                    End Select
                Else
                    Exit Select
                End If

            ' Return name of informant user enters justa name
            Case "JUSTNAME"
                ' And binds tighter than Or, so this means entry type 04, or 06 with Other chosen,
                ' and in both cases only for the informant. When radJustName is not ticked the
                ' case falls through and returns "".
                If (CurrentEntryType = "04" Or CurrentEntryType = "06" And My.Forms.frmMain.conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.Other) AndAlso Me.IndividualType = EnumIndividualType.IndInformant Then
                    If My.Forms.frmMain.ConInformant.radJustName.Checked = True Then
                        Return My.Forms.frmMain.ConInformant.txtInformantName.Text.Trim
                    End If
                Else
                    Exit Select
                End If
            Case "BURIALCREMATION"
                If CurrentEntryType = "08" Then
                    Return CType(Me.Parent, ASProbateMIIndividual).BurialCremationType
                Else
                    Exit Select
                End If
            Case "WILLROLE"
                ' Roles are given only for people other than the key person under 07, the reverse
                ' of the rule for will and probate dates.
                If CurrentEntryType = "07" And UseEntryType = False Then
                    Return CType(Me.Parent, ASProbateMIIndividual).conWillProbateRole.cmbRole1.Text
                Else
                    Exit Select
                End If
            Case "PROBATEROLE"
                If CurrentEntryType = "07" And UseEntryType = False Then
                    Return CType(Me.Parent, ASProbateMIIndividual).conWillProbateRole.cmbRole2.Text
                Else
                    Exit Select
                End If
            Case "WILLNOTE"
                ' Notes under 07 are returned for any person, key or not.
                If CurrentEntryType = "07" Then

                    Return CType(Me.Parent, ASProbateMIIndividual).conWillNote.Notetext
                Else
                    Exit Select
                End If
            Case "PROBATENOTE"
                If CurrentEntryType = "07" Then

                    Return CType(Me.Parent, ASProbateMIIndividual).conProbateNote.Notetext
                Else
                    Exit Select
                End If


            Case "POSSESSIONNOTE"
                If CurrentEntryType = "07" Then
                    Return CType(Me.Parent, ASProbateMIIndividual).conPossessionNote.Notetext
                Else
                    Exit Select
                End If
            Case "VALUENOTE"
                If CurrentEntryType = "07" Then
                    Return CType(Me.Parent, ASProbateMIIndividual).conValueNote.Notetext
                Else
                    Exit Select
                End If
        End Select

        ' Return the name

        ' Only return name anonymous informant if showinformantname = false
        If CurrentEntryType = "04" AndAlso _IndividualType = EnumIndividualType.IndInformant And namecreated = True Then
            ' An informant given as just a name under 04 has every name-derived result blanked, so
            ' only JUSTNAME and the direct returns above give text for them.
            If My.Forms.frmMain.ConInformant.radJustName.Checked = True Then name = ""
        End If

        Return name

    End Function

    Private Sub TxtName_TextChanged(sender As Object, e As EventArgs) Handles TxtName.TextChanged
        ' Every keystroke refreshes frmMain's source title decision and autotext, so keywords read
        ' from this control stay current.
        My.Forms.frmMain.UpdateSourceTitleDecision()
        My.Forms.frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub LabID_Click(sender As Object, e As System.EventArgs) Handles LabID.Click
        If _IndividualID <> -1 Then
            ' Can't be clicked by user and set up anyway using _IndividualID - otherwise it'll trigger the Index Changed event and loop indefinitely!
            Dim IndexPosition As Long = ListboxFindValue(My.Forms.frmMain.lstAllIndividuals, _IndividualID)
            If IndexPosition > -1 Then My.Forms.frmMain.lstAllIndividuals.SelectedIndex = IndexPosition
        End If
        ' ControlGotFocus is raised even when there is no record to select.
        RaiseEvent ControlGotFocus(Me)
    End Sub


    Private Sub ddlGender_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ddlGender.SelectedIndexChanged

        ' Skips the refresh when frmMain is Nothing.
        If My.Forms.frmMain Is Nothing Then Exit Sub

        My.Forms.frmMain.UpdateSourceTitleDecision()
        My.Forms.frmMain.AutoUpdateAutoText()
    End Sub

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim Params As CreateParams = MyBase.CreateParams
            ' WS_EX_COMPOSITED makes Windows paint the control and its children bottom to top with
            ' double buffering, which reduces flicker while they are moved.
            Params.ExStyle = Params.ExStyle Or &H2000000 ' WS_EX_COMPOSITED
            Return Params
        End Get
    End Property

    Private Sub ASIndividualNameID_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lays out the fields once on load; redraw gives callers the same layout.
        ASIndividualNameID_Resize(Nothing, Nothing)
    End Sub

    Public Sub redraw()

        ASIndividualNameID_Resize(Nothing, Nothing)
    End Sub

    Public Sub ASIndividualNameID_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        ' Position the ID and CID code labels
        LabID.Left = Me.Width - (LabID.Width + 4)

        ' Layout runs right to left from the ID label, which sits 4 pixels in from the right edge,
        ' with each caption 2 pixels left of its field and the name box filling the rest. Example:
        ' a width of 400 and a LabID width of 60 give LabID.Left 336; a 30-pixel custom ID caption
        ' then sits at 304, so TxtName stretches up to 304. The name box width uses LabCIDCaption
        ' even when it is hidden.
        txtCID.Left = LabID.Left
        LabIDCaption.Left = LabID.Left - (2 + LabIDCaption.Width)
        LabCIDCaption.Left = txtCID.Left - (2 + LabCIDCaption.Width)
        TxtName.Width = LabCIDCaption.Left - TxtName.Left

        SetControlLocationRightAligned(labJustAName, 4)
    End Sub

    Private Sub chkName_CheckedChanged(sender As Object, e As EventArgs) Handles chkName.CheckedChanged
        ' The event is raised before the frmMain check, so listeners hear of every change even
        ' when frmMain is Nothing.
        RaiseEvent CheckedChanged(Me)
        If My.Forms.frmMain Is Nothing Then Exit Sub

        My.Forms.frmMain.AutoUpdateAutoText()


    End Sub

    Private Sub txtCID_TextChanged(sender As Object, e As EventArgs) Handles txtCID.TextChanged
        My.Forms.frmMain.AutoUpdateAutoText()
        My.Forms.frmMain.UpdateSourceTitleDecision()
    End Sub

    Private Sub chkDeceased_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeceased.CheckedChanged
        ' Marking a spouse as deceased checks the checkbox for them
        If chkDeceased.Checked And chkName.Checked = False Then chkName.Checked = True
        ' Any include change made just above has already raised CheckedChanged before the autotext
        ' is refreshed.
        My.Forms.frmMain.AutoUpdateAutoText()
    End Sub

    ''' <summary>
    ''' Only IDs above -1 produce text. -1 and name-only IDs return an empty string.
    ''' </summary>
    Function NameForenamesSurnameID() As String
        ' Return the name of this individual including ID if appropriate
        If _IndividualID > -1 Then
            ' GL builds the text from the ID, the CustomID flag and the name as currently typed.
            Return GL.NameForenamesSurnameID(_IndividualID, Me.CustomID, TxtName.Text)
        Else
            Return ""
        End If

    End Function

    Private Sub TxtName_GotFocus(sender As Object, e As EventArgs) Handles TxtName.GotFocus
        ' Name, gender, reset link and custom ID focus all report through ControlGotFocus; LabID
        ' reports on click instead.
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Private Sub ddlGender_GotFocus(sender As Object, e As EventArgs) Handles ddlGender.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Private Sub lnkReset_GotFocus(sender As Object, e As EventArgs) Handles lnkReset.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Private Sub LabID_GotFocus(sender As Object, e As EventArgs) Handles LabID.GotFocus
    End Sub

    Private Sub txtCID_GotFocus(sender As Object, e As EventArgs) Handles txtCID.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Private Sub lblGender_Click(sender As Object, e As EventArgs) Handles lblGender.Click

    End Sub
End Class
