Imports AncestralSources.clsSourceTemplate

''' <summary>
''' Lets the user choose a citation template for the current entry type and enter its source and
''' citation field values, which are saved into SourceTemplateToAdd.
''' </summary>
Public Class frmSourceTemplate
    Private _SelectedTemplate As clsSourceTemplateAS = Nothing
    Private _SourceConvert As Boolean = False
    ''' <summary>
    ''' -2 means no source was specified. Only values greater than zero are treated as real IDs.
    ''' </summary>
    Private _SpecifiedSourceID As Long = -2
    Private _SpecifiedSourceTemplateID As Long = -2
    Private RepositoryAtLoadTime As clsRepository 'holds the repository record as it was when the form was first loaded
    Private firstActivation As Boolean = True


    Private Sub frmSourceTemplate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddDpiHandler(Me, "frmSourceTemplate_Resize", "DpiChangedAfterParent", PafFields)

        'Set controls invisible for resizing
        SetAllControlsVisibleAndRecord(Me) 'this code section turns all controls to visible and records the original visibility in the Tag parameter
        SetAllControlsInvisibleAgain(Me) 'this code section sets all controls that were originally invisible, to invisible again

        'Set the background colours
        SetColours()

        SetFormFont(Me, ASFont, False)

        'Set the form icon
        SetIcon(Me)

        'Display the list of Ancestral Sources templates

        DisplayASTemplates()

        'Prevent horizontal scroll bar when vertical scroll bar appears
        PafFields.AutoScroll = False
        ' The horizontal scroll settings are applied while AutoScroll is off. Turning it back on
        ' restores vertical scrolling only.
        PafFields.HorizontalScroll.Enabled = False
        PafFields.HorizontalScroll.Visible = False
        PafFields.HorizontalScroll.Maximum = 0
        PafFields.AutoScroll = True

        'Resize to fill the form
        frmSourceTemplate_Resize(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Shadows, not Overrides: calling ShowDialog through a Form-typed variable skips this setup.
    ''' The source and template IDs must be set before MyBase.ShowDialog, because Load (run inside
    ''' it) filters the template list on them.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal SourceConvert As Boolean, Optional SourceID As Long = -2) As DialogResult

        _SourceConvert = SourceConvert

        _SpecifiedSourceID = SourceID

        If SourceID > 0 Then
            GetExistingTemplateDetails()
        End If

        'Save a clone of the repository record to be added - used to reinstate the original record if the form is closed without saving changes
        RepositoryAtLoadTime = RepositoryToAdd.Clone

        Return MyBase.ShowDialog
    End Function

    Private Sub GetExistingTemplateDetails()
        'The source template must be the same as that of the currently-specified source record

        Dim lngTemplateID As Long = GL.GetSourceTemplateIDofSource(_SpecifiedSourceID)
        ' Zero or negative IDs are ignored, leaving -2, so the template list is not restricted.
        If lngTemplateID > 0 Then
            _SpecifiedSourceTemplateID = lngTemplateID
        End If

    End Sub

    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm


        'Set the background colour for the panels
        panTop.BackColor = ColourSchemeCurrent.ColourSubPanel
        PafFields.BackColor = ColourSchemeCurrent.ColourSubPanel


    End Sub


    Private Sub DisplayASTemplates()

        'Display the list of Ancestral Sources templates
        ddlASTemplates.Items.Clear()
        ddlASTemplates.Sorted = True
        lblTopMessage.Visible = False
        For Each sourceTemp In modSourceTemplateRoutines.SourceTemplateAS
            ' The template must match the current entry type and not be deleted. When a positive
            ' template ID was specified, only templates whose FHTemplateID equals it are listed.
            If sourceTemp.SourceType = CurrentEntryType AndAlso sourceTemp.Deleted = False AndAlso (_SpecifiedSourceTemplateID <= 0 Or (_SpecifiedSourceTemplateID > 0 And sourceTemp.FHTemplateID = _SpecifiedSourceTemplateID)) Then
                ddlASTemplates.Items.Add(sourceTemp)
            End If
        Next


        'If the template attached to the current source record has been imported from the Java file
        'and the user has already opened the Edit window for this template then the latter must be popped up in
        'the drop down since the currently-highlighted entry will otherwise just be the first list entry
        If SourceTemplateToAdd IsNot Nothing AndAlso ddlASTemplates.Items.Contains(SourceTemplateToAdd) Then
            ddlASTemplates.SelectedItem = SourceTemplateToAdd
        ElseIf ddlASTemplates.Items.Count > 0 Then
            If _SelectedTemplate IsNot Nothing AndAlso ddlASTemplates.Items.Contains(_SelectedTemplate) Then
                ddlASTemplates.SelectedItem = _SelectedTemplate
            Else
                ' Items.Clear left SelectedIndex at -1, so this selection always raises
                ' SelectedIndexChanged and displays the template.
                ddlASTemplates.SelectedIndex = 0
            End If

        Else
            ' With an empty list no selection change ever fires, so the handler is called directly
            ' to show the "no templates" warning.
            ddlASTemplates_SelectedIndexChanged(Nothing, Nothing)
        End If

    End Sub

    Private Sub ddlASTemplates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlASTemplates.SelectedIndexChanged

        If SourceTemplateToAdd IsNot Nothing AndAlso SourceTemplateToAdd IsNot ddlASTemplates.SelectedItem Then
            If SourceTemplateToAdd.DataSaved AndAlso ddlASTemplates.Items.Contains(SourceTemplateToAdd) Then
                'new template selected so ask user to confirm, since data already saved in the current template will be lost
                If ASMessageBox("Are you sure you want to change the Source Template? Data you've already saved in the current template will be lost.", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                    ' Restoring the selection re-enters this handler. SelectedItem is then
                    ' SourceTemplateToAdd, so the prompt is skipped and that template is simply
                    ' redisplayed.
                    ddlASTemplates.SelectedItem = SourceTemplateToAdd
                    Exit Sub
                End If
            End If
        End If

        _SelectedTemplate = CType(ddlASTemplates.SelectedItem, clsSourceTemplateAS)

        ' A template with a negative FHTemplateID is treated as not available, the same as having
        ' no selection, and cannot be confirmed.
        If ddlASTemplates.SelectedIndex = -1 OrElse CType(ddlASTemplates.SelectedItem, clsSourceTemplateAS).FHTemplateID < 0 Then
            DisplayWarning()

            ' OK stays disabled until DisplayTemplate runs for a usable template and re-enables
            ' it.
            cmdOK.Enabled = False
        Else
            DisplayTemplate()
        End If
    End Sub


    Private Sub DisplayWarning()

        PafFields.Visible = False
        PanNotAvailable.Visible = True

        ' Three cases: the specified source's template has not been set up, a selected template is
        ' unavailable, or the list is empty.
        If _SpecifiedSourceTemplateID > 0 Then
            Dim strTemplateName As String = GL.GetSourceTemplateRecord(_SpecifiedSourceTemplateID, True, Nothing).Name
            HeadingTitleFont.Text = "Source Template not available: '" & strTemplateName & "'"
            lblSourceTemplateNotSetup.Visible = True
            lblNoSourceTemplates.Visible = False
            lblNotAvailable.Visible = False

        Else
            If ddlASTemplates.SelectedItem IsNot Nothing Then
                HeadingTitleFont.Text = "Source Template Not Available"
                lblNoSourceTemplates.Visible = False
                lblNotAvailable.Visible = True
                lblSourceTemplateNotSetup.Visible = False
            Else
                HeadingTitleFont.Text = "No Source Templates Available"
                lblNoSourceTemplates.Visible = True
                lblNotAvailable.Visible = False
                lblSourceTemplateNotSetup.Visible = False

            End If

        End If

    End Sub


    Private Sub DisplayTemplate()
        'Display the fields of the currently-selected (Ancestral Sources) template

        Dim currentTemplate As clsSourceTemplate = GL.GetSourceTemplateRecord(_SelectedTemplate.FHTemplateID, False, Nothing)
        PafFields.Visible = True
        PanNotAvailable.Visible = False

        Do While PafFields.Controls.Count > 0
            Dim oldControl As Control = PafFields.Controls(0)
            Dim oldFont As Font = If(TypeOf oldControl Is Label, oldControl.Font, Nothing)
            If TypeOf oldControl Is ASSourceField Then
                RemoveHandler CType(oldControl, ASSourceField).TemplateField_TextLostFocusChanged, AddressOf TemplateField_TextLostFocusChanged
            End If
            oldControl.Dispose()
            If oldFont IsNot Nothing AndAlso oldFont IsNot PafFields.Font AndAlso oldFont IsNot Me.Font Then oldFont.Dispose()
        Loop
        Dim containsSourceFields As Boolean = False
        Dim containsCitationFields As Boolean = False

        'Check if there are any source fields and/or citation fields
        For Each fld In currentTemplate.fields
            If fld.Citation Then
                containsCitationFields = True
            Else
                containsSourceFields = True
            End If
        Next

        'Display warning if this is a Method 2 source type and there aren't any citation fields
        'This applies to existing (converted or manually entered) sources only, not to the FH import template selection for sources which have been added manually

        If _SourceConvert = False And Opt.GetIntegerValue("Method", CurrentEntryType) = 2 And containsCitationFields = False Then

            lblTopMessage.Text = "Warning: Not a Method 2 Source Template - there are no citation fields."
            lblTopMessage.Visible = True
            Me.cmdOK.Enabled = False
        Else
            lblTopMessage.Visible = False
            Me.cmdOK.Enabled = True

        End If

        'Set flag to indicate original or converted source. This will result in the template fields being read-only if the
        'selected source record is unique and derived from the current template
        Dim booReadOnly As Boolean = False
        ' Source fields become read-only unless converting, the entry type uses Method 2, and the
        ' main form's source list is at index 1.
        If _SourceConvert = False And Opt.GetIntegerValue("Method", CurrentEntryType) = 2 Then
            If frmMain.DDLSources.SelectedIndex <> 1 Then
                booReadOnly = True
            End If
        End If

        'For each field type (source and citation), set up a label and display the fields
        For fieldType As Integer = 0 To 1
            'Add a label indicating the field type
            Dim lblFieldType As New Label
            lblFieldType.AutoSize = True
            With lblFieldType
                .Margin = New Padding(.Margin.Left, 10, .Margin.Right, .Margin.Bottom)
            End With
            lblFieldType.Font = New Font(Me.Font.Name, Me.Font.Size + 2, Me.Font.Style)
            lblFieldType.Name = "Fieldtype" & fieldType.ToString & "TitleFont"
            If fieldType = 0 Then
                If containsSourceFields Then
                    If booReadOnly Then
                        lblFieldType.Text = "Source Fields (Read Only)"
                    ElseIf containsCitationFields Then
                        lblFieldType.Text = "Source Fields"
                    Else
                        lblFieldType.Text = ""
                    End If

                Else

                    lblFieldType.Text = "Source Fields: None in this template"

                End If
            Else


                If containsCitationFields Then
                    lblFieldType.Text = "Citation Fields"
                ElseIf _SourceConvert = False And Opt.GetIntegerValue("Method", CurrentEntryType) = 2 Then
                    lblFieldType.Text = "No Citation Fields!"
                Else
                    lblFieldType.Text = ""
                End If
            End If

            ' An empty heading is not added, so a template with only one kind of field shows no
            ' heading for it unless read-only or Method 2 applies.
            If lblFieldType.Text <> "" Then
                PafFields.Controls.Add(lblFieldType)
            End If

            'Add the data fields
            For Each fld In currentTemplate.fields
                ' The first pass adds source fields and the second adds citation fields, so source
                ' fields always appear above citation fields.
                If (fieldType = 0 And fld.Citation = False) Or (fieldType = 1 And fld.Citation = True) Then

                    'This routine should always read the field value from the currently-specified source, with the field tags set to
                    'read in the GEDCOM format (S-... or C-...)
                    'The value must also be the Java value for DT and AMM fields  and for RP fields (GEDCOM value @..@). 
                    'The field values display conversion to Windows value/repository names will then be the standard process on saving the Windows value to the Java file

                    Dim field As clsSourceTemplateAS.clsFieldDefinitionAS = _SelectedTemplate.GetField(fld.Code)

                    ' A field present in the underlying template but missing from this one is
                    ' added with empty values, so _SelectedTemplate gains an entry for every
                    ' displayed field.
                    If field Is Nothing Then
                        field = New clsSourceTemplateAS.clsFieldDefinitionAS(fld.Code, "", "")
                        _SelectedTemplate.Fields.Add(field)
                    End If


                    'Add the new field
                    Dim booFieldFromSource As Boolean = False
                    Dim strSourceFieldValue As String = ""

                    ' Stored values are read only for source fields of a real source in read-only
                    ' mode. Citation fields always stay editable.
                    If booReadOnly = True And _SpecifiedSourceID > 0 And fieldType = 0 Then

                        booFieldFromSource = True

                        'EXPECTS A VALUE IN GEDCOM FORMAT INCLUDING AMM.. OR DT... PREFIX AND RP VALUE AS @..@        
                        Dim fieldValue As clsGEDCOMNode = GL.GetSourceRecordTemplateFieldValue(_SpecifiedSourceID, fld.Type.ToString & "-" & fld.Code.ToUpper)

                        If fieldValue IsNot Nothing Then

                            strSourceFieldValue = fieldValue.value

                            ' Only RP values beginning with "@" are record pointers to resolve.
                            ' Other RP values are shown unchanged.
                            If fld.Type = stFieldType.RP And strSourceFieldValue.StartsWith("@") Then
                                'Get the value to display in the field - the repository name

                                strSourceFieldValue = GL.GetRepositoryName(GL.GetTopLevelID(strSourceFieldValue))

                            ElseIf fld.Type = stFieldType.DT Then
                                'When displayed, the Windows date format is treated as the 'actual' value
                                strSourceFieldValue = ReturnDateDescriptionFromGEDCOMDate(strSourceFieldValue)

                            End If

                        End If

                    End If

                    Dim newSourceField As New ASSourceField(fld, field, booFieldFromSource, strSourceFieldValue)

                    newSourceField.Code = fld.Code
                    newSourceField.Left = 5
                    ' Reserves room for the vertical scroll bar. For example, with a 625-wide
                    ' panel and a 17-wide scroll bar: 625 - 10 - 22 = 593.
                    newSourceField.Width = PafFields.Width - (newSourceField.Left * 2) - (SystemInformation.VerticalScrollBarWidth + 5)
                    PafFields.Controls.Add(newSourceField)

                    ' Fields read from the source already got their value through the constructor
                    ' and are not redisplayed.
                    If booFieldFromSource = False Then

                        'display the field value and(optionally) the valid range
                        newSourceField.Display()
                    End If
                    AddHandler newSourceField.TemplateField_TextLostFocusChanged, AddressOf TemplateField_TextLostFocusChanged

                End If
            Next

        Next
        'Resizes and aligns field controls to make them as broad as possible and to make their right edges line up
        frmSourceTemplate_Resize(Nothing, Nothing)

    End Sub
    Private Sub TemplateField_TextLostFocusChanged(sender As Object)
        'Enable or disable the OK button according to whether the field contains invalid data

        'Enable the OK button only if a valid date has been entered in every field and the template is usable
        Dim hasDateError As Boolean = False
        For Each ctl As Control In PafFields.Controls
            If TypeOf ctl Is ASSourceField AndAlso CType(ctl, ASSourceField).DateValidationError Then hasDateError = True
        Next
        Me.cmdOK.Enabled = Not hasDateError AndAlso Not lblTopMessage.Visible
    End Sub

    Private Sub lnkTemplateEditor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkTemplateEditor.LinkClicked

        'Get the ID of the selected template
        Dim lngTemplateID As Long = -1
        _SelectedTemplate = CType(ddlASTemplates.SelectedItem, clsSourceTemplateAS)
        ' With nothing selected, the specified source's template ID is passed instead so the
        ' editor can set that template up. Otherwise -1 is passed.
        If _SelectedTemplate Is Nothing AndAlso _SpecifiedSourceTemplateID > 0 Then
            'Template not yet set up in Ancestral Sources - have to pass the template ID to the Template editor
            lngTemplateID = _SpecifiedSourceTemplateID
        End If

        'Display the source template editor for the current source
        Dim frm As New frmSourceTemplateEditor With {.StartPosition = FormStartPosition.WindowsDefaultLocation}
        frm.ShowDialog(_SelectedTemplate, lngTemplateID)
        frm.Dispose()

        'Redisplay the templates - may have changed
        DisplayASTemplates()

        'Resizes and aligns field controls to make them as broad as possible and to make their right edges line up
        frmSourceTemplate_Resize(Nothing, Nothing)

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click


        'Ensures that new template is saved as a snapshot of the current citation and bibliography records
        If SourceTemplateToAdd IsNot Nothing And Not (SourceTemplateToAdd Is _SelectedTemplate) Then
            'different source has previously been selected
            'reset the data on the existing current numeric fields and numeric field valid ranges, and source-related table entries
            SourceTemplateToAdd.ResetActualData()
            ' The previously chosen template is reset before being replaced, so its earlier data
            ' does not carry over.
            SourceTemplateToAdd = Nothing 'it will be added as a new template
        End If

        If SourceTemplateToAdd Is Nothing Then
            SourceTemplateToAdd = _SelectedTemplate
            ' Existing data is cleared so the template is saved only from the field values entered
            ' here.
            SourceTemplateToAdd.ResetActualData()   'new template - it will be added as a snapshot of the current contents of the Ancestral Sources fields
        End If


        'Save the field values
        For Each control As System.Windows.Forms.Control In PafFields.Controls
            ' Every non-Label control in PafFields is cast to ASSourceField, so the panel must
            ' hold only Labels and ASSourceField controls or this throws. Read-only fields are
            ' skipped, except repository fields, which are still saved.
            If Not TypeOf (control) Is Label AndAlso (CType(control, ASSourceField).ReadOnlyField = False Or CType(control, ASSourceField).FieldType = stFieldType.RP) Then
                'skip fields shadowing a read-only field value, EXCEPT for repository fields where display data has to be copied to related hidden fields
                CType(control, ASSourceField).Save()

            End If
        Next

        'Signal data in current template is saved and therefore taken from the current template contents when saving the source
        SourceTemplateToAdd.DataSaved = True

        Me.Close()


    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        RepositoryToAdd = RepositoryAtLoadTime
        Me.Close()
    End Sub


    ''' <summary>
    ''' Also called directly with Nothing arguments, so it must not rely on sender or e.
    ''' </summary>
    Private Sub frmSourceTemplate_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged

        'Resizes and aligns controls
        'Changes to standard size and location
        SetControlSizeToRight(panTop, 7)
        SetControlSizeToRight(panButtons, 7)
        SetControlSizeToRight(PafFields, 7)

        'Sets the location of controls and optionally adjusts the width ------------
        SetControlLocationBottomAligned(panButtons, 2)
        ' PafFields is sized to stop above panButtons, so panButtons must be positioned first.
        SetControlSizeToBottomBeforeOtherControl(PafFields, panButtons, 2)

        ' For example, a form width of 805 and panel width of 246 give (805 - 246) / 2 = 279.5,
        ' which CInt rounds to 280.
        PanButtonCentre.Left = CInt((Me.Width - PanButtonCentre.Width) / 2)

        'Template combobox moves right if the label width increases
        SetControlLocationToRightOfOtherControl(ddlASTemplates, lblTemplate, 2)

        'Template combo box resizes if form is resized
        SetControlSizeToRight(ddlASTemplates, 2)
        SetControlLocationRightAligned(lnkTemplateEditor, 2)

        For Each con In PafFields.Controls
            ' con is typed Object here, so the Width access is late-bound. This uses the same
            ' width formula as when the fields are created.
            con.Width = PafFields.Width - ((con.Left * 2) + SystemInformation.VerticalScrollBarWidth + 5)
        Next

    End Sub

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Call cmdHelp_Click(sender, Nothing)
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        'Display help

        ShowHelp("250", HelpNavigator.Topic, True)
    End Sub

    'Allows user to resize the form
    Private Sub frmSourceTemplate_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        'Save the form size information
        Opt.SaveFormSize(Me, False, True)
    End Sub

    ''' <summary>
    ''' The saved size is applied only after Load, so the layout is recalculated for it here.
    ''' </summary>
    Private Sub frmSourceTemplate_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        'Load the form size from the option settings
        Opt.LoadFormSize(Me, False)

        'Resizes and aligns field controls to make them as broad as possible and to make their right edges line up
        frmSourceTemplate_Resize(Nothing, Nothing)

    End Sub

End Class
