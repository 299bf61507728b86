''' <summary>
''' Lets the user fill in only the values that an image title template uses, and previews the
''' resulting title as they type. Load decides which inputs apply by searching TitleTemplate for
''' tokens and disables the rest. From then on, each input's Enabled state tells both the preview
''' and the OK handler whether to read that value. Every edit event calls DisplayTemplate, which
''' writes the screen values into the shared SourceEditInformation, renders the title and then
''' restores the saved copy. Only cmdOK_Click writes the values back for good and sets
''' DetailsConfirmed, and TitleTemplate must be supplied through the shadowed ShowDialog before Load
''' runs.
''' </summary>
Public Class frmImageTitleTemplateEdit
    ''' <summary>
    ''' Template text passed to ShowDialog. If the form is opened any other way it stays empty, so
    ''' no token-driven input is enabled.
    ''' </summary>
    Private TitleTemplate As String = ""
    ''' <summary>
    ''' Census held in SourceEditInformation when the form loaded. While this census is selected,
    ''' ddlCensus_SelectedIndexChanged leaves the date box alone.
    ''' </summary>
    Private OriginalCensus As clsCensus = Nothing

    Private Sub frmImageTitleTemplateEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)

        ' OriginalCensus must be captured before DisplayElements, because filling the census list
        ' selects an item and fires ddlCensus_SelectedIndexChanged, which compares against it. For
        ' other source types it stays Nothing.
        If SourceEditInformation.SourceType = "01" Then OriginalCensus = SourceEditInformation.CensusInfo
        ' DisplayElements enables and fills the inputs first, so DisplayTemplate then reads the
        ' right controls.
        DisplayElements()
        DisplayTemplate()

    End Sub

    ''' <summary>
    ''' This shadows rather than overrides, so a call made through a Form reference skips it and
    ''' leaves TitleTemplate empty. The template is stored before MyBase.ShowDialog because that
    ''' call raises Load.
    ''' </summary>
    Shadows Function ShowDialog(ThisTemplate As String) As System.Windows.Forms.DialogResult

        TitleTemplate = ThisTemplate
        Return MyBase.ShowDialog()

    End Function

    ''' <summary>
    ''' Renders the preview from the current screen values without committing them. The shared
    ''' structure is saved, overwritten from every enabled input, passed through ParseTitle with
    ''' type "10", and then assigned back from the saved copy. Ampersands are doubled so the label
    ''' shows them literally instead of treating them as mnemonic markers.
    ''' </summary>
    Private Sub DisplayTemplate()

        'Create a copy of the current title settings
        Dim TempSourceEditInformation As StrucSourceEdit = SourceEditInformation

        'Update based on screen
        With SourceEditInformation
            If ddlCensus.Enabled Then .CensusInfo = CType(ddlCensus.SelectedItem, clsCensus)
            If TxtDate.Enabled Then .FactDate = TxtDate.Text.Trim
            If txtPlace.Enabled Then .FactPlace = txtPlace.Text.Trim
            If txtAddress.Enabled Then .FactAddress = txtAddress.Text.Trim
            If txtOther.Enabled Then .OtherInfo = txtOther.Text.Trim
            If txtReference.Enabled Then .Reference = txtReference.Text.Trim
            ' Key person and spouse are copied whether or not their list is enabled. A disabled
            ' list is never filled, so its SelectedIndex is -1 and the value stored is -1.
            If ddlKeyPerson.SelectedIndex = -1 Then
                .KeyPerson = -1
            Else
                Dim TempKeyPerson As strucListbox = CType(ddlKeyPerson.SelectedItem, strucListbox)
                .KeyPerson = TempKeyPerson.Value
            End If
            If ddlSpouse.SelectedIndex = -1 Then
                .Spouse = -1
            Else
                Dim TempSpouse As strucListbox = CType(ddlSpouse.SelectedItem, strucListbox)
                .Spouse = TempSpouse.Value
            End If
        End With

        'Display
        LabImageTitle.Text = Replace(AutoTextFunctions.ParseTitle("10", TitleTemplate, False), "&", "&&")

        'Restore original settings
        SourceEditInformation = TempSourceEditInformation

    End Sub
    ''' <summary>
    ''' Enables each input only when its token appears in TitleTemplate, loading the current value
    ''' into it; otherwise the input and its label are disabled. Bare and dotted forms both count,
    ''' so "{DATE}" or any "{DATE." token enables the date box, while other info and reference match
    ''' only "{OTHER}" and "{REF}". For example, a template holding only "{REF}" leaves date, place,
    ''' address, other and key person disabled.
    ''' </summary>
    Private Sub DisplayElements()

        With SourceEditInformation

            'Special case - census
            If .SourceType = "01" Then
                ' The census list is shown for source type "01" whatever the template holds.
                DisplayCensusList()
            Else
                LabCensus.Enabled = False
                ddlCensus.Enabled = False

            End If

            'Date
            If TitleTemplate.Contains("{DATE}") Or TitleTemplate.Contains("{DATE.") Then
                TxtDate.Text = .FactDate
            Else
                labDate.Enabled = False
                TxtDate.Enabled = False
            End If

            'Place
            If TitleTemplate.Contains("{PLACE}") Or TitleTemplate.Contains("{PLACE.") Then
                txtPlace.Text = .FactPlace
            Else
                LabPlace.Enabled = False
                txtPlace.Enabled = False
            End If

            'Address
            If TitleTemplate.Contains("{ADDR}") Or TitleTemplate.Contains("{ADDR.") Then
                txtAddress.Text = .FactAddress
            Else
                LabAddress.Enabled = False
                txtAddress.Enabled = False
            End If

            'Other info
            If TitleTemplate.Contains("{OTHER}") Then
                txtOther.Text = .OtherInfo
            Else
                LabOther.Enabled = False
                txtOther.Enabled = False
            End If

            'Reference
            If TitleTemplate.Contains("{REF}") Then
                txtReference.Text = .Reference
            Else
                LabReference.Enabled = False
                txtReference.Enabled = False
            End If

            'Key person
            If TitleTemplate.Contains("{KEYPERSON}") Or TitleTemplate.Contains("{KEYPERSON.") Then
                ' For source type "01" the key person choices come from the source's citations
                ' instead of FactIndividuals.
                If SourceEditInformation.SourceType = "01" Then
                    DisplayKeyPersonListCensus()
                Else
                    DisplayKeyPersonList(False, .KeyPerson, .FactIndividuals)
                End If
            Else
                LabKeyPerson.Enabled = False
                ddlKeyPerson.Enabled = False
            End If

            'Spouse
            If SourceEditInformation.SourceType = "03" And (TitleTemplate.Contains("{SPOUSE}") Or TitleTemplate.Contains("{SPOUSE.")) Then
                ' The spouse list needs both source type "03" and a spouse token. It is filled
                ' from the same FactIndividuals as the key person list.
                DisplayKeyPersonList(True, .Spouse, .FactIndividuals)
            Else
                LabSpouse.Enabled = False
                ddlSpouse.Enabled = False
            End If

        End With

    End Sub
    ''' <summary>
    ''' Fills one of the two person lists with a name and ID pair for each entry of IDList, in list
    ''' order. Clearing first stops repeated calls from duplicating entries. Selection works because
    ''' SelectedItem finds an item equal to the structure just added, and a PersonID not present in
    ''' IDList leaves nothing selected.
    ''' </summary>
    Private Sub DisplayKeyPersonList(SpouseList As Boolean, PersonID As Int64, IDList As List(Of Int64))

        'Displays the key person list on a screen
        ' get name and details for every individual
        Dim ThisIndividual As strucListbox
        Dim ListboxDest As ComboBox
        If SpouseList Then
            ListboxDest = ddlSpouse
        Else
            ListboxDest = ddlKeyPerson
        End If

        ListboxDest.Items.Clear()

        For Each CurrentIndividualID In IDList
            ThisIndividual.Data = GL.NameForenamesSurname(CurrentIndividualID, False, "")
            ThisIndividual.Value = CurrentIndividualID
            ListboxDest.Items.Add(ThisIndividual)
            If PersonID = CurrentIndividualID Then
                ListboxDest.SelectedItem = ThisIndividual
            End If
        Next

    End Sub
    ''' <summary>
    ''' Builds the key person list from citations of the source selected in the main form, keeping
    ''' only individual-fact citations whose position passes ListItemExistsOrTicked.
    ''' IndividualsArrayList ensures each individual is added once, and the one matching
    ''' SourceEditInformation.KeyPerson is selected.
    ''' </summary>
    Private Sub DisplayKeyPersonListCensus()

        Dim ThisSourceID = ReturnSelectedSourceID(frmMain.ddlEditSourceList)
        Dim CitationList As List(Of clsGEDCOMTree.EditSourceCitation) = GL.ReturnCitationsForSource(ThisSourceID)
        Dim IndividualsArrayList As New ArrayList

        ' Counts every citation, including those of other types, so it always equals the
        ' citation's index in CitationList.
        Dim ThisCitationNumber As Int32 = 0
        For Each ThisCitation In CitationList
            If ThisCitation.CitationType = clsGEDCOMTree.enumSourceCitationTypes.sctIndividualFact Then
                If Not IndividualsArrayList.Contains(ThisCitation.ID) Then ' no need to add the same individual twice
                    If ListItemExistsOrTicked(ThisCitationNumber) Then
                        IndividualsArrayList.Add(ThisCitation.ID)
                        Dim ThisIndividual As strucListbox
                        ThisIndividual.Data = GL.NameForenamesSurname(ThisCitation.ID, False, "")
                        ThisIndividual.Value = ThisCitation.ID
                        ddlKeyPerson.Items.Add(ThisIndividual)
                        If SourceEditInformation.KeyPerson = ThisCitation.ID Then ddlKeyPerson.SelectedItem = ThisIndividual
                    End If
                End If
            End If
            ThisCitationNumber += 1
        Next

    End Sub

    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
        PanTitle.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    ''' <summary>
    ''' Lists every census from CensusSettings and selects the stored one. Setting SelectedItem
    ''' raises ddlCensus_SelectedIndexChanged during Load.
    ''' </summary>
    Private Sub DisplayCensusList()

        'Displays the census list, selecting the required item if there is an existing item selected
        ddlCensus.Items.Clear()

        'Add items in the standard place in the drop down list
        For Each CurrentCensus In CensusSettings.items
            ddlCensus.Items.Add(CurrentCensus)
        Next

        'Select the census on the list if there is one selected
        If SourceEditInformation.CensusInfo IsNot Nothing Then
            ddlCensus.SelectedItem = SourceEditInformation.CensusInfo
        End If

    End Sub

    ''' <summary>
    ''' When the chosen census differs from OriginalCensus, the date box takes that census's date,
    ''' or is emptied if nothing is selected, and the preview is redrawn. Example: loading with
    ''' census A keeps the stored date, and choosing B sets B's date. Going back to A leaves B's
    ''' date in place, because A is the original.
    ''' </summary>
    Private Sub ddlCensus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlCensus.SelectedIndexChanged
        'as 8.0.5.0 beta2

        'Handle change to census within this form - if the date box has not been manually edited then amend it

        If ddlCensus.SelectedItem IsNot OriginalCensus Then
            If ddlCensus.SelectedItem Is Nothing Then
                TxtDate.Text = ""
            Else
                TxtDate.Text = CType(ddlCensus.SelectedItem, clsCensus).CensusDate
            End If
        End If
        DisplayTemplate()

    End Sub

    ''' <summary>
    ''' Blank dates are left alone. An invalid date only raises a message and stays as typed. A
    ''' valid one is rewritten in normalised GEDCOM form, which raises TextChanged and refreshes the
    ''' preview.
    ''' </summary>
    Private Sub TxtDate_LostFocus(sender As Object, e As EventArgs) Handles TxtDate.LostFocus

        If TxtDate.Text <> "" Then
            If Not TryNormaliseToStandardGEDCOMDate(TxtDate.Text, False) Then
                ASMessageBox("The date entered is not valid.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Else
                TxtDate.Text = NormaliseToStandardGEDCOMDate(TxtDate.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shared handler for every input. When the spouse list is in use and holds exactly two people,
    ''' picking the same index in one list as the other moves the other list to the remaining index.
    ''' For example, with key person at 0, choosing 0 for spouse sets key person to 1. That change
    ''' raises this handler again for the other list, which finds the indexes now differ and stops.
    ''' </summary>
    Private Sub Txt_TextChanged(sender As Object, e As EventArgs) Handles txtAddress.TextChanged, txtOther.TextChanged, txtPlace.TextChanged, txtReference.TextChanged, TxtDate.TextChanged, TxtDate.TextChanged, ddlKeyPerson.SelectedIndexChanged, ddlSpouse.SelectedIndexChanged

        'Hide population of spouse or key person in that list
        If (sender Is ddlKeyPerson Or sender Is ddlSpouse) And ddlSpouse.Enabled And ddlSpouse.Items.Count = 2 Then
            Dim FirstPerson As ComboBox
            Dim SecondPerson As ComboBox
            If sender Is ddlKeyPerson Then
                FirstPerson = ddlKeyPerson
                SecondPerson = ddlSpouse
            Else
                FirstPerson = ddlSpouse
                SecondPerson = ddlKeyPerson
            End If
            If FirstPerson.SelectedIndex > -1 Then
                If FirstPerson.SelectedIndex = SecondPerson.SelectedIndex Then
                    'Amend second person - they can't be set to same as first person!
                    If SecondPerson.SelectedIndex = 1 Then
                        SecondPerson.SelectedIndex = 0
                    Else
                        SecondPerson.SelectedIndex = 1
                    End If
                End If
            End If
        End If
        DisplayTemplate()

    End Sub

    ''' <summary>
    ''' Any check the user cancels exits without touching SourceEditInformation and keeps the form
    ''' open. Blank enabled text boxes are confirmed in the order date, place, address, other,
    ''' reference. The date is then validated and normalised, and empty person lists are confirmed
    ''' last.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        'Perform any mandatory checks:
        If Not ValidateTextBox(TxtDate, "Are you sure you want to save changes without entering a date?") Then Exit Sub
        If Not ValidateTextBox(txtPlace, "Are you sure you want to save changes without entering a place?") Then Exit Sub
        If Not ValidateTextBox(txtAddress, "Are you sure you want to save changes without entering an address?") Then Exit Sub
        If Not ValidateTextBox(txtOther, "Are you sure you want to save changes without entering 'other information'?") Then Exit Sub
        If Not ValidateTextBox(txtReference, "Are you sure you want to save changes without entering a reference?") Then Exit Sub

        'Tidy up date
        If TxtDate.Enabled And TxtDate.Text <> "" Then
            If Not ModDates.TryNormaliseToStandardGEDCOMDate(TxtDate.Text, False) Then
                ASMessageBox("The date entered is not valid.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If
            TxtDate.Text = ModDates.NormaliseToStandardGEDCOMDate(TxtDate.Text)
        End If

        If ddlKeyPerson.Enabled Then
            If ddlKeyPerson.SelectedIndex = -1 Then
                If ASMessageBox("Are you sure you want to save changes without selected the key person?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            End If
        End If

        If ddlSpouse.Enabled Then
            If ddlSpouse.SelectedIndex = -1 Then
                If ASMessageBox("Are you sure you want to save changes without selected the spouse?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            End If
        End If

        'Add to structure
        With SourceEditInformation

            ' This is the same copying as DisplayTemplate, but here it is kept. Only this path
            ' stores the values and sets DetailsConfirmed, so closing the form any other way
            ' leaves the stored data unchanged.
            If ddlCensus.Enabled Then .CensusInfo = CType(ddlCensus.SelectedItem, clsCensus)
            If TxtDate.Enabled Then .FactDate = TxtDate.Text.Trim
            If txtPlace.Enabled Then .FactPlace = txtPlace.Text.Trim
            If txtAddress.Enabled Then .FactAddress = txtAddress.Text.Trim
            If txtOther.Enabled Then .OtherInfo = txtOther.Text.Trim
            If txtReference.Enabled Then .Reference = txtReference.Text.Trim

            If ddlKeyPerson.SelectedIndex = -1 Then
                .KeyPerson = -1
            Else
                Dim TempKeyPerson As strucListbox = CType(ddlKeyPerson.SelectedItem, strucListbox)
                .KeyPerson = TempKeyPerson.Value
            End If

            If ddlSpouse.SelectedIndex = -1 Then
                .Spouse = -1
            Else
                Dim TempSpouse As strucListbox = CType(ddlSpouse.SelectedItem, strucListbox)
                .Spouse = TempSpouse.Value
            End If

            .DetailsConfirmed = True

        End With

        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns False only when the box is enabled, blank after trimming, and the user does not
    ''' answer OK. The prompt defaults to its second button, Cancel.
    ''' </summary>
    Private Function ValidateTextBox(ByRef TxtBox As TextBox, ValidationMessage As String) As Boolean

        'Validates a text box - if not valid then gets a Boolean from the user to indicate whether they want to proceed
        'returns true if the data in the text box may be saved (for e.g. date)
        Dim Output As Boolean = True
        If TxtBox.Enabled Then
            If TxtBox.Text.Trim = "" Then
                If ASMessageBox(ValidationMessage, "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) <> System.Windows.Forms.DialogResult.OK Then Output = False
            End If
        End If
        Return Output

    End Function

    ''' <summary>
    ''' Positioning relative to ImageForm is done on Shown, once the form has been displayed.
    ''' </summary>
    Private Sub frmImageTitleTemplateEdit_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, ImageForm)
        MoveMouseOverDefaultButtonIfRequired(Me) 'as 7.1.0
    End Sub
End Class
