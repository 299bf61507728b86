Public Class frmAssociatedIndividuals

    Private IgnoreDDLIndexChange As Boolean = False
    Private OriginalAssocTypeIndex As Integer = -1
    Private _SourceType As String
    Private OriginalTitle As String = ""
    ''' <summary>
    ''' 0 in file only, 1 just names, 2 both, matching AIType.InFileOption.
    ''' </summary>
    Private OriginalRad As Integer = 0
    ''' <summary>
    ''' Holds the combo SelectedIndex, not the method code.
    ''' </summary>
    Private OriginaldllMethodInFile As Integer = 0
    Private OriginaldllMethodJustName As Integer = 0
    Private OriginalDescription As String = ""
    Private OriginalDescription2 As String = ""
    Private OriginalDescriptionJustName As String = ""
    Private OriginalNote As String = ""
    Private OriginalNoteJustName As String = ""
    ''' <summary>
    ''' Replaced on every keyword-button click before the menu opens, so InsertText writes to the
    ''' box whose button was pressed.
    ''' </summary>
    Private CurrentTextBox As TextBox = txtDescription
    Private AssocPersonItem As ToolStripMenuItem = Nothing

    Public Overloads Function ShowDialog(SourceType As String, CurrentAIType As String) As DialogResult
        AddDpiHandler(Me, "PanMain_DpiChangedAfterParent", "DpiChangedAfterParent", PanMain)

        'Used to set default form values - both before and after control repositioning 
        Call SetAllControlsVisibleAndRecord(Me)
        Call SetAllControlsInvisibleAgain(Me)       'Re-hide any controls that should not be visible  

        Me._SourceType = SourceType
        ' Any other code keeps the designer title.
        Select Case SourceType
            Case "02" : Me.Text = "Associated Individual Types: Baptism"
            Case "03" : Me.Text = "Associated Individual Types: Marriage"
            Case "05" : Me.Text = "Associated Individual Types: Burial"
            Case "04" : Me.Text = "Associated Individual Types: Death"
            Case "06" : Me.Text = "Associated Individual Types: Birth"
        End Select
        ' Built before SetColours, so the menu it styles is already populated.
        Call DisplayKeywordMenus(_SourceType)

        'Load the Boxes
        Call DisplayMethods()
        ' Must follow DisplayMethods: a matching title selects the type, and DisplayAssocType then
        ' looks up its methods in the method combos.
        Call DisplayAssociationTypes(CurrentAIType)

        'Now set the colours
        Call SetColours()

        Call SetFormFont(Me, ASFont, False)
        ' Mono scales the width of the auto-sized option buttons with the font as well, so each
        ' grows over the next; Windows keeps an auto-sized control at its preferred size.
        If RunningOnMono Then
            For Each Rad As RadioButton In Panel1.Controls
                Rad.Size = Rad.PreferredSize
            Next
        End If

        'Set the icons for the form
        Call SetIcon(Me)

        'Select the new prompt if needed
        If CurrentAIType = "" Then
            ' cmdNew_Click ignores its arguments, so Nothing is passed.
            Call cmdNew_Click(Nothing, Nothing)
        End If

        'And display the dialog
        Return MyBase.ShowDialog

    End Function

    Private Sub frmAssociatedIndividuals_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'Allow the form to close, but ensure that they want to lose any unsaved changes.
        If cmdSave.Enabled Then
            ' cmdSave.Enabled doubles as the unsaved-changes flag kept by OriginalValueCheck.
            ' Cancel keeps the form open, including when closed via cmdClose.
            If ASMessageBox("Are you sure you want to close this screen without saving the association type?", _
                              "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then e.Cancel = True
        End If

    End Sub

    Private Sub SetColours()
        'Sets the colours on the screen

        'Text boxes etc
        Me.BackColor = ColourSchemeCurrent.ColourForm

        'Main Panels
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
        PanTitle.BackColor = ColourSchemeCurrent.ColourPanel
        PanAssociationList.BackColor = ColourSchemeCurrent.ColourPanel

        PanIndividualInFile.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanJustNames.BackColor = ColourSchemeCurrent.ColourSubPanel

        'Main tool strip menu
        Call UpdateContextMenuStripColourFont(MnuKeywords, Me.Font, False)

    End Sub

    Private Sub DisplayMethods()
        'Displays the list of methods allowable for both booleans

        Dim x As strucListbox

        ' Value is the method code later cast to enumAssocMethod. List order only sets display
        ' order, and index 0 (Witness Role) is the default for new entries in both lists.
        x.Data = "Witness Role"
        x.Value = 7
        ddlMethodInFile.Items.Add(x)
        ddlMethodJustName.Items.Add(x)

        x.Data = "Association structure"
        x.Value = 1
        ddlMethodInFile.Items.Add(x)

        x.Data = "Association struct. - both ways"
        x.Value = 5
        ddlMethodInFile.Items.Add(x)

        x.Data = "Linked Notes"
        x.Value = 6
        ddlMethodInFile.Items.Add(x)

        x.Data = "Custom Event"
        x.Value = 3
        ddlMethodInFile.Items.Add(x)

        x.Data = "Custom Attribute"
        x.Value = 4
        ddlMethodInFile.Items.Add(x)

        x.Data = "Local note"
        x.Value = 2
        ddlMethodInFile.Items.Add(x)
        ddlMethodJustName.Items.Add(x)

        x.Data = "Not recorded"
        x.Value = 0
        ddlMethodInFile.Items.Add(x)
        ddlMethodJustName.Items.Add(x)

    End Sub

    ''' <summary>
    ''' Each item's Value is the type's index in the full AssocIndividuals.AITypes list (all source
    ''' types), not its position in the combo, which is sorted by title. Delete, save and SelectType
    ''' all rely on that.
    ''' </summary>
    Private Sub DisplayAssociationTypes(CurrentAIType As String)

        Dim Selection As strucListbox, Found As Boolean = False

        ddlTypes.Items.Clear()

        Selection.Data = ""
        Selection.Value = -1

        For Each AIType As clsAssociatedIndividuals.AIType In AssocIndividuals.AITypes
            If AIType.SourceType = _SourceType Then
                Dim x As strucListbox
                x.Data = AIType.Title
                ' Example: if the list holds Baptism, Marriage, Baptism types and this is a
                ' baptism screen, the combo gets Values 0 and 2.
                x.Value = AssocIndividuals.AITypes.IndexOf(AIType)
                ddlTypes.Items.Add(x)
                If x.Data = CurrentAIType Then
                    Selection = x
                    Found = True
                End If
            End If
        Next

        ' Setting SelectedItem fires ddlTypes_SelectedIndexChanged, which loads the type. Saved
        ' titles are never empty, so passing "" leaves nothing selected.
        If Found Then ddlTypes.SelectedItem = Selection

    End Sub

    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNew.Click

        'Used to clear all the fields for a new entry
        Me.ddlTypes.SelectedIndex = -1
        txtTitle.Text = ""
        ' The method combos are set before the texts are cleared and remembered, because their
        ' handlers clear text boxes and re-check changes. Remembering last makes the blank form
        ' the baseline.
        ddlMethodInFile.SelectedIndex = 0
        ddlMethodJustName.SelectedIndex = 0
        RadBoth.Checked = True
        txtDescription.Text = ""
        txtDescription2.Text = ""
        txtNote.Text = ""
        txtDescriptionJustName.Text = ""
        txtNoteJustName.Text = ""
        Call OriginalValuesRemember()

        'And the ability to save
        Me.cmdSave.Enabled = False
        Me.cmdCancel.Enabled = False
        Me.cmdDelete.Enabled = False
        Me.cmdNew.Enabled = True
        Me.cmdReset.Enabled = True
        Me.ddlTypes.Enabled = True

    End Sub

    Private Sub ddlTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlTypes.SelectedIndexChanged
        'Used to displkay the selected type
        If ddlTypes.SelectedIndex > -1 And IgnoreDDLIndexChange = False Then
            ' The index passed is the full-list index held in Value.
            Call DisplayAssocType(CType(Me.ddlTypes.SelectedItem, strucListbox).Value)
            Call OriginalValuesRemember()
            cmdSave.Enabled = False
            cmdCancel.Enabled = False
        End If
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click

        If Me.ddlTypes.SelectedIndex > -1 Then
            ' Removing shifts later list indexes, so the combo is rebuilt from the list before any
            ' further use.
            AssocIndividuals.AITypes.RemoveAt(CType(Me.ddlTypes.SelectedItem, strucListbox).Value)
            AssocIndividuals.SaveorLoadAssociatedIndividualXML(True, "", False, False, "", False)
            DisplayAssociationTypes("")
            Me.ddlTypes.SelectedIndex = -1
            cmdNew.PerformClick()
        End If

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        'Used to cancel any updates, so no save required
        If ASMessageBox("Are you sure you want to lose your changes to this association type?", _
                      "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then Exit Sub

        'Force a link change
        If Me.ddlTypes.SelectedIndex = -1 Then
            ' Both branches return to a blank new entry rather than reloading the saved type.
            Call cmdNew_Click(Nothing, Nothing)
        Else
            Me.ddlTypes.SelectedIndex = -1
            Call cmdNew_Click(Nothing, Nothing)
        End If

        Me.ddlTypes.Enabled = True
        cmdNew.Enabled = True
        cmdReset.Enabled = True

    End Sub

    Private Sub SelectType(index As Integer)

        'Set this screen to that type

        If index = -1 Then
            ddlTypes.SelectedIndex = -1
            Exit Sub
        End If

        ' Maps a full-list index to its position in the sorted combo. An index with no item clears
        ' the selection.
        For Count As Integer = 0 To ddlTypes.Items.Count - 1
            Dim x As strucListbox = CType(ddlTypes.Items.Item(Count), strucListbox)
            If x.Value = index Then
                ddlTypes.SelectedIndex = Count
                Exit Sub
            End If
        Next

        'Otherwise ensure set to -1
        ddlTypes.SelectedIndex = -1

    End Sub

    Private Sub DisplayAssocType(index As Integer)

        'Display this association type for view/edit

        Dim AIType As clsAssociatedIndividuals.AIType = AssocIndividuals.AITypes(index)
        Me.txtTitle.Text = AIType.Title
        ' 0 is in file only, 1 just names, and anything else means both.
        If AIType.InFileOption = 0 Then
            Me.RadInFileOnly.Checked = True
        ElseIf AIType.InFileOption = 1 Then
            Me.RadJustNames.Checked = True
        Else
            Me.RadBoth.Checked = True
        End If
        ' Setting either method combo fires its change handler, which clears the text boxes, so
        ' the stored texts must be assigned after both combos, as below.
        ddlMethodInFile.SelectedIndex = CInt(ComboBoxFindID(ddlMethodInFile, AIType.InFileMethod.GetHashCode))
        ' GetHashCode stands in for the enum's numeric code here, so it can be matched against the
        ' Value stored in each method item.
        ddlMethodJustName.SelectedIndex = CInt(ComboBoxFindID(ddlMethodJustName, AIType.JustNameMethod.GetHashCode))
        Me.txtDescription.Text = AIType.InFileDescription
        Me.txtDescription2.Text = AIType.InFileDescription2
        Me.txtNote.Text = AIType.InFileNote
        Me.txtDescriptionJustName.Text = AIType.JustNameDescription
        Me.txtNoteJustName.Text = AIType.JustNameNote

        ' Remembered after all fields are loaded, so the loaded type is not flagged as changed.
        Call OriginalValuesRemember()
        cmdSave.Enabled = False
        cmdCancel.Enabled = False
        cmdDelete.Enabled = True
        cmdNew.Enabled = True
        cmdReset.Enabled = True
        Me.ddlTypes.Enabled = True

    End Sub

    Private Sub ddlMethodInFile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlMethodInFile.SelectedIndexChanged

        Dim x As strucListbox

        If ddlMethodInFile.SelectedIndex > -1 Then
            'Remove any old values
            txtNote.Text = ""
            txtDescription.Text = ""
            txtDescription2.Text = ""

            labWitnessRoleWarningInFile.Visible = False

            x = CType(ddlMethodInFile.SelectedItem, strucListbox)
            Select Case x.Value
                Case 7  'Witness role tag
                    'Fill differently based on if Witness Role or Association Struture
                    LabDescription.Text = "Description:"
                    LabDescription.Visible = True
                    txtDescription.Visible = True
                    cmdDescription.Visible = False
                    LabDescription2.Visible = False
                    txtDescription2.Visible = False
                    cmdDescription2.Visible = False
                    labNote.Text = "Local note:"
                    labNote.Visible = True
                    txtNote.Visible = True
                    cmdNote.Visible = True
                    labWitnessRoleWarningInFile.Visible = True
                Case 1  'Association structure
                    'Fill differently based on if Witness Role or Association Struture
                    LabDescription.Visible = False
                    txtDescription.Visible = False
                    cmdDescription.Visible = False
                    LabDescription2.Text = "Relation from Associated:"
                    LabDescription2.Visible = True
                    txtDescription2.Visible = True
                    cmdDescription2.Visible = True
                    labNote.Text = "Local note:"
                    labNote.Visible = True
                    txtNote.Visible = True
                    cmdNote.Visible = True
                Case 5  'Association structure - both ways
                    'Fill differently based on if Witness Role or Association Struture
                    LabDescription.Text = "Relation from Individual:"
                    LabDescription.Visible = True
                    txtDescription.Visible = True
                    cmdDescription.Visible = True
                    LabDescription2.Text = "Relation from Associated:"
                    LabDescription2.Visible = True
                    txtDescription2.Visible = True
                    cmdDescription2.Visible = True
                    labNote.Text = "Local note:"
                    labNote.Visible = True
                    txtNote.Visible = True
                    cmdNote.Visible = True
                Case 6  'Link to note field
                    'Fill differently based on if Witness Role or Association Struture
                    LabDescription.Visible = False
                    txtDescription.Visible = False
                    cmdDescription.Visible = False
                    LabDescription2.Visible = False
                    txtDescription2.Visible = False
                    cmdDescription2.Visible = False
                    labNote.Text = "Linked note:"
                    labNote.Visible = True
                    txtNote.Visible = True
                    cmdNote.Visible = True
                Case 3  'Custom Event
                    LabDescription.Text = "Event:"
                    LabDescription.Visible = True
                    txtDescription.Visible = True
                    cmdDescription.Visible = False
                    LabDescription2.Visible = False
                    txtDescription2.Visible = False
                    cmdDescription2.Visible = False
                    labNote.Text = "Local note:"
                    labNote.Visible = True
                    txtNote.Visible = True
                    cmdNote.Visible = True
                Case 4  'Custom Attribute
                    LabDescription.Text = "Attribute:"
                    LabDescription.Visible = True
                    txtDescription.Visible = True
                    cmdDescription.Visible = False
                    LabDescription2.Text = "Value:"
                    LabDescription2.Visible = True
                    txtDescription2.Visible = True
                    cmdDescription2.Visible = True
                    labNote.Text = "Local note:"
                    labNote.Visible = True
                    txtNote.Visible = True
                    cmdNote.Visible = True
                Case 2  'Local note
                    LabDescription.Text = "Description:"
                    LabDescription.Visible = True
                    txtDescription.Visible = True
                    cmdDescription.Visible = True
                    LabDescription2.Visible = False
                    txtDescription2.Visible = False
                    cmdDescription2.Visible = False
                    labNote.Visible = False
                    txtNote.Visible = False
                    cmdNote.Visible = False
                Case 0  'Not recorded
                    LabDescription.Visible = False
                    txtDescription.Visible = False
                    cmdDescription.Visible = False
                    LabDescription2.Visible = False
                    txtDescription2.Visible = False
                    cmdDescription2.Visible = False
                    labNote.Visible = False
                    txtNote.Visible = False
                    cmdNote.Visible = False
            End Select
        End If

        ' Compares against the remembered values and enables Save/Cancel or the navigation
        ' buttons.
        Call OriginalValueCheck()

    End Sub

    Private Sub cmdDescription_Click(sender As Object, e As EventArgs) Handles cmdNote.Click, cmdDescription.Click, cmdDescription2.Click, cmdDescriptionJustName.Click, cmdNoteJustName.Click
        'Enable the EventMenu item
        AssocPersonItem.Visible = True
        ' One handler serves all five buttons; the Else branch is cmdNote.
        If sender Is cmdDescription Then
            Me.CurrentTextBox = txtDescription
        ElseIf sender Is cmdDescription2 Then
            Me.CurrentTextBox = txtDescription2
        ElseIf sender Is cmdDescriptionJustName Then
            Me.CurrentTextBox = txtDescriptionJustName
            'cannot update unless the user wants Person.firstname etc, rather than a value
            AssocPersonItem.Visible = False
        ElseIf sender Is cmdNoteJustName Then
            Me.CurrentTextBox = txtNoteJustName
            'cannot update unless the user wants Person.firstname etc, rather than a value
            AssocPersonItem.Visible = False
        Else
            Me.CurrentTextBox = txtNote
        End If
        ' Opens the menu at the button's right edge.
        MnuKeywords.Show(CType(sender, Control), New Point(sender.Width, 0))
    End Sub

    Private Sub ddlMethodJustName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlMethodJustName.SelectedIndexChanged

        'Enable/disable the associated panels depending on the selected index option
        If ddlMethodJustName.SelectedIndex > -1 Then
            'First clear out the existing textbox
            txtDescriptionJustName.Text = ""

            ' This list only offers methods 7, 2 and 0. Only the description box is cleared on a
            ' change; the note text is kept.
            Dim x As strucListbox = CType(ddlMethodJustName.SelectedItem, strucListbox)

            labWitnessRoleWarningJustName.Visible = False
            Select Case x.Value
                Case 0  'None, set both text boxes invisible
                    LabDescriptionJustName.Visible = False
                    txtDescriptionJustName.Visible = False
                    cmdDescriptionJustName.Visible = False
                    LabNoteJustName.Visible = False
                    txtNoteJustName.Visible = False
                    cmdNoteJustName.Visible = False
                Case 2  'Local Note, set description to the structure and note to the header
                    LabDescriptionJustName.Visible = True
                    txtDescriptionJustName.Visible = True
                    cmdDescriptionJustName.Visible = True
                    LabNoteJustName.Visible = False
                    txtNoteJustName.Visible = False
                    cmdNoteJustName.Visible = False
                Case 7  'Witness role tag
                    LabDescriptionJustName.Visible = True
                    txtDescriptionJustName.Visible = True
                    cmdDescriptionJustName.Visible = False
                    LabNoteJustName.Visible = True
                    txtNoteJustName.Visible = True
                    cmdNoteJustName.Visible = True
                    labWitnessRoleWarningJustName.Visible = True
            End Select

        End If

        Call OriginalValueCheck()

    End Sub

    Private Sub RadOptions_CheckedChanged(sender As Object, e As EventArgs) Handles RadInFileOnly.CheckedChanged, RadBoth.CheckedChanged, RadJustNames.CheckedChanged

        ' Panels are disabled, not hidden, so their values stay on screen.
        If RadJustNames.Checked = True Or RadBoth.Checked = True Then
            PanJustNames.Enabled = True
        Else
            PanJustNames.Enabled = False
        End If

        If RadInFileOnly.Checked = True Or RadBoth.Checked = True Then
            PanIndividualInFile.Enabled = True
        Else
            PanIndividualInFile.Enabled = False
        End If

    End Sub

    Private Sub OriginalValuesRemember()
        'Remembers the original values on, for example, selecting a type, diplaying or clearing a form 

        Me.OriginalTitle = txtTitle.Text
        ' Same 0/1/2 coding as InFileOption.
        Me.OriginalRad = CType(IIf(RadInFileOnly.Checked = True, 0, IIf(RadJustNames.Checked = True, 1, 2)), Integer)       'Remember the latest option
        Me.OriginaldllMethodInFile = ddlMethodInFile.SelectedIndex
        Me.OriginaldllMethodJustName = ddlMethodJustName.SelectedIndex
        Me.OriginalDescription = txtDescription.Text
        Me.OriginalDescription2 = txtDescription2.Text
        Me.OriginalNote = txtNote.Text
        Me.OriginalDescriptionJustName = txtDescriptionJustName.Text
        Me.OriginalNoteJustName = txtNoteJustName.Text

    End Sub

    Private Function OriginalValuesChanged() As Boolean
        'Used to determine if changes have been made to this source. Used in conjunction with the SaveEnabledCheck function
        If OriginalTitle <> txtTitle.Text Or _
            (OriginalRad <> IIf(RadInFileOnly.Checked = True, 0, IIf(RadJustNames.Checked = True, 1, 2))) Or _
            Me.OriginaldllMethodInFile <> ddlMethodInFile.SelectedIndex Or _
            Me.OriginaldllMethodJustName <> ddlMethodJustName.SelectedIndex Or _
             Me.OriginalDescription <> txtDescription.Text Or _
            Me.OriginalDescription2 <> txtDescription2.Text Or _
            Me.OriginalNote <> txtNote.Text Or _
            Me.OriginalDescriptionJustName <> txtDescriptionJustName.Text Or _
            Me.OriginalNoteJustName <> txtNoteJustName.Text Then
            OriginalValuesChanged = True
        Else
            OriginalValuesChanged = False
        End If
    End Function

    Private Sub OriginalValueCheck()

        'Check for a changed basic tag field
        If OriginalValuesChanged() = True Then
            'The original value of the field was changed
            ddlTypes.Enabled = False
            cmdNew.Enabled = False
            cmdSave.Enabled = True
            cmdCancel.Enabled = True
            cmdReset.Enabled = False
        Else 'Effectively a cancel
            ddlTypes.Enabled = True
            cmdNew.Enabled = True
            cmdSave.Enabled = False
            cmdCancel.Enabled = False
            cmdReset.Enabled = True
        End If

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        'Save the new/updated values

        If txtTitle.Text.Trim.Length = 0 Then
            ASMessageBox("You must enter a title", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            ' Leaving here keeps Save and Cancel enabled so the edit can be completed.
            Exit Sub
        End If

        Dim AIType As clsAssociatedIndividuals.AIType

        ' A description is required only when the in-file panel is in use, the method is not "Not
        ' recorded" and the description box is visible. Methods 1 and 6 hide that box, so nothing
        ' is required for them.
        If RadInFileOnly.Checked = True Or RadBoth.Checked Then
            'Check for an updated description field if required, as it might not have been filled with a value (may be blank instead)
            If CType(Me.ddlMethodInFile.SelectedItem, strucListbox).Value <> 0 And txtDescription.Visible Then
                If txtDescription.Text.Trim.Length = 0 Then
                    ' The label's trailing colon is dropped, e.g. "Event:" gives "You must enter a
                    ' value for 'Event'".
                    ASMessageBox("You must enter a value for '" & LabDescription.Text.TrimEnd(CChar(":")) & "'", _
                               "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                End If
            End If
        End If

        If Me.ddlTypes.SelectedIndex = -1 Then
            'Adding a new type
            AIType = New clsAssociatedIndividuals.AIType
        Else
            AIType = AssocIndividuals.AITypes(CType(Me.ddlTypes.SelectedItem, strucListbox).Value)
        End If

        'Found some changes inculding modifications, so set save and modified, and store the previous title for reference in other places
        AIType.Save = True
        AIType.Modified = True
        AIType.TitlePrevious = AIType.Title

        'Populate the type with the required values
        AIType.Title = txtTitle.Text.Trim
        ' Uses the same coding as OriginalRad: 0 in file only, 1 just names, 2 both.
        If RadInFileOnly.Checked = True Then
            AIType.InFileOption = 0
        ElseIf RadJustNames.Checked = True Then
            AIType.InFileOption = 1
        Else
            AIType.InFileOption = 2
        End If
        AIType.InFileMethod = CType(CType(Me.ddlMethodInFile.SelectedItem, strucListbox).Value, clsAssociatedIndividuals.enumAssocMethod)
        AIType.JustNameMethod = CType(CType(Me.ddlMethodJustName.SelectedItem, strucListbox).Value, clsAssociatedIndividuals.enumAssocMethod)
        ' Disabled panels still have their text saved; only the radio option records which side is
        ' in use.
        AIType.InFileDescription = txtDescription.Text.Trim
        AIType.InFileDescription2 = txtDescription2.Text.Trim
        AIType.InFileNote = txtNote.Text.Trim
        AIType.JustNameNote = txtNoteJustName.Text.Trim
        AIType.JustNameDescription = txtDescriptionJustName.Text.Trim
        AIType.SourceType = _SourceType

        'Check for duplicates
        If Me.ddlTypes.SelectedIndex = -1 Then
            For Each AI As clsAssociatedIndividuals.AIType In AssocIndividuals.AITypes
                If AI.SourceType = _SourceType And AI.Title.ToLower = AIType.Title.ToLower Then
                    ASMessageBox("There is already another associated individual type with that title. Change the title and try again.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                End If
            Next
            'New type - Add it to the end, and then select the new item
            AssocIndividuals.AITypes.Add(AIType)
            DisplayAssociationTypes("")
            ' The new type was appended to the end of the list, but the sorted combo places it by
            ' title, so it is found by list index. Selecting it fires
            ' ddlTypes_SelectedIndexChanged, which reloads the fields and resets the remembered
            ' values.
            SelectType(AssocIndividuals.AITypes.IndexOf(AIType))
        Else
            'Old type so just save

            'Update the master type from the new type data
            Dim OldAIType As strucListbox = CType(Me.ddlTypes.SelectedItem, strucListbox)
            ' Writes back into the same full-list slot the combo item points to.
            AssocIndividuals.AITypes(OldAIType.Value) = AIType

            'Update the cboAI entry with the new Title if it has changed
            If OldAIType.Data <> AIType.Title Then
                OldAIType.Data = AIType.Title
                Me.ddlTypes.Items.Item(ddlTypes.SelectedIndex) = OldAIType
            End If

        End If

        'Save the types.xml file
        AssocIndividuals.SaveorLoadAssociatedIndividualXML(True, "", False, False, "", False)

        Me.cmdSave.Enabled = False
        Me.cmdCancel.Enabled = False
        Me.cmdNew.Enabled = True
        Me.cmdReset.Enabled = True
        Me.ddlTypes.Enabled = True

    End Sub

    Private Sub txtTitle_TextChanged(sender As Object, e As EventArgs) Handles txtTitle.TextChanged
        Call OriginalValueCheck()
    End Sub

    Private Sub txtNote_TextChanged(sender As Object, e As EventArgs) Handles txtNote.TextChanged
        Call OriginalValueCheck()
    End Sub

    Private Sub txtDescriptionFields_TextChanged(sender As Object, e As EventArgs) Handles txtDescriptionJustName.TextChanged, txtDescription2.TextChanged, txtDescription.TextChanged

        Call OriginalValueCheck()
    End Sub

    Private Sub Rad_Click(sender As Object, e As EventArgs) Handles RadInFileOnly.Click, RadJustNames.Click, RadBoth.Click
        ' Click fires only for user selection, so setting Checked from code does not mark the form
        ' changed.
        Call OriginalValueCheck()
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp("170", HelpNavigator.Topic, True)
    End Sub

    Private Sub frmAssociatedIndividuals_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' The designer sets KeyPreview, so F1 reaches the form whichever control has focus.
        If e.KeyCode = Keys.F1 Then cmdHelp_Click(sender, Nothing)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        Dim Answer As DialogResult = DialogResult.OK

        'Allow the template to be reset to the installation version
        If AssocIndividuals.ModifiedItemsCount > 0 Then
            Answer = ASMessageBox("Are you sure you want to reset the " & GetEntryTypeName(_SourceType).ToLower + " templates to the original installation versions? Any new templates that you have created will not be affected.", _
                             "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing)
        End If
        If Answer = DialogResult.OK Then
            AssocIndividuals.ResetSettings(True, True, _SourceType, False)
            DisplayAssociationTypes("")
            Me.cmdNew.PerformClick()
        End If
    End Sub

    Private Sub DisplayKeywordMenus(ByVal SourceType As String)
        'Used to build up the two submenus on the screen

        'Build the top level menu
        MnuKeywords.Items.Clear()

        'Now create the items based on autotext.xml

        Dim ItemMain As ToolStripMenuItem

        For Each KeyWord As clsAutoText.classKeyWord In AutoTextFunctions.KeyWordList
            ' Top-level entries are title keywords marked TopLevel that either list no sources
            ' (usable by all) or list this one. IMAGEINFO is never shown, and ASSOCPERSON is
            ' always shown.
            If (KeyWord.Keyword <> "IMAGEINFO" And KeyWord.TitleKeyword And KeyWord.TopLevel And _
                (KeyWord.Sources.Count = 0 Or KeyWord.Sources.Contains(SourceType))) Or (KeyWord.Keyword = "ASSOCPERSON") Then
                'Add it to the object's first level menu if a top level parent or has source name attached. Show Keymain for AssocPerson
                If KeyWord.ChildGroupID <= 0 Then
                    ' A keyword with no child group is a leaf and inserts "{KEYWORD}".
                    ItemMain = CType(MnuKeywords.Items.Add("{" & KeyWord.Keyword & "}"), ToolStripMenuItem)
                    AddHandler ItemMain.Click, AddressOf MenuItemClicked
                Else
                    ItemMain = CType(MnuKeywords.Items.Add(KeyWord.Keyword), ToolStripMenuItem)
                    ' AssocPersonItem is only assigned here, when ASSOCPERSON has a child group.
                    ' cmdDescription_Click uses it on every keyword button.
                    If KeyWord.Keyword = "ASSOCPERSON" Then AssocPersonItem = ItemMain
                    AddHandler ItemMain.DropDownOpening, AddressOf someToolStripMenuItem_DropDownOpening
                    For Each KeywordSub As clsAutoText.classKeyWord In AutoTextFunctions.KeyWordList
                        If KeywordSub.TitleKeyword And KeywordSub.GroupID = KeyWord.ChildGroupID And (KeywordSub.Sources.Count = 0 Or KeywordSub.Sources.Contains(SourceType)) Then
                            If Me.ShowSubMenuItem(SourceType, KeyWord.Keyword, KeywordSub.Keyword, "") Then
                                Dim ItemSub As ToolStripMenuItem
                                If KeywordSub.ChildGroupID <= 0 Then
                                    If KeywordSub.Keyword = "" Then
                                        ' An empty sub-keyword inserts the parent keyword on its
                                        ' own.
                                        ItemSub = CType(ItemMain.DropDownItems.Add("{" & KeyWord.Keyword & "}"), ToolStripMenuItem)
                                    Else
                                        ' Gives tags such as "{KEYPERSON.OCCUPATION}".
                                        ItemSub = CType(ItemMain.DropDownItems.Add("{" & KeyWord.Keyword & "." & KeywordSub.Keyword & "}"), ToolStripMenuItem)
                                    End If
                                    AddHandler ItemSub.Click, AddressOf MenuItemClicked
                                Else
                                    ItemSub = CType(ItemMain.DropDownItems.Add(KeyWord.Keyword & "." & KeywordSub.Keyword), ToolStripMenuItem)
                                    'Second level group so show them
                                    For Each KeywordSub2 As clsAutoText.classKeyWord In AutoTextFunctions.KeyWordList
                                        ' The third level is filtered only by group and
                                        ' ShowSubMenuItem, not by TitleKeyword or the source list.
                                        If KeywordSub2.GroupID = KeywordSub.ChildGroupID AndAlso Me.ShowSubMenuItem(SourceType, KeyWord.Keyword, KeywordSub.Keyword, KeywordSub2.Keyword) Then
                                            Dim ItemSub1 As ToolStripMenuItem
                                            If KeywordSub2.Keyword = "" Then
                                                ItemSub1 = CType(ItemSub.DropDownItems.Add("{" & KeyWord.Keyword & "." & KeywordSub.Keyword & "}"), ToolStripMenuItem)
                                            Else
                                                ItemSub1 = CType(ItemSub.DropDownItems.Add("{" & KeyWord.Keyword & "." & KeywordSub.Keyword & "." & KeywordSub2.Keyword & "}"), ToolStripMenuItem)
                                            End If
                                            AddHandler ItemSub1.Click, AddressOf MenuItemClicked
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next

    End Sub

    Private Function ShowSubMenuItem(ByVal SourceType As String, ByVal Keyword As String, ByVal SubKey As String, ByVal subkey2 As String) As Boolean

        ShowSubMenuItem = True
        ' Joins the two levels so a prefix test sees, e.g., "GENDER" + "SONDAUGHTER" as
        ' "GENDER.SONDAUGHTER".
        If subkey2 <> "" Then SubKey = SubKey & "." & subkey2

        'We don't use the Father or Mother PERSON. substitutions for baptism/birth as they should use KEYFATHER and KEYMOTHER instead
        'but we need to show SON, DAUGHTER and GENDER as substitutes when he Target is on the other place in the record
        If Keyword = "KEYPERSON" Then
            ' "02" and "06" are the baptism and birth codes used in ShowDialog. StartsWith hides
            ' every tag under each prefix.
            If (SourceType = "02" Or SourceType = "06") AndAlso (SubKey.StartsWith("OCCUPATION") Or SubKey.StartsWith("GENDER.FATHERMOTHER") Or SubKey.StartsWith("GENDER.HUSBANDWIFE")) Then
                'We don't use this part.
                Return False
            End If

        ElseIf Keyword = "KEYFATHER" Or Keyword = "KEYMOTHER" Then
            'What we have are Keyparent tags (only Father and Mother given in 2.7.3)
            If (SourceType = "02" Or SourceType = "06") AndAlso (SubKey.StartsWith("BIRTHDATE") Or SubKey.StartsWith("BIRTHPLACE") Or SubKey.StartsWith("AGE") Or SubKey.StartsWith("GENDER.SONDAUGHTER") Or SubKey.StartsWith("GENDER.BOYGIRL")) Then
                Return False
            End If
        End If

    End Function

    Private Sub someToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs)
        'Thanks to asker from https://stackoverflow.com/questions/30590844/hide-toolstripmenuitems-checkbox
        Dim requestor As ToolStripDropDownItem = CType(sender, ToolStripDropDownItem)
        Dim dd As ToolStripDropDownMenu = CType(requestor.DropDown, ToolStripDropDownMenu)
        dd.ShowImageMargin = False
    End Sub

    Private Sub MenuItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim itemClicked As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        'Do not enter a first level menu
        If itemClicked.Text.ToString.StartsWith("{") Then Me.InsertText(itemClicked.Text)
    End Sub

    Private Sub InsertText(ByVal t As String)
        'Inserts the text at the position in the text control rather than just appending

        'What is the cursor doing and how much is selected?
        Dim ip As Integer = Me.CurrentTextBox.SelectionStart

        'Then add the text
        Me.CurrentTextBox.Text = Me.CurrentTextBox.Text.Substring(0, Me.CurrentTextBox.SelectionStart) & _
            t & Me.CurrentTextBox.Text.Substring(Me.CurrentTextBox.SelectionStart, Me.CurrentTextBox.Text.Length - Me.CurrentTextBox.SelectionStart)

        'And move the curser to the end of the inserted text
        Me.CurrentTextBox.SelectionStart = ip + Len(t)
        Me.CurrentTextBox.SelectionLength = 0
        Me.CurrentTextBox.Focus()

    End Sub

    'This code taken from http://stackoverflow.com/questions/2612487/how-to-fix-flickering-in-user-controls
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' WS_EX_COMPOSITED - Paint all the children of a window in bottom-to-top 
            ' painting order using double-buffering.
            cp.ExStyle = cp.ExStyle Or CInt(&H2000000)
            Return cp
        End Get
    End Property

    Private Sub txtNoteJustName_TextChanged(sender As Object, e As EventArgs) Handles txtNoteJustName.TextChanged
        Call OriginalValueCheck()
    End Sub

    Private Sub txtFields_MouseDown(sender As Object, e As MouseEventArgs) Handles txtDescriptionJustName.MouseDown, txtDescription2.MouseDown, txtDescription.MouseDown, txtNoteJustName.MouseDown, txtNote.MouseDown
        ' Mono takes a click on a box at the same spot as a click just before on another box for a
        ' double click, which does not give the box the focus as a click does.
        CType(sender, Control).Focus()
    End Sub

    Private Sub frmAssociatedIndividuals_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call MoveFormToCentre(Me, Owner)
    End Sub

    Private Sub PanMain_DpiChangedAfterParent(sender As Object, e As EventArgs)
        'Fix the text size for the keyword context menus
        Call UpdateContextMenuStripColourFont(MnuKeywords, Me.Font, False)
    End Sub

End Class
