' Lets the user create, edit and delete AS source templates, each tied to one FH template record
' and one two-digit source type code. Choosing a source type refills both template drop-downs.
' Selecting an AS template selects its linked FH template, whose change handler builds one field
' control per template field in PafFields, filled from the AS template or from defaults. Save
' reads those controls back into the AS template. SelectedEntryType, CurrentSourceTemplate and
' CurrentASSourceTemplate are shared by all handlers. LostFocusTextBox is the field that keyword
' and function menu insertions go into. Callers use ShowDialog so the initial template and
' based-on ID are stored before Load reads them.
Option Explicit On

Public Class frmSourceTemplateEditor

  ''' <summary>
  ''' Two-digit code of the chosen source type, or "00" when none is chosen. It filters both
  ''' template lists and is compared with CurrentEntryType to decide whether previews are shown.
  ''' </summary>
  Private SelectedEntryType As String = "00"
  ''' <summary>
  ''' FH template whose fields are currently shown. DisplaySourceTemplate replaces it; cmdNew and an
  ''' empty FH selection set it to Nothing.
  ''' </summary>
  Private CurrentSourceTemplate As clsSourceTemplate = Nothing
  ''' <summary>
  ''' AS template being edited. Nothing means the next Save builds a new AS template rather than
  ''' overwriting this one.
  ''' </summary>
  Private CurrentASSourceTemplate As clsSourceTemplateAS = (Nothing)
  ''' <summary>
  ''' Field editor that last lost focus. Clicking a menu button takes focus from the field, so
  ''' InsertText uses this to find where the text goes.
  ''' </summary>
  Private LostFocusTextBox As Control = Nothing
  ''' <summary>
  ''' Holds the label's original text, with its $Template$ placeholder, captured the first time it
  ''' is needed. Later warnings then substitute into the original rather than into text already
  ''' substituted.
  ''' </summary>
  Private NotLinkedWarningText As String = Nothing
  ''' <summary>
  ''' Set by ShowDialog and used once by SelectTemplate, which then clears it.
  ''' </summary>
  Private _InitialTemplate As clsSourceTemplateAS
  ''' <summary>
  ''' A value above 0 makes Load start a new template with this FH template preselected; -1 means no
  ''' such request.
  ''' </summary>
  Private _NewTemplateBasedOnID As Int64 = -1
  ''' <summary>
  ''' Keeps the instruction message to one showing even if Shown runs again.
  ''' </summary>
  Private _NewTemplateBasedOnIDMessageShown As Boolean = False
  ''' <summary>
  ''' DPI the menu fonts were last scaled for. frm_DpiChanged scales by the ratio of the new DPI to
  ''' this value.
  ''' </summary>
  Private PreviousScalingApplied As Integer = DeviceDpiOf(Me)

  ''' <summary>
  ''' Hides the base ShowDialog so both values are stored before the base call raises Load.
  ''' SelectedASTemplate is only read here.
  ''' </summary>
  Public Shadows Function ShowDialog(Optional ByRef SelectedASTemplate As clsSourceTemplateAS = Nothing, Optional NewTemplateBasedOnID As Int64 = (-1)) As DialogResult
    _InitialTemplate = SelectedASTemplate
    _NewTemplateBasedOnID = NewTemplateBasedOnID
    Return MyBase.ShowDialog()
  End Function

  ''' <summary>
  ''' F1 runs the Help button's handler. The Nothing event args are fine because cmdHelp_Click does
  ''' not use them.
  ''' </summary>
  Private Sub Frm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.F1 Then
      cmdHelp_Click(sender, Nothing)
    End If
  End Sub

  ''' <summary>
  ''' Order matters. Styling comes first. Selecting an item in DisplaySourceTypes raises
  ''' ddlSourceType_SelectedIndexChanged, which fills both template lists for that type. After that
  ''' the FH list is refreshed, the entry area is cleared, and a template is chosen.
  ''' </summary>
  Private Sub frmSourceTemplateEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    AddDpiHandler(Me, "frmSourceTemplateEditor_Resize", "DpiChangedAfterParent", PafFields)
    AddDpiHandler(Me, "frm_DpiChanged", "DpiChanged", Me)
    Call SetAllControlsVisibleAndRecord(Me)
    Call SetAllControlsInvisibleAgain(Me)
    SetColours()
    SetFormFont(Me, ASFont, False)
    SetIcon(Me)
    DisplaySourceTypes()
    DisplayFHTemplates()
    ClearEntry()

    ' Based-on path. cmdNew_Click clears the form and enables the FH drop-down. Selecting the
    ' matching FH item then raises its SelectedIndexChanged, which builds the field controls. If
    ' no item has that ID, nothing is selected.
    If _NewTemplateBasedOnID > 0 Then
      cmdNew_Click(Nothing, Nothing)

      For Each t As clsSourceTemplate In ddlFHTemplates.Items
        If t.ID = _NewTemplateBasedOnID Then
          ddlFHTemplates.SelectedItem = t
          Exit For
        End If
      Next
    Else
      ' Otherwise select the initial or the sole AS template for the type.
      SelectTemplate()
    End If

    ' AutoScroll is switched off while horizontal scrolling is disabled and hidden, then switched
    ' back on, so the panel only scrolls vertically. Field widths already leave room for the
    ' vertical bar.
    PafFields.AutoScroll = False
    PafFields.HorizontalScroll.Enabled = False
    PafFields.HorizontalScroll.Visible = False
    PafFields.HorizontalScroll.Maximum = 0
    PafFields.AutoScroll = True

    ' Lays out the controls once before the form is shown.
    frmSourceTemplateEditor_Resize(Nothing, Nothing)

    ' Applies ASFont to both menus. SetColours had given MnuFunctions the form font.
    UpdateContextMenuStripColourFont(MnuKeywords, ASFont, False)
    UpdateContextMenuStripColourFont(MnuFunctions, ASFont, False)
  End Sub

  ''' <summary>
  ''' Applies the current colour scheme to the form, its panels and the functions menu.
  ''' </summary>
  Private Sub SetColours()

    ' Main form background colour
    Me.BackColor = ColourSchemeCurrent.ColourForm

    ' Panels
    PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    PanTop.BackColor = ColourSchemeCurrent.ColourSubPanel
    PafFields.BackColor = ColourSchemeCurrent.ColourSubPanel

    ' Menus
    UpdateContextMenuStripColourFont(MnuFunctions, Me.Font, False)
  End Sub

  ''' <summary>
  ''' Runs however the form closes, including through cmdClose. It stores the window size and calls
  ''' SaveorLoadSourceTemplateXML, so any edits made in the session are handed to it at that point.
  ''' </summary>
  Private Sub frmSourceTemplateEditor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    Opt.SaveFormSize(Me, False, True)
    SaveorLoadSourceTemplateXML(True, False, "")
  End Sub

  ''' <summary>
  ''' Fills the source type list in alphabetical order, with each entry carrying its numeric code.
  ''' Census carries 1, which ddlSourceType_SelectedIndexChanged formats back to "01". The entry
  ''' matching CurrentEntryType is selected, otherwise the first entry (Baptism, 2).
  ''' </summary>
  Private Sub DisplaySourceTypes()
    ddlSourceType.Items.Clear()

    Dim s As New ModListboxFunctions.strucListbox
    s.Data = "Baptism"
    s.Value = CInt("02")
    ddlSourceType.Items.Add(s)

    s.Data = "Birth"
    s.Value = CInt("06")
    ddlSourceType.Items.Add(s)

    s.Data = "Burial"
    s.Value = CInt("05")
    ddlSourceType.Items.Add(s)

    s.Data = "Census"
    s.Value = CInt("01")
    ddlSourceType.Items.Add(s)

    s.Data = "Death"
    s.Value = CInt("04")
    ddlSourceType.Items.Add(s)

    s.Data = "Marriage"
    s.Value = CInt("03")
    ddlSourceType.Items.Add(s)

    s.Data = "Monumental Inscription"
    s.Value = CInt("08")
    ddlSourceType.Items.Add(s)

    s.Data = "Will/Probate"
    s.Value = CInt("07")
    ddlSourceType.Items.Add(s)

    For Each s In ddlSourceType.Items
      ' Compares the numeric Value with the string CurrentEntryType, relying on VB's implicit
      ' conversion between the two.
      If s.Value = CurrentEntryType Then
        ddlSourceType.SelectedItem = s
        Exit For
      End If
    Next

    If ddlSourceType.SelectedItem Is Nothing Then
      ddlSourceType.SelectedIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Lists only non-deleted AS templates of the selected type. Sorted orders them by their display
  ''' text.
  ''' </summary>
  Private Sub DisplayASTemplates()
    ddlASTemplates.Items.Clear()
    ddlASTemplates.Sorted = True

    For Each t In SourceTemplateAS
      If t.SourceType = SelectedEntryType And Not t.Deleted Then
        ddlASTemplates.Items.Add(t)
      End If
    Next
  End Sub

  ''' <summary>
  ''' With exactly one template it is picked. Otherwise the caller's initial template is picked if
  ''' present. Otherwise the selection is left as it is, which after a refill is none.
  ''' </summary>
  Private Sub SelectTemplate()
    If ddlASTemplates.Items.Count = 1 Then
      ddlASTemplates.SelectedIndex = 0
    ElseIf _InitialTemplate IsNot Nothing AndAlso ddlASTemplates.Items.Contains(_InitialTemplate) Then
      ddlASTemplates.SelectedItem = _InitialTemplate
    End If

    ' Cleared so later source type changes do not select it again.
    _InitialTemplate = Nothing
    ' Called directly because setting the selection raises no event when the index does not
    ' change, such as when nothing was and still is selected.
    ddlASTemplates_SelectedIndexChanged(Nothing, Nothing)
  End Sub

  ''' <summary>
  ''' Adds one entry per key in GL.sourcetemplates, each built with the matching non-deleted AS
  ''' template of the selected type, or Nothing. The third argument of GetSourceTemplateRecord
  ''' receives that template.
  ''' </summary>
  Private Sub DisplayFHTemplates()
    ddlFHTemplates.Items.Clear()
    ddlFHTemplates.Sorted = True

    For Each fhid In GL.sourcetemplates.Keys
      ddlFHTemplates.Items.Add(GL.GetSourceTemplateRecord(fhid, True, GetMatchingASTemplate(fhid, SelectedEntryType, False)))
    Next
  End Sub

  ''' <summary>
  ''' Returns the first AS template, in list order, with the given FH ID and type. Deleted ones
  ''' count only when IncludeDeleted is True, which cmdSave_Click uses so it can replace a deleted
  ''' match. With no match it returns Nothing.
  ''' </summary>
  Private Function GetMatchingASTemplate(ByVal ThisId As Int64, ByVal ThisSourceType As String, IncludeDeleted As Boolean) As clsSourceTemplateAS
    For Each t As clsSourceTemplateAS In SourceTemplateAS
      If t.FHTemplateID = ThisId And t.SourceType = ThisSourceType And (IncludeDeleted Or Not t.Deleted) Then
        Return t
      End If
    Next

    Return Nothing
  End Function

  ''' <summary>
  ''' Rebuilds the field area for one FH template. Values come from CurrentASSourceTemplate when it
  ''' is set, otherwise from the field defaults, so callers must set CurrentASSourceTemplate first.
  ''' </summary>
  Private Sub DisplaySourceTemplate(ByVal TemplateID As Int64)
    DisplayKeywordMenus()
    PanNotAvailable.Visible = False
    CurrentSourceTemplate = GL.GetSourceTemplateRecord(TemplateID, False, Nothing)

    ' Disposing a control removes it from Controls, so the loop keeps taking index 0 until the
    ' collection is empty.
    Do Until PafFields.Controls.Count = 0
      PafFields.Controls(0).Dispose()
    Loop

    For Each TemplateField In CurrentSourceTemplate.fields
      Dim t As New ASSourceTemplateField
      If TemplateField.Type = clsSourceTemplate.stFieldType.EN Then
        t.EnumList = TemplateField.Prompt
      End If
      ' Previews are parsed against the current entry's data, so they only make sense when the
      ' edited type equals CurrentEntryType. Repository fields never preview.
      t.ShowPreview = (SelectedEntryType = CurrentEntryType And TemplateField.Type <> clsSourceTemplate.stFieldType.RP)
      t.CitationField = TemplateField.Citation
      t.FieldTitle = TemplateField.Name
      t.Code = TemplateField.Code
      t.Left = 5
      ' Leaves 5 pixels on the left plus the scroll bar width and 5 pixels on the right. With a
      ' 400 pixel panel and a 17 pixel bar, the width is 400 - (5 + 17 + 5) = 373.
      t.Width = PafFields.Width - (t.Left + SystemInformation.VerticalScrollBarWidth + 5)
      PafFields.Controls.Add(t)

      ' Repository fields show fixed text and cannot be edited. Only their retain settings are
      ' loaded from the AS template.
      If TemplateField.Type = clsSourceTemplate.stFieldType.RP Then
        ' Do not display or modify repository field.
        t.FieldValue = "Selected repository recorded here"
        t.FieldEnabled = False

        If Not CurrentASSourceTemplate Is Nothing Then
          t.RetainValue = CurrentASSourceTemplate.GetRetainValue(TemplateField.Code)
          If t.RetainValue Then
            t.RetainedValue = CurrentASSourceTemplate.GetRetainedValue(TemplateField.Code)
          End If
        End If

      ElseIf CurrentASSourceTemplate Is Nothing Then
        ' No existing AS template so use the default value
        t.FieldValue = TemplateField.DefaultValue(SelectedEntryType)
      Else
        ' Get existing or default value as appropriate
        t.FieldValue = CurrentASSourceTemplate.GetValue(TemplateField.Code)
        t.RetainValue = CurrentASSourceTemplate.GetRetainValue(TemplateField.Code)
        If t.RetainValue Then
          t.RetainedValue = CurrentASSourceTemplate.GetRetainedValue(TemplateField.Code)
        End If
      End If

      ' Only enabled fields get handlers. The direct call fills in the preview for the value just
      ' loaded, since loading it did not go through the handler.
      If t.FieldEnabled Then
        AddHandler t.FieldValueChanged, AddressOf ASTemplate_FieldValueChanged
        AddHandler t.FieldValueLostFocus, AddressOf ASTemplate_FieldValueLostFocus


        ASTemplate_FieldValueChanged(t, t.FieldValue)
      End If
      t.Width = PafFields.Width - (t.Left + SystemInformation.VerticalScrollBarWidth + 5)
    Next

    ' Re-runs the form layout now that the panel holds new controls.
    frmSourceTemplateEditor_Resize(Nothing, Nothing)

    cmdSave.Enabled = True
    cmdCancel.Enabled = True
  End Sub

  ''' <summary>
  ''' Keeps every field control's width in step with the panel, using the same margins as
  ''' DisplaySourceTemplate.
  ''' </summary>
  Private Sub PafFields_Resize(sender As Object, e As EventArgs) Handles PafFields.Resize
    For Each c As Control In PafFields.Controls
      c.Width = PafFields.Width - (c.Left + SystemInformation.VerticalScrollBarWidth + 5)
    Next
  End Sub

  ''' <summary>
  ''' If the FH item has a linked AS template, that template is selected first. Its handler sets
  ''' CurrentASSourceTemplate, so DisplaySourceTemplate then loads the saved values rather than
  ''' defaults.
  ''' </summary>
  Private Sub ddlFHTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlFHTemplates.SelectedIndexChanged
    If ddlFHTemplates.SelectedItem IsNot Nothing Then
      If CType(ddlFHTemplates.SelectedItem, clsSourceTemplate).LinkedASTemplate IsNot Nothing Then
        'select the template in the ddlASTemplates
        ddlASTemplates.SelectedItem = CType(ddlFHTemplates.SelectedItem, clsSourceTemplate).LinkedASTemplate
      End If
      DisplaySourceTemplate(CType(ddlFHTemplates.SelectedItem, clsSourceTemplate).ID)
      cmdSave.Enabled = True
      cmdCancel.Enabled = True

    Else
      ' With no FH template there is nothing to save or cancel.
      cmdSave.Enabled = False
      cmdCancel.Enabled = False
      CurrentSourceTemplate = (Nothing)
    End If
  End Sub

  Private Sub ddlSourceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlSourceType.SelectedIndexChanged
    If ddlSourceType.SelectedItem IsNot Nothing Then
      ' Converts the numeric code back to two digits: Marriage's 3 becomes "03".
      SelectedEntryType = CType(ddlSourceType.SelectedItem, ModListboxFunctions.strucListbox).Value.ToString("00")
      DisplayFHTemplates()
      DisplayASTemplates()
      ClearEntry()
      ' Nothing is being edited after a type change, so a Save would create a new AS template.
      CurrentASSourceTemplate = (Nothing)
      cmdDelete.Enabled = False
      SelectTemplate()
    Else
      ' "00" matches no template type and no keyword source list.
      SelectedEntryType = "00"
      ClearEntry()
      cmdDelete.Enabled = False
    End If
  End Sub

  Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
    Dim NewASTemplate As Boolean = False

    ' New template. Any existing match for this FH ID and type, even a deleted one, is removed
    ' first so the pair has only one AS template.
    If CurrentASSourceTemplate Is Nothing Then
      ' New AS Template - check if there's an existing one to overwrite
      Dim ASTemplateToRemove As clsSourceTemplateAS = GetMatchingASTemplate(CurrentSourceTemplate.ID, SelectedEntryType, True)
      Dim RestoreSystemTemplate As Boolean = False

      If ASTemplateToRemove IsNot Nothing Then
        ' The replaced template's System flag is carried over, so a system template that was
        ' deleted and then saved again stays a system template.
        RestoreSystemTemplate = ASTemplateToRemove.System
        SourceTemplateAS.Remove(ASTemplateToRemove)
      End If

      CurrentASSourceTemplate = New clsSourceTemplateAS(RestoreSystemTemplate, CurrentSourceTemplate.Name, CurrentSourceTemplate.Collection, CType(ddlSourceType.SelectedItem, ModListboxFunctions.strucListbox).Value.ToString("00"), CurrentSourceTemplate.Category, CurrentSourceTemplate.SubCategory)
      CurrentASSourceTemplate.LinkToFHTemplate(CurrentSourceTemplate.ID)
      SourceTemplateAS.Add(CurrentASSourceTemplate)
      NewASTemplate = True
    Else
      ' Existing template. Its fields are emptied and then rebuilt from the controls below.
      CurrentASSourceTemplate.ClearFields()
    End If


    ' Every control in PafFields is treated as a field control. Disabled fields, such as the
    ' repository field, save an empty value but keep their retain settings.
    For Each f As ASSourceTemplateField In PafFields.Controls
      Dim i As New clsSourceTemplateAS.clsFieldDefinitionAS(f.Code, CType(IIf(f.FieldEnabled, f.FieldValue, ""), String), "")
      If f.RetainValue Then
        i.RetainValue = True
        ' An empty retained value is not copied, so the definition keeps the value given to its
        ' constructor.
        If f.RetainedValue <> "" Then
          i.RetainedValue = f.RetainedValue
        End If
      Else
        i.RetainValue = False
      End If
      CurrentASSourceTemplate.Fields.Add(i)
    Next

    CurrentASSourceTemplate.Save = True
    CurrentASSourceTemplate.Modified = True
    ' Refills the list so a new template appears. Selecting it raises
    ' ddlASTemplates_SelectedIndexChanged, which relinks the FH drop-down.
    DisplayASTemplates()
    ddlASTemplates.SelectedItem = CurrentASSourceTemplate

    If NewASTemplate Then
      ' Link the new AS Template to the selected template and refresh it in the drop-down
      CType(ddlFHTemplates.SelectedItem, clsSourceTemplate).LinkedASTemplate = CurrentASSourceTemplate
      ' Putting the item back at its own index makes the combo box redraw that entry's text.
      ddlFHTemplates.Items(ddlFHTemplates.SelectedIndex) = ddlFHTemplates.SelectedItem
    End If
  End Sub

  ''' <summary>
  ''' Empties the field area and resets the FH drop-down. Callers reset CurrentASSourceTemplate and
  ''' the Delete button themselves.
  ''' </summary>
  Private Sub ClearEntry()
    cmdSave.Enabled = False
    cmdCancel.Enabled = False

    Do Until PafFields.Controls.Count = 0
      PafFields.Controls(0).Dispose()
    Loop

    ' Raises ddlFHTemplates_SelectedIndexChanged, which disables Save and Cancel and clears
    ' CurrentSourceTemplate.
    ddlFHTemplates.SelectedItem = (Nothing)
    PanNotAvailable.Visible = False
    PafFields.Visible = True
    ddlFHTemplates.Enabled = False
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    ' Deselecting raises ddlASTemplates_SelectedIndexChanged, which clears the entry area.
    ddlASTemplates.SelectedItem = Nothing
  End Sub

  Private Sub ddlASTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlASTemplates.SelectedIndexChanged
    ' No selection: clear the area and forget the current template.
    If (ddlASTemplates.SelectedItem Is Nothing) Then
      ClearEntry()
      CurrentASSourceTemplate = (Nothing)
      cmdDelete.Enabled = False
      Exit Sub
    End If

    ' Set before any FH selection below, because the FH handler builds the fields from it.
    CurrentASSourceTemplate = CType(ddlASTemplates.SelectedItem, clsSourceTemplateAS)

    If CurrentASSourceTemplate.FHTemplateID < 0 Then
      ' Display not linked to FH template warning and user can choose to Save as. As Save will change FHTemplateID value
      DisplayNotLinkedWarning()
    Else
      ' Find the matching template to link to the FH Template ID.
      ' This should already be the selected item but sometimes is not - even though they display the same so not sure why.
      If ddlFHTemplates.SelectedItem Is Nothing OrElse CType(ddlFHTemplates.SelectedItem, clsSourceTemplate).ID <> CurrentASSourceTemplate.FHTemplateID Then
        For Each t As clsSourceTemplate In ddlFHTemplates.Items
          If t.ID = CurrentASSourceTemplate.FHTemplateID Then
            ddlFHTemplates.SelectedItem = t
            Exit For
          End If
        Next
      End If

      ' An existing link cannot be changed here; only cmdNew_Click enables this drop-down.
      ddlFHTemplates.Enabled = False
    End If

    ' Delete is allowed for any selected template, linked or not.
    cmdDelete.Enabled = True
  End Sub

  ''' <summary>
  ''' Shows the not-linked panel in place of the fields, with the template's details substituted for
  ''' $Template$.
  ''' </summary>
  Private Sub DisplayNotLinkedWarning()
    If NotLinkedWarningText Is Nothing Then NotLinkedWarningText = lblNotAvailable.Text
    lblNotAvailable.Text = NotLinkedWarningText.Replace("$Template$", CurrentASSourceTemplate.GetTemplateDetails)
    PanNotAvailable.Visible = True
    PafFields.Visible = False
  End Sub

  ''' <summary>
  ''' Starts a new template. The FH drop-down is enabled so the user can pick the FH template, and
  ''' with CurrentASSourceTemplate set to Nothing, Save creates a new AS template.
  ''' </summary>
  Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
    ' Deselecting raises the AS handler only if something was selected, so the reset steps that
    ' follow are repeated here for the case where nothing was.
    ddlASTemplates.SelectedItem = (Nothing)
    ClearEntry()
    ddlFHTemplates.Enabled = True
    CurrentASSourceTemplate = (Nothing)
    CurrentSourceTemplate = (Nothing)
    PanNotAvailable.Visible = False
    PafFields.Visible = True
  End Sub

  Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' Refreshes a field's preview by parsing its value against the current entry. For codes "08"
  ''' (Monumental Inscription) and "07" (Will/Probate) the count of individuals in
  ''' frmMain.conProbateMI is passed in. Otherwise 0 is passed. Any parse error returned in e is
  ''' ignored.
  ''' </summary>
  Private Sub ASTemplate_FieldValueChanged(ByVal sender As Object, ByVal FieldValue As String)
    If SelectedEntryType = CurrentEntryType Then
      If CType(sender, ASSourceTemplateField).ShowPreview Then

        Dim ThisNumber As Integer = 0

        If CurrentEntryType = "08" Or CurrentEntryType = "07" Then
          If frmMain.conProbateMI.Individuals.Count > 0 Then
            ThisNumber = frmMain.conProbateMI.Individuals.Count
          End If
        End If

        Dim e As clsAutoText.clsAutoTextError = Nothing
        CType(sender, ASSourceTemplateField).FieldPreview = AutoTextFunctions.ParseTextString(CurrentEntryType, FieldValue, e, False, -1, False, True, False, ThisNumber, SourceTemplateFormCallingForm)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Public handler raised by field controls; it only records which editor lost focus.
  ''' </summary>
  Public Sub ASTemplate_FieldValueLostFocus(SendingTextBox As Windows.Forms.Control)
    LostFocusTextBox = SendingTextBox
  End Sub

  Private Sub cmdInsertKeyWord_Click(sender As System.Object, e As System.EventArgs) Handles cmdInsertKeyWord.Click
    ' Passing the button's size as the location opens the menu at the button's bottom-right
    ' corner.
    MnuKeywords.Show(cmdInsertKeyWord, cmdInsertKeyWord.Size)
  End Sub

  Private Sub cmdInsertFunction_Click(sender As System.Object, e As System.EventArgs) Handles cmdInsertFunction.Click
    MnuFunctions.Show(cmdInsertFunction, cmdInsertFunction.Size)
  End Sub

  ''' <summary>
  ''' Builds up to three menu levels from KeyWordList for the selected type. Keywords without
  ''' children become insertable items in braces. Keywords with children become submenus. A child
  ''' with an empty keyword stands for the parent itself, so it is labelled "{KEYWORD}". Other
  ''' children are labelled "{KEYWORD.SUB}".
  ''' </summary>
  Private Sub DisplayKeywordMenus()
    MnuKeywords.Items.Clear()
    Dim SourceType As String = SelectedEntryType

    For Each k In AutoTextFunctions.KeyWordList
      ' Top-level keywords are kept when their Sources list is empty or contains the type, except
      ' ASSOCPERSON, IMAGEINFO and any keyword containing RTF.
      If k.TopLevel And (k.Sources.Count = 0 Or k.Sources.Contains(SourceType)) And k.Keyword <> "ASSOCPERSON" And k.Keyword <> "IMAGEINFO" And Not k.Keyword.Contains("RTF") Then
        If k.ChildGroupID <= 0 Then
          ' No subkeys
          With MnuKeywords.Items.Add("{" & k.Keyword & "}")
            AddHandler .Click, AddressOf MenuItemClicked
          End With
        Else
          ' Has subkeys
          With CType(MnuKeywords.Items.Add(k.Keyword), ToolStripMenuItem)
            AddHandler .DropDownOpening, AddressOf someToolStripMenuItem_DropDownOpening
            For Each s In AutoTextFunctions.KeyWordList
              If s.GroupID = k.ChildGroupID And (s.Sources.Count = 0 Or s.Sources.Contains(SourceType)) Then
                ' Check if this subkey is allowed in this source type

                If ShowSubMenuItem(SourceType, k.Keyword, s.Keyword, "") Then
                  If s.ChildGroupID <= 0 Then
                    ' No subkeys
                    Dim st As ToolStripMenuItem
                    If s.Keyword = "" Then
                      st = CType(.DropDownItems.Add("{" & k.Keyword & "}"), ToolStripMenuItem)
                    Else
                      st = CType(.DropDownItems.Add("{" & k.Keyword & "." & s.Keyword & "}"), ToolStripMenuItem)
                    End If
                    AddHandler st.Click, AddressOf MenuItemClicked

                  Else
                    ' Has subkeys
                    With CType(.DropDownItems.Add(k.Keyword & "." & s.Keyword), ToolStripMenuItem)
                      For Each u In AutoTextFunctions.KeyWordList
                        If u.GroupID = s.ChildGroupID Then
                          ' Check if this subkey is allowed in this source type

                          If ShowSubMenuItem(SourceType, k.Keyword, s.Keyword, u.Keyword) Then
                            Dim su As ToolStripMenuItem
                            If u.Keyword = "" Then
                              su = CType(.DropDownItems.Add("{" & k.Keyword & "." & s.Keyword & "}"), ToolStripMenuItem)
                            Else
                              su = CType(.DropDownItems.Add("{" & k.Keyword & "." & s.Keyword & "." & u.Keyword & "}"), ToolStripMenuItem)
                            End If
                            AddHandler su.Click, AddressOf MenuItemClicked
                          End If
                        End If

                      Next
                    End With
                  End If
                End If
              End If
            Next
          End With
        End If
      End If
    Next

    ' Styles the menu again because its items were all recreated above.
    UpdateContextMenuStripColourFont(MnuKeywords, Font, False)
  End Sub

  ''' <summary>
  ''' Returns False for sub-keyword paths that this function hides for a source type and parent
  ''' keyword. It returns True for every other combination, including any keyword not named below.
  ''' subkey2 is joined with a dot first, so tests such as "GENDER.FATHERMOTHER" match the full
  ''' path.
  ''' </summary>
  Private Function ShowSubMenuItem(ByVal SourceType As String, ByVal Keyword As String, ByVal SubKey As String, ByVal subkey2 As String) As Boolean
    Dim ReturnValue As Boolean = True
    If subkey2 <> "" Then
      SubKey = SubKey & "." & subkey2
    End If
    ' Check if this subkey is allowed for this source type and the immediate parent keyword
    If Keyword = "KEYPERSON" Or (Keyword = "SPOUSE" And SourceType = "03") Then
      If SourceType = "02" Or SourceType = "06" Then
        If SubKey.StartsWith("OCCUPATION") Or SubKey.StartsWith("GENDER.FATHERMOTHER") Or SubKey.StartsWith("GENDER.HUSBANDWIFE") Or SubKey.StartsWith("MARITAL") Or SubKey.StartsWith("RELIGION") Or SubKey.StartsWith("DECEASED") Or SubKey.StartsWith("IDENTITY") Then
          ReturnValue = False
        End If
      ElseIf SourceType = "03" Or SourceType = "04" Or SourceType = "05" Then
        If SubKey.StartsWith("GENDER.FATHERMOTHER") Or SubKey.StartsWith("DECEASED") Then
          ReturnValue = False
        End If
      End If

      If SubKey.StartsWith("DESCRIPTION") Or SubKey.StartsWith("JUSTNAME") Then
        ReturnValue = False
      End If
    ElseIf Keyword = "KEYFATHER" Or Keyword = "KEYMOTHER" Or Keyword = "SPOUSEFATHER" Or Keyword = "SPOUSEMOTHER" Or (Keyword = "SPOUSE" And (SourceType = "05" Or SourceType = "04")) Then
      If SourceType = "02" Or SourceType = "06" Then
        If SubKey.StartsWith("GENDER.SONDAUGHTER") Or SubKey.StartsWith("GENDER.BOYGIRL") Or SubKey.StartsWith("MARITAL") Or SubKey.StartsWith("RELIGION") Or SubKey.StartsWith("IDENTITY") Then
          ReturnValue = False
        End If
      ElseIf SourceType = "03" Then
        If SubKey.StartsWith("GENDER.BOYGIRL") Or SubKey.StartsWith("RESIDENCE") Or SubKey.StartsWith("MARITAL") Or SubKey.StartsWith("RELIGION") Then
          ReturnValue = False
        End If
      ElseIf SourceType = "05" Or SourceType = "04" Then
        If SubKey.StartsWith("GENDER.BOYGIRL") Or SubKey.StartsWith("MARITAL") Or SubKey.StartsWith("RELIGION") Or SubKey.StartsWith("CAUSEOFDEATH") Or SubKey.StartsWith("CAUSECERTIFIED") Or SubKey.StartsWith("DEATH") Then
          ReturnValue = False
        End If
      End If

      ' DESCRIPTION and JUSTNAME are hidden here for every source type.
      If SubKey.StartsWith("DESCRIPTION") Or SubKey.StartsWith("JUSTNAME") Then
        ReturnValue = False
      End If


    ElseIf Keyword = "INFORMANT" Then
      If SubKey.StartsWith("DECEASED") Or SubKey.StartsWith("OCCUPATION") Or SubKey.StartsWith("BIRTH") Or SubKey.StartsWith("AGE") Or SubKey.StartsWith("AGE") Or SubKey.StartsWith("CAUSE") Or SubKey.StartsWith("RELIGION") Or SubKey.StartsWith("MARITAL") Then
        ReturnValue = False
      End If
    End If

    Return ReturnValue
  End Function

  ''' <summary>
  ''' Only items in braces are insertable. Submenu headers are labelled without braces.
  ''' </summary>
  Private Sub MenuItemClicked(sender As System.Object, e As System.EventArgs)
    Dim mnuitem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
    If mnuitem.Text.ToString.StartsWith("{") Then
      InsertText(mnuitem.Text)
    End If
  End Sub

  ''' <summary>
  ''' Inserts t at the caret of the editor recorded in LostFocusTextBox, then puts the caret after
  ''' it and refocuses. Example: "ab" with the caret at 1 and t "{X}" becomes "a{X}b" with the caret
  ''' at 4. If no field matches, nothing is inserted.
  ''' </summary>
  Private Sub InsertText(ByVal t As String)
    For Each ctl As Control In PafFields.Controls
      If TypeOf ctl Is ASSourceTemplateField Then
        If CType(ctl, ASSourceTemplateField).txtFieldValue Is LostFocusTextBox Then
          Dim p As Integer = CType(ctl, ASSourceTemplateField).txtFieldValue.SelectionStart
          CType(ctl, ASSourceTemplateField).txtFieldValue.Text = CType(ctl, ASSourceTemplateField).txtFieldValue.Text.Insert(p, t)
          CType(ctl, ASSourceTemplateField).txtFieldValue.SelectionStart = p + t.Length
          CType(ctl, ASSourceTemplateField).txtFieldValue.Focus()
          Exit For
        ElseIf CType(ctl, ASSourceTemplateField).cmbFieldValue Is LostFocusTextBox Then
          Dim p As Integer = CType(ctl, ASSourceTemplateField).cmbFieldValue.SelectionStart
          CType(ctl, ASSourceTemplateField).cmbFieldValue.Text = CType(ctl, ASSourceTemplateField).cmbFieldValue.Text.Insert(p, t)
          CType(ctl, ASSourceTemplateField).cmbFieldValue.SelectionStart = p + t.Length
          CType(ctl, ASSourceTemplateField).cmbFieldValue.Focus()
          Exit For
        End If
      End If
    Next
  End Sub

  Private Sub someToolStripMenuItem_DropDownOpening(sender As Object, e As System.EventArgs)
    Dim tsr As ToolStripDropDownMenu = CType(CType(sender, ToolStripDropDownItem).DropDown, ToolStripDropDownMenu)
    ' Removes the empty image column from the submenu before it opens.
    tsr.ShowImageMargin = False
  End Sub

  ''' <summary>
  ''' Inserts an empty skeleton for the chosen function, with its brackets and % characters. Longer
  ''' names are tested before their prefixes ("=TITLEF" before "=TITLE", "=EQUALSNOT" before
  ''' "=EQUALS", "=WORDNUMORD" before "=WORDNUM"); otherwise the shorter match would win. Text
  ''' matching no test inserts nothing.
  ''' </summary>
  Private Sub mnuFunctions_Click(sender As Object, e As EventArgs) Handles mnuFunctionEQUALS.Click, mnuFunctionTRIM.Click, mnuFunctionLTRIM.Click, mnuFunctionRTRIM.Click, mnuFunctionWordNum.Click, mnuFunctionWordNumOrd.Click, mnuFunctionCommaindex.Click, mnuFunctionAND.Click, mnuFunctionEndsWith.Click, mnuFunctionLinkInd.Click, mnuFunctionAdd.Click, mnuFunctionSub.Click, mnuFunctionMult.Click, mnuFunctionDiv.Click, mnuFunctionMin.Click, mnuFunctionMax.Click, mnuFunctionIF.Click, mnuFunctionEQUALSNOT.Click, mnuFunctionOr.Click, mnuFunctionStartsWith.Click, mnuFunctionTITLEF.Click, mnuFunctionTITLE.Click, mnuFunctionUPPER.Click, mnuFunctionSet.Click, mnuFunctionGet.Click, mnuFunctionRelation.Click, mnuFunctionLOWER.Click, mnuFunctionLoopRecords.Click, mnuFunctionContains.Click, mnuFunctionNot.Click

    Dim mnuitem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

    If mnuitem.Text.StartsWith("=IF") Then
      InsertText("=IF[%%]")
    ElseIf mnuitem.Text.StartsWith("=UPPER") Then
      InsertText("=UPPER[]")
    ElseIf mnuitem.Text.StartsWith("=LOWER") Then
      InsertText("=LOWER[]")
    ElseIf mnuitem.Text.StartsWith("=TITLEF") Then
      InsertText("=TITLEF[]")
    ElseIf mnuitem.Text.StartsWith("=TITLE") Then
      InsertText("=TITLE[]")
    ElseIf mnuitem.Text.StartsWith("=EQUALSNOT") Then
      InsertText("=EQUALSNOT[%]")
    ElseIf mnuitem.Text.StartsWith("=EQUALS") Then
      InsertText("=EQUALS[%]")
    ElseIf mnuitem.Text.StartsWith("=AND") Then
      InsertText("=AND[%]")
    ElseIf mnuitem.Text.StartsWith("=OR") Then
      InsertText("=OR[%]")
    ElseIf mnuitem.Text.StartsWith("=NOT") Then
      InsertText("=NOT[]")
    ElseIf mnuitem.Text.StartsWith("=CONTAINS") Then
      InsertText("=CONTAINS[%]")
    ElseIf mnuitem.Text.StartsWith("=STARTSWITH") Then
      InsertText("=STARTSWITH[%]")
    ElseIf mnuitem.Text.StartsWith("=ENDSWITH") Then
      InsertText("=ENDSWITH[%]")
    ElseIf mnuitem.Text.StartsWith("=ADD") Then
      InsertText("=ADD[%]")
    ElseIf mnuitem.Text.StartsWith("=SUB") Then
      InsertText("=SUB[%]")
    ElseIf mnuitem.Text.StartsWith("=MULT") Then
      InsertText("=MULT[%]")
    ElseIf mnuitem.Text.StartsWith("=DIV") Then
      InsertText("=DIV[%]")
    ElseIf mnuitem.Text.StartsWith("=WORDNUMORD") Then
      InsertText("=WORDNUMORD[%]")
    ElseIf mnuitem.Text.StartsWith("=WORDNUM") Then
      InsertText("=WORDNUM[%]")
    ElseIf mnuitem.Text.StartsWith("=COMMAINDEX") Then
      InsertText("=COMMAINDEX[%]")
    ElseIf mnuitem.Text.StartsWith("=LOOP") Then
      InsertText("=LOOP[%%%]")
    ElseIf mnuitem.Text.StartsWith("=GET") Then
      InsertText("=GET[]")
    ElseIf mnuitem.Text.StartsWith("=SET") Then
      InsertText("=SET[%]")
    ElseIf mnuitem.Text.StartsWith("=MIN") Then
      InsertText("=MIN[%]")
    ElseIf mnuitem.Text.StartsWith("=MAX") Then
      InsertText("=MAX[%]")
    ElseIf mnuitem.Text.StartsWith("=TRIM") Then
      InsertText("=TRIM[]")
    ElseIf mnuitem.Text.StartsWith("=LTRIM") Then
      InsertText("=LTRIM[]")
    ElseIf mnuitem.Text.StartsWith("=RTRIM") Then
      InsertText("=RTRIM[]")
    ElseIf mnuitem.Text.StartsWith("=RELATION") Then
      InsertText("=RELATION[%]")
    ElseIf mnuitem.Text.StartsWith("=LINKIND") Then
      InsertText("=LINKIND[%]")
    End If
  End Sub

  Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
    ' Cancel is the default button, so pressing Enter does not delete.
    If ASMessageBox("Are you sure you want to delete this Source Template? Note that this will only remove the template from Ancestral Sources. It will not remove the template from your family history file.", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.OK Then
      Dim p As clsSourceTemplateAS = CType(ddlASTemplates.SelectedItem, clsSourceTemplateAS)

      ' Clears SourceTemplateToAdd if it still refers to the template being removed.
      If SourceTemplateToAdd Is p Then
        SourceTemplateToAdd = Nothing
      End If
      ' System templates stay in the list and are only marked deleted, so DisplayASTemplates hides
      ' them while GetMatchingASTemplate can still find them. Other templates are removed
      ' outright.
      If p.System Then
        p.Delete()
      Else
        SourceTemplateAS.Remove(p)
      End If

      ' Refreshes both lists and the entry area, then selects a template again as after a type
      ' change.
      DisplayFHTemplates()
      DisplayASTemplates()
      ClearEntry()
      CurrentASSourceTemplate = (Nothing)
      cmdDelete.Enabled = False
      SelectTemplate()
    End If
  End Sub

  Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
    ShowHelp("260", HelpNavigator.Topic, True)
  End Sub

  Private Sub frmSourceTemplateEditor_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' The stored size is applied once the form is shown.
    Opt.LoadFormSize(Me, False)

    ' Display instructions advising the user of what to do with the Keywords/functions
    If (_NewTemplateBasedOnID > 0) And Not (_NewTemplateBasedOnIDMessageShown) Then
      ' DoEvents lets the form finish painting before the modal message box covers it.
      System.Windows.Forms.Application.DoEvents()
      _NewTemplateBasedOnIDMessageShown = True
      ASMessageBox("The Source Template definition from Family Historian has been loaded below. " & vbCrLf & "Make any required changes to the keywords and/or functions that will allow Ancestral Sources " & "to automatically populate the template fields and then click on the Save button and Close to return to the Source Template screen.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
    End If
  End Sub

  ''' <summary>
  ''' Each right-aligned button is placed before the control that is sized to stop short of it,
  ''' because the sizing reads the button's new position.
  ''' </summary>
  Private Sub frmSourceTemplateEditor_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    SetControlSizeToRight(PanMain, 2)
    SetControlSizeToBottom(PanMain, 2)
    SetControlSizeToBottom(PafFields, 22)
    SetControlLocationRightAligned(cmdInsertFunction, 2)
    SetControlLocationRightAligned(cmdInsertKeyWord, 2)

    SetControlLocationRightAligned(cmdHelp, 4)
    SetControlLocationRightAligned(cmdClose, 4)
    SetControlSizeToRightBeforeOtherControl(PafFields, cmdInsertFunction, 10)
    SetControlSizeToRightBeforeOtherControl(PanTop, cmdClose, 108)
    SetControlLocationRightAligned(cmdNew, 2)
    SetControlLocationRightAligned(cmdDelete, 2)
    SetControlSizeToRightBeforeOtherControl(ddlASTemplates, cmdDelete, 2)
  End Sub

  Private Sub frm_DpiChanged(sender As Object, e As DpiChangedEventArgs)
    If PreviousScalingApplied <> Me.DeviceDpi Then
      ' Scales by the DPI ratio: a 9 point font moving from 96 to 144 DPI becomes 13.5 points. It
      ' is computed before PreviousScalingApplied is updated, because the ratio needs the old
      ' value.
      Dim NewFont As Font = New Font(Me.Font.FontFamily, CSng(Me.Font.Size * (Me.DeviceDpi / PreviousScalingApplied)), Me.Font.Style, GraphicsUnit.Point, Me.Font.GdiCharSet)
      PreviousScalingApplied = Me.DeviceDpi
      UpdateContextMenuStripColourFont(MnuKeywords, NewFont, False)
      UpdateContextMenuStripColourFont(MnuFunctions, NewFont, False)
    End If
  End Sub

End Class
