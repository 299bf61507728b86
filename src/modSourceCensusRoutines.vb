' Drives the census entry screen: it builds the grid columns from the current census template,
' adds one row per chosen individual with suggested values, checks the entry and writes the
' resulting facts, notes, citations and flags into the tree. CensusIndividuals runs in parallel
' with the rows of frmMain.GrdCensus, so item N describes row N; SelectIndividualCensus and
' CensusGridRemoveRow keep the two in step, and the birth-request and save routines look
' individuals up by row index. Grid columns likewise match CurrentCensus.Columns one for one and
' in order, which DisplayCensusGrid sets up and the value readers rely on. A save runs
' SaveCensusDataToTree, which validates, asks its questions and backs up the file before calling
' SaveCensusEventsToTree and writing the file.
Imports System.Text.RegularExpressions
Imports System.Reflection

Public Module modSourceCensusRoutines

    ''' <summary>
    ''' One CensusIndividual per grid row, kept at the same index as its row. Entries with ID -1
    ''' stand for rows added without a linked individual, and both the birth checks and the save
    ''' skip them. Item 0 is read as the first row's individual when relationships are suggested.
    ''' </summary>
    Public CensusIndividuals As New ArrayList

    ''' <summary>
    ''' Settings for one column of a census template. The grid shows one column per instance in the
    ''' same order, and the Column kind picks both the editor DisplayCensusGrid builds and what
    ''' SaveCensusEventsToTree does with the value.
    ''' </summary>
    Public Structure strucCensusColumns

        Public Column As EnumCensusColumns
        Public ShortTitle As String
        Public FullTitle As String
        Public MinWidth As Integer
        ''' <summary>
        ''' Choices for list columns. DisplayCensusGrid copies each ListItem into combo columns,
        ''' GetColumnListItemFromKey maps suggestion keys onto them, and GetCensusColumnLocalNotes
        ''' swaps a chosen ListItem for its NoteTitle.
        ''' </summary>
        Public ItemList As List(Of strucColumnItemList)
        Public Validation As EnumValidationType
        ''' <summary>
        ''' Anything other than cDefault sends the cell text into a local note on save and makes
        ''' Handled true whatever the column kind.
        ''' </summary>
        Public RecordingLocation As EnumRecordingLocation
        ''' <summary>
        ''' When set, a blank cell is still written to its note, as "&lt;Not Recorded&gt;".
        ''' </summary>
        Public RecordIfBlank As Boolean
        ''' <summary>
        ''' Read only for name columns: "1" shows surname first, anything else forenames first, both
        ''' in CensusGridNewRow and in CensusIndividualChangeName.
        ''' </summary>
        Public Format As String
        Public AutoTextVisibility As EnumAutoTextVisibility
        ''' <summary>
        ''' Passed to SuggestAge for age and rounded-age columns; next-birthday ages ignore it.
        ''' </summary>
        Public AgeUseMonth As Boolean
        ''' <summary>
        ''' Label written before the value in a local note when the GenericNoteTitles option is on;
        ''' an empty caption falls back to FullTitle.
        ''' </summary>
        Public NoteCaption As String

        ''' <summary>
        ''' One choice of a list column: ListItem is what the grid shows, NoteTitle what notes
        ''' record, and KeyField what suggestion lookups such as "Head" or "Male" are matched
        ''' against.
        ''' </summary>
        Public Structure strucColumnItemList
            Dim ListItem As String
            Dim NoteTitle As String
            Dim KeyField As String

            ''' <summary>
            ''' An empty title defaults to the item itself, so
            ''' New("M", "Married") shows as "M (Title: Married)" and New("Deaf") as "Deaf".
            ''' </summary>
            Public Sub New(l As String, Optional n As String = "", Optional k As String = "")
                ListItem = l
                If n = "" Then
                    NoteTitle = l
                Else
                    NoteTitle = n
                End If
                KeyField = k
            End Sub
            Public Overrides Function ToString() As String
                If ListItem = NoteTitle Then
                    Return ListItem
                Else
                    Return ListItem & " (Title: " & NoteTitle & ")"
                End If
            End Function
        End Structure

        ''' <summary>
        ''' Linear search of ItemList for the first entry whose KeyField equals SearchKey, exactly
        ''' and case-sensitively, returning its ListItem. With duplicate keys the earlier entry
        ''' wins. ItemList must not be Nothing. Example: key "Head" against an item built as
        ''' New("Head", "", "Head") returns "Head".
        ''' </summary>
        Public Function GetColumnListItemFromKey(SearchKey As String) As String
            Dim ListRecord As strucColumnItemList

            ' Assigning the function name sets the empty result that comes back when the loop
            ' finds no key.
            GetColumnListItemFromKey = ""
            For Each ListRecord In ItemList
                If ListRecord.KeyField = SearchKey Then
                    Return ListRecord.ListItem
                End If
            Next

        End Function

        ''' <summary>
        ''' True when saving will store this column's value somewhere: any note-routed column, the
        ''' three age kinds (recorded as the fact age) and occupation, plus the other kinds listed
        ''' here only under the option that makes the save write them. Header shading in
        ''' DisplayCensusGrid, RedisplayColumnShading and ReShadeAllCensusColumns follows it; name,
        ''' relationship, marriage condition, gender and generic columns with the default location
        ''' give False.
        ''' </summary>
        Public ReadOnly Property Handled As Boolean
            Get
                If RecordingLocation <> EnumRecordingLocation.cDefault Then
                    Return True
                End If
                Select Case Column
                    Case EnumCensusColumns.cAge, EnumCensusColumns.cAgeNextBirthday, EnumCensusColumns.cAgeRounded
                        Return True
                    Case EnumCensusColumns.cPlaceOfBirth, EnumCensusColumns.cBirthDate
                        ' Place of birth and birth date are only used when the BirthEvents option
                        ' is on, matching the check that starts the birth step in
                        ' SaveCensusDataToTree.
                        Return If(Opt.GetBooleanValue("BirthEvents", "01"), True, False)
                    Case EnumCensusColumns.cOccupation
                        Return True
                    ' These three option tests mirror the conditions SaveCensusEventsToTree checks
                    ' before adding the NATI, RELI and DSCR facts, so a shaded header means the
                    ' value is saved.
                    Case EnumCensusColumns.cNationality
                        Return If(Opt.GetIntegerValue("NationalityRecordingLocation", "01") = 1, True, False)
                    Case EnumCensusColumns.cReligion
                        Return If(Opt.GetIntegerValue("ReligionRecordingLocation", "01") = ESourceReligionLocation.eAsSelected, True, False)
                    Case EnumCensusColumns.cPhysicalDescription
                        Return If(Opt.GetIntegerValue("DescriptionRecordingLocation", "01") = 1, True, False)
                End Select
                Return False
            End Get
        End Property

    End Structure

    ''' <summary>
    ''' Column kinds matched in Select Case blocks throughout the module; the values are set
    ''' explicitly and are not contiguous.
    ''' </summary>
    Public Enum EnumCensusColumns
        cName = 1
        cRelationship = 2
        cAge = 3
        cOccupation = 4
        cPhysicalDescription = 5
        cPlaceOfBirth = 6
        cMarriageCondition = 8
        cNationality = 15
        cReligion = 16
        cAgeRounded = 17
        cAgeNextBirthday = 20
        cGeneric = 30
        cBirthDate = 18
        cGender = 21

    End Enum

    Public Enum EnumValidationType
        vNone = 0
        vAlphanumeric = 1
        vDigits = 2
        vLetters = 3
        vDate = 4
    End Enum

    ''' <summary>
    ''' Where a column's value goes on save: cDefault leaves it to the column kind, cCensusNote
    ''' appends it to the note of the census, residence or custom fact, and cOccupationNote appends
    ''' it to the occupation fact's note.
    ''' </summary>
    Public Enum EnumRecordingLocation
        cDefault = 0
        cCensusNote = 1
        cOccupationNote = 2
    End Enum

    Public Enum EnumAutoTextVisibility
        vAlwaysDisplay = 0
        vHideIfNoData = 1
    End Enum

    ''' <summary>
    ''' Per-row state for the census entry. The constructor fills the identity and the
    ''' existing-birth flags; the New* birth fields and BirthAsked are read by the birth checks and
    ''' by SaveCensusEventsToTree, and SelectIndividualCensus sets the ReplaceCensus pair.
    ''' </summary>
    Public Class CensusIndividual
        Public ID As Long
        ''' <summary>
        ''' True when the ID matches an individual record in NewRecordsToAdd that is flagged as
        ''' added to the tree; OriginalValue then holds that record's original value.
        ''' </summary>
        Public NewIndividual As Boolean
        Public OriginalValue As String
        ''' <summary>
        ''' Whether any BIRT fact existed when the row was created; OriginalBirthDate then says
        ''' whether the first of them has a date.
        ''' </summary>
        Public OriginalBirthEvent As Boolean
        ''' <summary>
        ''' Filled by CensusGridNewRow only when the template has a place-of-birth column, and
        ''' compared with the census place in BirthEventsPlaceRequest.
        ''' </summary>
        Public OriginalBirthPlace As String = ""
        ''' <summary>
        ''' Rows with this set are left out of BirthEventsRequestCount.
        ''' </summary>
        Public BirthAsked As Boolean
        Public OriginalBirthDate As Boolean
        Public BirthPlace As Boolean
        Public NewBirthPlace As String = ""
        Public NewBirthDate As String = ""
        Public NewBirthPlaceCreate As Boolean = False
        Public NewBirthDateCreate As Boolean
        ''' <summary>
        ''' Forces a new BIRT fact on save even when one exists; otherwise the first existing fact
        ''' is amended.
        ''' </summary>
        Public NewAdditionalBirthEventCreate As Boolean = False
        ''' <summary>
        ''' Also starts the birth step on save; with an existing fact and no date or place change,
        ''' only a citation is added to that fact.
        ''' </summary>
        Public NewCitationOnlyBirthEvent As Boolean = False
        Public NewCitationOnlyBirthEventDefaultSet As Boolean = False
        Public CensusBirthPlace As String = ""
        Public CensusAge As String = ""
        Public BirthEntryType As EnumBirthEntry = EnumBirthEntry.NotSet
        Public ChosenBirthEntryOption As Integer = -1
        ''' <summary>
        ''' Set together with ReplaceCensusNode when the user chose to replace an existing census
        ''' fact for the same year; SaveCensusEventsToTree deletes that node before adding the new
        ''' fact.
        ''' </summary>
        Public ReplaceCensus As Boolean = False
        Public ReplaceCensusNode As clsGEDCOMNode

        ''' <summary>
        ''' Scans NewRecordsToAdd for an individual record already added to the tree with this ID,
        ''' stopping at the first match, then sets the birth flags from the BIRT facts. Only the
        ''' first BIRT fact decides OriginalBirthDate: with two facts where the first is undated and
        ''' the second dated, the flag is False.
        ''' </summary>
        Public Sub New(ByVal newID As Long)
            Dim newind As strucNewRecordsToAdd
            Dim BirthEvents As List(Of clsGEDCOMTree.Factstruc)

            ID = newID
            NewIndividual = False
            For Each newind In NewRecordsToAdd
                If newind.AddedToTree AndAlso newind.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual And newind.NewValue = newID Then
                    NewIndividual = True
                    OriginalValue = newind.OriginalValue
                    Exit For
                End If
            Next newind
            BirthEvents = GL.GetFactsForIndividual(newID, "BIRT")
            If BirthEvents.Count = 0 Then
                OriginalBirthEvent = False
                OriginalBirthDate = False
            Else
                OriginalBirthEvent = True
                If BirthEvents(0).FactDate = "" Then
                    OriginalBirthDate = False
                Else
                    OriginalBirthDate = True
                End If
            End If
            BirthAsked = False
            NewBirthDateCreate = False
            NewBirthPlaceCreate = False
            NewAdditionalBirthEventCreate = False

        End Sub
    End Class

    ''' <summary>
    ''' Returns True when at least one row with a linked individual, not yet marked BirthAsked,
    ''' needs a birth question, either for its place or for its age or date. Every row is visited,
    ''' and OrElse skips the age check once the place check is true. SaveCensusDataToTree calls it
    ''' before and after the births dialog, and a True after the dialog stops the save.
    ''' </summary>
    Public Function BirthEventsRequestCount() As Boolean
        Dim currentind As CensusIndividual
        Dim index As Integer
        Dim result As Boolean = False

        For index = 0 To CensusIndividuals.Count - 1
            currentind = CensusIndividuals(index)
            If currentind.ID <> -1 AndAlso currentind.BirthAsked = False Then
                If BirthEventsPlaceRequest(currentind, index) OrElse BirthEventsAgeOrBirthDateRequest(currentind, index) Then
                    result = True
                End If
            End If
        Next
        Return result

    End Function

    ''' <summary>
    ''' Asks for a birth place only when the template has a place-of-birth column (a missing one
    ''' returns the rogue value) and the cell is not blank. Unless BirthEventsAlwaysOffer is on, a
    ''' place equal to the recorded birth place is passed over when a birth fact exists. Example:
    ''' census "Leeds" and recorded "Leeds" with a BIRT fact gives False; recorded "" gives True.
    ''' The comparison is exact and case-sensitive, and only the census side is trimmed.
    ''' </summary>
    Public Function BirthEventsPlaceRequest(ByRef CurrentInd As CensusIndividual, RowNumber As Integer) As Boolean
        Dim CensusPlace As String

        ' Trim turns the Nothing of an empty cell into "", so empty and blank cells are treated
        ' alike.
        CensusPlace = Trim(ReturnCensusColumnValue(CurrentCensus, RowNumber, EnumCensusColumns.cPlaceOfBirth))
        If CensusPlace = CensusColumnRogueValue Or CensusPlace = "" Then
            Return False
        Else
            If Opt.GetBooleanValue("BirthEventsAlwaysOffer", "01") = False Then
                If CensusPlace = CurrentInd.OriginalBirthPlace Then
                    If CurrentInd.OriginalBirthEvent Then
                        Return False
                    End If
                End If
            End If
            Return True
        End If

    End Function

    ''' <summary>
    ''' Unless BirthEventsAlwaysOffer is on, an individual whose existing birth fact already has a
    ''' date gets False here. Otherwise it returns True as soon as one of the age, rounded age,
    ''' next-birthday age or birth date columns exists and holds a value, checked in that order; a
    ''' missing column returns the rogue value and is passed over.
    ''' </summary>
    Public Function BirthEventsAgeOrBirthDateRequest(ByRef CurrentInd As CensusIndividual, RowNumber As Integer) As Boolean
        Dim CensusPlace As String

        CensusPlace = Trim(ReturnCensusColumnValue(CurrentCensus, RowNumber, EnumCensusColumns.cPlaceOfBirth))
        If Opt.GetBooleanValue("BirthEventsAlwaysOffer", "01") = False Then
            If CurrentInd.OriginalBirthEvent AndAlso CurrentInd.OriginalBirthDate Then
                Return False
            End If
        End If
        ' In VB string comparison Nothing equals "", so an empty cell fails the first test as
        ' well.
        If ReturnCensusColumnValue(CurrentCensus, RowNumber, EnumCensusColumns.cAge) <> "" AndAlso ReturnCensusColumnValue(CurrentCensus, RowNumber, EnumCensusColumns.cAge) <> CensusColumnRogueValue Then
            Return True
        End If
        If ReturnCensusColumnValue(CurrentCensus, RowNumber, EnumCensusColumns.cAgeRounded) <> "" AndAlso ReturnCensusColumnValue(CurrentCensus, RowNumber, EnumCensusColumns.cAgeRounded) <> CensusColumnRogueValue Then
            Return True
        End If
        If ReturnCensusColumnValue(CurrentCensus, RowNumber, EnumCensusColumns.cAgeNextBirthday) <> "" AndAlso ReturnCensusColumnValue(CurrentCensus, RowNumber, EnumCensusColumns.cAgeNextBirthday) <> CensusColumnRogueValue Then
            Return True
        End If
        If ReturnCensusColumnValue(CurrentCensus, RowNumber, EnumCensusColumns.cBirthDate) <> "" AndAlso ReturnCensusColumnValue(CurrentCensus, RowNumber, EnumCensusColumns.cBirthDate) <> CensusColumnRogueValue Then
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Fills the history list with one line per CENS fact, shaped "year: age at place (address)",
    ''' leaving out each part after the colon whose field is empty. The year is the last four
    ''' characters of the fact date when they are numeric, otherwise the whole date: "3 APR 1881"
    ''' and "ABT 1881" both give "1881:", and an empty date gives ":". Turning on Sorted orders the
    ''' lines as text, so four-digit years come out in date order.
    ''' </summary>
    Public Sub IndividualDisplayCensusHistory(CurrentIndividualID As Long)
        Dim CurrentIndividualCensuses As List(Of clsGEDCOMTree.Factstruc)
        Dim Census As clsGEDCOMTree.Factstruc
        Dim CensusString As String

        ' Cleared first so the list shows only the individual passed in, even when that individual
        ' has no census facts; the panel is shown either way.
        frmMain.lstCensusBMDHistory.Items.Clear()

        CurrentIndividualCensuses = GL.GetFactsForIndividual(CurrentIndividualID, "CENS")
        CensusString = ""
        If CurrentIndividualCensuses.Count > 0 Then
            For Each Census In CurrentIndividualCensuses
                If IsNumeric(Strings.Right(Census.FactDate, 4)) Then
                    CensusString = Strings.Right(Census.FactDate, 4) & ":"
                Else
                    CensusString = Census.FactDate & ":"
                End If
                If Census.Age <> "" Then
                    CensusString = CensusString & " " & ReturnFriendlyAge(Census.Age)
                End If
                If Census.Place <> "" Then
                    CensusString = CensusString & " at " & Census.Place
                End If
                If Census.Address <> "" Then
                    CensusString = CensusString & " (" & Census.Address & ")"
                End If
                frmMain.lstCensusBMDHistory.Items.Add(CensusString)
            Next Census
        End If
        frmMain.lstCensusBMDHistory.Sorted = True
        frmMain.LabCensusBMDPanel.Text = "Census History"
        frmMain.PanCensusBMD.Visible = True

    End Sub

    ''' <summary>
    ''' Configures the main form for census entry: record types are loaded only the first time, the
    ''' shared source, place, reference and image controls are placed inside the census panel, tab
    ''' order is set, and the year handler is rerun for any year already chosen.
    ''' </summary>
    Public Sub SetupCensusScreen()

        ' An empty record-type list means the date panel has not been filled yet;
        ' DisplayCensusDatePanel also selects the default type and country.
        If frmMain.ddlRecordType.Items.Count = 0 Then
            DisplayCensusDatePanel()
        End If

        ' generic setting:
        frmMain.cmdFit.Visible = False
        frmMain.menSourceConvert.Visible = True
        ' not required but just in case there is more than one main panel
        frmMain.SourceListDisplay(False)
        MainPanelShowHide()
        frmMain.MenCensusTemplateEditor.Enabled = True
        frmMain.CmdAutoText.Enabled = True
        frmMain.menCensusGridMoveDown.Visible = True
        frmMain.menCensusGridMoveUp.Visible = True
        frmMain.menRemoveSelectedIndividualFromEntry.Visible = True
        frmMain.menCensusFillDown.Visible = True
        frmMain.menKeyPerson.Visible = True
        ' Each shared control is added only when it is not already a child of the census panel, so
        ' repeated calls do not add it again.
        If frmMain.PanCensusMain.Controls.Contains(frmMain.PanSource) = False Then
            frmMain.PanCensusMain.Controls.Add(frmMain.PanSource)
        End If
        If frmMain.PanCensusMain.Controls.Contains(frmMain.ConPlaceAddress) = False Then
            frmMain.PanCensusMain.Controls.Add(frmMain.ConPlaceAddress)
        End If
        If frmMain.PanCensusMain.Controls.Contains(frmMain.ConRefIDOther) = False Then
            frmMain.PanCensusMain.Controls.Add(frmMain.ConRefIDOther)
        End If
        If frmMain.PanCensusMain.Controls.Contains(frmMain.PanImages) = False Then
            frmMain.PanCensusMain.Controls.Add(frmMain.PanImages)
        End If

        frmMain.ConPlaceAddress.ChurchOnlyButton = False
        frmMain.tsbAddJustNameRow.Visible = True
        frmMain.menAddNewRow.Visible = True

        frmMain.tsbCensus.Checked = True
        frmMain.tsbCensus.Text = "Census"

        ' Tab order runs source, place and address, reference, date, images and then the grid,
        ' with the text and note splitter last.
        frmMain.PanCensusMain.TabIndex = 0
        frmMain.PanSource.TabIndex = 0
        frmMain.ConPlaceAddress.TabIndex = 1
        frmMain.ConRefIDOther.TabIndex = 2
        frmMain.PanCensusDate.TabIndex = 3
        frmMain.PanImages.TabIndex = 4
        frmMain.GrdCensus.TabIndex = 5
        frmMain.SpltSourceTextNote.TabIndex = 10

        ' The change handler is called directly because nothing changes the selection here; the
        ' stored previous year is cleared first so that it differs from the current one.
        If frmMain.DDLCensusYear.SelectedIndex >= 0 Then
            frmMain.PrevDDLCensusYear = ""
            frmMain.DDLCensusYear_SelectedIndexChanged(Nothing, Nothing)
        End If
        frmMain.Refresh()
        ' The resize handler is run by hand after Refresh so the panel lays out with the controls
        ' just added.
        frmMain.PanCensusMain_Resize(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Restores the previous entry's choices for entry type "01": the previous source when method
    ''' option 2 is active and that source is still in the list, then the record type, country and
    ''' year held in PreviousCensus.
    ''' </summary>
    Public Sub RedisplayPreviousValues()

        If CurrentEntryType = "01" Then
            If PreviousSourceID <> -1 And Opt.GetIntegerValue("Method", CurrentEntryType) = 2 Then
                Dim index As Long = ComboBoxFindID(frmMain.DDLSources, PreviousSourceID)
                If index <> -1 Then
                    frmMain.DDLSources.SelectedIndex = index
                End If
            End If
            If CurrentEntryType = "01" Then
                If Not PreviousCensus Is Nothing Then
                    frmMain.ddlRecordType.SelectedItem = PreviousCensus.RecordType
                    frmMain.DDLCensusCountries.SelectedItem = PreviousCensus.Country
                    ' Setting SelectedItem to a different year raises the change event itself;
                    ' when the same year is already selected no event would fire, so the handler
                    ' is called directly, and it runs once either way.
                    If frmMain.DDLCensusYear.SelectedItem Is Nothing Or
                    (frmMain.DDLCensusYear.SelectedItem IsNot Nothing And frmMain.DDLCensusYear.SelectedItem <> PreviousCensus.Year) Then
                        frmMain.DDLCensusYear.SelectedItem = PreviousCensus.Year
                    Else
                        frmMain.DDLCensusYear_SelectedIndexChanged(Nothing, Nothing)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reloads the record types from CensusSettings.AllRecordTypes and, when there are any, selects
    ''' the default record type and country stored under "00".
    ''' </summary>
    Public Sub DisplayCensusDatePanel()
        Dim recordtype As String

        frmMain.ddlRecordType.Items.Clear()
        For Each recordtype In CensusSettings.AllRecordTypes
            frmMain.ddlRecordType.Items.Add(recordtype)
        Next

        If frmMain.ddlRecordType.Items.Count > 0 Then
            frmMain.ddlRecordType.SelectedItem = Opt.GetStringValue("DefaultCensusRecordType", "00")
            frmMain.DDLCensusCountries.SelectedItem = Opt.GetStringValue("DefaultCountry", "00")
        End If

    End Sub

    ''' <summary>
    ''' Recolours each header from Handled, ColourForm for handled columns and ColourSubPanel for
    ''' the rest. Grid column index matches census column index because DisplayCensusGrid builds
    ''' them one for one.
    ''' </summary>
    Public Sub RedisplayColumnShading()
        Dim column As strucCensusColumns
        Dim index As Integer

        If CurrentCensus IsNot Nothing Then
            For index = 0 To CurrentCensus.Columns.Count - 1
                column = CurrentCensus.ReturnCensusColumnDetails(index)
                If column.Handled Then
                    frmMain.GrdCensus.Columns(index).HeaderCell.Style.BackColor = ColourSchemeCurrent.ColourForm
                Else
                    frmMain.GrdCensus.Columns(index).HeaderCell.Style.BackColor = ColourSchemeCurrent.ColourSubPanel
                End If
            Next index
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the grid columns from the census template in order: age kinds become
    ''' text-with-button columns, list kinds become combo columns holding the ItemList entries,
    ''' occupation becomes a sorted combo whose items CensusGridNewRow adds per row, and every other
    ''' kind a plain text column. Minimum widths are summed into CensusGridMinWidth, which
    ''' ResizeCensusGridColumns then uses as the base of its proportions.
    ''' </summary>
    Public Sub DisplayCensusGrid(ByRef currentcensus As clsCensus)
        Dim index As Integer
        Dim column As strucCensusColumns
        Dim frozen As Boolean
        Dim SelectColumn As Boolean
        Dim textboxcolumn As DataGridViewTextBoxColumn
        Dim buttoncolumn As ASTextBoxButtonColumn
        Dim combocolumn As DataGridViewComboBoxColumn
        Dim ColumnItems As strucCensusColumns.strucColumnItemList

        ' Cleared so the resize at the end is not skipped.
        frmMain.CensusGridAutoSized = False
        ' add grid columns and
        ' accrue width for columns to be displayed to give ratios for grid autosizing
        Do While frmMain.GrdCensus.ColumnCount <> 0
            ' Columns are removed from the front until none remain, so the rebuilt grid starts
            ' empty.
            frmMain.GrdCensus.Columns.RemoveAt(0)
        Loop
        SelectColumn = True
        frmMain.CensusGridMinWidth = 0
        For index = 0 To currentcensus.Columns.Count - 1
            column = currentcensus.ReturnCensusColumnDetails(index)
            ' frozen holds Handled and is passed as the shading argument, while SelectColumn is
            ' the one passed as the freeze flag.
            frozen = column.Handled
            ' Once index reaches ColumnFrozen the flag stays False, so only the first ColumnFrozen
            ' columns freeze: with ColumnFrozen 2, columns 0 and 1 freeze and the rest scroll.
            If index >= currentcensus.ColumnFrozen Then
                SelectColumn = False
            End If
            Select Case column.Column
                Case EnumCensusColumns.cAge, EnumCensusColumns.cAgeNextBirthday, EnumCensusColumns.cAgeRounded
                    buttoncolumn = CreateASTextBoxButtonColumn(column, frozen, SelectColumn)
                    frmMain.GrdCensus.Columns.Add(buttoncolumn)
                Case EnumCensusColumns.cMarriageCondition, EnumCensusColumns.cNationality, EnumCensusColumns.cRelationship, EnumCensusColumns.cGender, EnumCensusColumns.cGeneric
                    combocolumn = CreateComboBoxColumn(column, frozen, SelectColumn, False)
                    ' ItemList must be set for these kinds; the combo keeps the items in template
                    ' order because sorting is off for them.
                    For Each ColumnItems In column.ItemList
                        combocolumn.Items.Add(ColumnItems.ListItem)
                    Next
                    frmMain.GrdCensus.Columns.Add(combocolumn)
                Case EnumCensusColumns.cOccupation
                    combocolumn = CreateComboBoxColumn(column, frozen, SelectColumn, True)
                    frmMain.GrdCensus.Columns.Add(combocolumn)
                Case Else
                    textboxcolumn = CreateTextBoxColumn(column, frozen, SelectColumn)
                    frmMain.GrdCensus.Columns.Add(textboxcolumn)
            End Select
            frmMain.CensusGridMinWidth += column.MinWidth
        Next
        ResizeCensusGridColumns(frmMain.CensusGridMinWidth, currentcensus)
        ' this fixes an issue with collapsing selected rows
        frmMain.GrdCensus.EnableHeadersVisualStyles = False
        frmMain.GrdCensus.Enabled = True

    End Sub

    ''' <summary>
    ''' Does nothing once the grid is marked auto-sized. When the grid is wider than the summed
    ''' minimum widths, every column but the last gets a share of the grid width in proportion to
    ''' its MinWidth, and the last takes what is left less 3 pixels, which absorbs rounding.
    ''' Example: minimums 100, 200 and 100 (total 400) on an 800-wide grid give 200, 400 and 800 -
    ''' (600 + 3) = 197. Otherwise each column is set to its MinWidth.
    ''' </summary>
    Public Sub ResizeCensusGridColumns(CensusGridMinWidth As Long, ByRef currentcensus As clsCensus)
        Dim column As strucCensusColumns
        Dim index As Integer
        Dim AvailableWidth As Long

        If frmMain.CensusGridAutoSized Then
            Exit Sub
        End If

        If frmMain.GrdCensus.Width > CensusGridMinWidth Then
            AvailableWidth = 0
            For index = 0 To currentcensus.Columns.Count - 2
                column = currentcensus.ReturnCensusColumnDetails(index)
                ' Width is an integer, so each proportional share is rounded when assigned.
                frmMain.GrdCensus.Columns(index).Width = frmMain.GrdCensus.Width * (column.MinWidth / CensusGridMinWidth)
                AvailableWidth += frmMain.GrdCensus.Columns(index).Width
            Next
            frmMain.GrdCensus.Columns(currentcensus.Columns.Count - 1).Width = frmMain.GrdCensus.Width - (AvailableWidth + 3)
        Else
            For index = 0 To currentcensus.Columns.Count - 1
                column = currentcensus.ReturnCensusColumnDetails(index)
                frmMain.GrdCensus.Columns(index).Width = column.MinWidth
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds the column used for the age kinds. Titles and width come from the template, user
    ''' sorting is off so rows stay in the same order as CensusIndividuals, and a new cell style per
    ''' column keeps one header's colour from changing another's.
    ''' </summary>
    Private Function CreateASTextBoxButtonColumn(coldetails As strucCensusColumns, shaded As Boolean, columnfrozen As Boolean) As ASTextBoxButtonColumn
        Dim result As New ASTextBoxButtonColumn
        Dim headerstyle As New DataGridViewCellStyle

        With result
            .HeaderText = coldetails.ShortTitle
            .ToolTipText = coldetails.FullTitle
            .Width = coldetails.MinWidth
            .SortMode = DataGridViewColumnSortMode.NotSortable
            If shaded Then
                headerstyle.BackColor = ColourSchemeCurrent.ColourForm
            Else
                headerstyle.BackColor = ColourSchemeCurrent.ColourSubPanel
            End If
            .HeaderCell.Style = headerstyle
            If columnfrozen Then
                .Frozen = True
            End If
        End With
        Return result

    End Function

    ''' <summary>
    ''' Applies the same colouring as RedisplayColumnShading, through each header's current style
    ''' object, and passes over any grid column that comes back as Nothing.
    ''' </summary>
    Public Sub ReShadeAllCensusColumns()
        Dim column As DataGridViewColumn
        Dim columndetails As strucCensusColumns
        Dim headerstyle As DataGridViewCellStyle
        Dim index As Integer
        Dim ColumnShadedBlank As Boolean

        If CurrentCensus IsNot Nothing Then
            ' for each column type
            For index = 0 To CurrentCensus.Columns.Count - 1
                columndetails = CurrentCensus.ReturnCensusColumnDetails(index)
                ColumnShadedBlank = columndetails.Handled
                column = frmMain.GrdCensus.Columns(index)
                If Not column Is Nothing Then
                    headerstyle = column.HeaderCell.Style
                    If ColumnShadedBlank Then
                        headerstyle.BackColor = ColourSchemeCurrent.ColourForm
                    Else
                        headerstyle.BackColor = ColourSchemeCurrent.ColourSubPanel
                    End If
                End If
            Next index
        End If

    End Sub

    ''' <summary>
    ''' Plain text column with the same title, width, sorting and shading rules as the age column.
    ''' </summary>
    Private Function CreateTextBoxColumn(coldetails As strucCensusColumns, shaded As Boolean, columnfrozen As Boolean) As DataGridViewTextBoxColumn
        Dim result As New DataGridViewTextBoxColumn
        Dim headerstyle As New DataGridViewCellStyle

        With result
            .HeaderText = coldetails.ShortTitle
            .ToolTipText = coldetails.FullTitle
            .Width = coldetails.MinWidth
            .SortMode = DataGridViewColumnSortMode.NotSortable
            If shaded Then
                headerstyle.BackColor = ColourSchemeCurrent.ColourForm
            Else
                headerstyle.BackColor = ColourSchemeCurrent.ColourSubPanel
            End If
            .HeaderCell.Style = headerstyle
            If columnfrozen Then
                .Frozen = True
            End If
        End With
        Return result

    End Function

    ''' <summary>
    ''' Combo column for list and occupation kinds. AutoComplete is off, at most MaxItems entries (7
    ''' by default) show in the drop-down, and sorted is True only for occupation, whose items
    ''' arrive per row.
    ''' </summary>
    Private Function CreateComboBoxColumn(coldetails As strucCensusColumns, shaded As Boolean, columnfrozen As Boolean, sorted As Boolean, Optional MaxItems As Integer = 7) As DataGridViewComboBoxColumn
        Dim result As New DataGridViewComboBoxColumn
        Dim headerstyle As New DataGridViewCellStyle

        With result
            .AutoComplete = False
            .HeaderText = coldetails.ShortTitle
            .ToolTipText = coldetails.FullTitle
            .Width = coldetails.MinWidth
            .MaxDropDownItems = MaxItems
            .FlatStyle = Windows.Forms.FlatStyle.Flat
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .Sorted = sorted
            If shaded Then
                headerstyle.BackColor = ColourSchemeCurrent.ColourForm
            Else
                headerstyle.BackColor = ColourSchemeCurrent.ColourSubPanel
            End If
            .HeaderCell.Style = headerstyle
            If columnfrozen Then
                .Frozen = True
            End If
        End With
        Return result

    End Function

    ''' <summary>
    ''' Adds a grid row for an individual chosen for this entry and returns True only in that case.
    ''' An individual already in CensusIndividuals is refused. When the census date parses, the
    ''' individual's CENS facts are checked for one in the same year; if one is found the user can
    ''' cancel, carry on without replacing, or tick the box to have the old fact replaced on save.
    ''' With ID -1 and at least one column, a blank row with a placeholder individual is added and
    ''' False returned; with no columns nothing happens.
    ''' </summary>
    Public Function SelectIndividualCensus(CurrentIndividualID As Long, ByRef currentcensus As clsCensus) As Boolean
        Dim existingind As CensusIndividual
        Dim ReplaceCensusNode As clsGEDCOMNode = Nothing
        Dim currentind As CensusIndividual
        Dim ErrorMessage As String
        Dim ErrorDetails As String
        Dim CensusFact As clsGEDCOMTree.Factstruc
        Dim ReplaceExisting As Boolean = False
        Dim CensusFound As Boolean
        Dim TickBoxResult As frmMessageBoxGeneric.strucMessageBoxGenericResult
        Dim MessageResult As DialogResult

        If CurrentIndividualID <> -1 Then
            For Each existingind In CensusIndividuals
                If existingind.ID = CurrentIndividualID Then
                    ASMessageBox("You have already selected this individual for this census", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
                    Return False
                End If
            Next existingind
            ' Year matching needs a parsable census date; an unparsable date adds the row without
            ' the same-year check.
            If TryNormaliseToStandardGEDCOMDate(frmMain.txtcensusdate.Text, False) Then
                CensusFound = False
                ' Only the first CENS fact in the same year is recorded for replacement.
                For Each CensusFact In GL.GetFactsForIndividual(CurrentIndividualID, "CENS")
                    If YearsMatchGEDCOM(CensusFact.FactDate, NormaliseToStandardGEDCOMDate(frmMain.txtcensusdate.Text)) Then
                        CensusFound = True
                        ReplaceCensusNode = CensusFact.FactNode
                        Exit For
                    End If
                Next
                If CensusFound Then
                    ErrorMessage = GL.NameForenamesSurnameID(CurrentIndividualID, Opt.GetBooleanValue("Custom ID", "00"), "")
                    ErrorMessage &= " already has a census entry for this year." & vbCrLf
                    ErrorDetails = "Replace the existing census fact (including any citations linked to it) with new census fact. Any other existing facts such as occupation will not be replaced "
                    ErrorDetails &= "unless the attributes such as place, address, etc. match exactly."
                    ImageViewerOnTopCheckBefore()
                    Dim frmMessageBox As New frmMessageBoxGeneric
                    ChangeStartUpPositionIfNecessary(frmMessageBox, frmMain)
                    frmMessageBox.Owner = frmMain
                    MessageResult = frmMessageBox.ShowDialog(ErrorMessage, ErrorDetails, 1, "&Cancel", "&OK", "", Opt.GetBooleanValue("ReplaceExistingFact", "00"))
                    TickBoxResult = frmMessageBox.ReturnResult
                    frmMessageBox.Dispose()
                    ImageViewerOnTopCheckAfter()
                    ' Button index 0, the Cancel caption, is treated like a cancelled dialog. On
                    ' OK the tick state becomes the new ReplaceExistingFact default, and only a
                    ' ticked box marks the old fact for replacement; OK without a tick keeps the
                    ' old fact.
                    If MessageResult = DialogResult.Cancel Or TickBoxResult.ButtonPressed = 0 Then
                        Return False
                    Else
                        If TickBoxResult.ButtonPressed = 1 Then
                            Opt.SetBooleanValue("ReplaceExistingFact", TickBoxResult.CheckBoxTicked, "00", True, True)
                            If TickBoxResult.CheckBoxTicked Then
                                ReplaceExisting = True
                            End If
                        End If
                    End If
                End If
            End If
            ' The row is filled before the individual joins CensusIndividuals, so during
            ' CensusGridNewRow the list holds only earlier rows; the relationship and marriage
            ' suggestions depend on that.
            currentind = New CensusIndividual(CurrentIndividualID)
            If ReplaceExisting Then
                currentind.ReplaceCensus = True
                currentind.ReplaceCensusNode = ReplaceCensusNode
            End If
            CensusGridNewRow(currentind, currentcensus)
            CensusIndividuals.Add(currentind)
            Return True
        ElseIf frmMain.GrdCensus.ColumnCount >= 1 Then
            ' that is they have pressed the button to add a start of a new row rather than an individual row
            frmMain.GrdCensus.Rows.Add()
            ' Adding the placeholder keeps CensusIndividuals the same length as the grid rows; its
            ' ID of -1 makes the save skip it.
            currentind = New CensusIndividual(CurrentIndividualID)
            CensusIndividuals.Add(currentind)
            Return False
        Else
            ' not got any columns
            Return False
        End If

    End Function

    ''' <summary>
    ''' Adds a row at the end of the grid and fills each cell from the template column of the same
    ''' index, guided by the suggestion options. The name cell is made read-only; relationship,
    ''' marriage condition and gender are mapped through the column's item keys, ages and birth date
    ''' come from the suggestion calls, and occupation cells get their own item lists.
    ''' </summary>
    Public Sub CensusGridNewRow(ByRef newind As CensusIndividual, ByRef currentcensus As clsCensus)
        Dim selectrow As Integer
        Dim selectcolumn As Integer
        Dim column As strucCensusColumns
        Dim value As String
        Dim ind As CensusIndividual

        frmMain.GrdCensus.Rows.Add()
        selectrow = frmMain.GrdCensus.RowCount - 1
        ' set column and set values
        selectcolumn = 0
        For Each column In currentcensus.Columns
            Select Case column.Column
                Case EnumCensusColumns.cPhysicalDescription
                    ' do nothing
                Case EnumCensusColumns.cName
                    ' not affected by change to names of individual so do
                    ' here just in case name change occurs before a census entry is made
                    If column.Format = "1" Then
                        frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).Value = GL.NameSurnameForenames(newind.ID, False, True, "")
                    Else
                        frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).Value = GL.NameForenamesSurname(newind.ID, False, "")
                    End If
                    frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).ReadOnly = True
                Case EnumCensusColumns.cRelationship
                    If Opt.GetBooleanValue("SuggestRelationship", "01") Then
                        ' The first row gets the item keyed "Head"; later rows get the new
                        ' individual's relationship to the first row's individual, looked up by
                        ' key, and an empty or unknown relationship leaves the cell empty.
                        If selectrow = 0 Then
                            frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).Value = column.GetColumnListItemFromKey("Head")
                        Else
                            ind = CensusIndividuals.Item(0)
                            value = GL.FindRelationship(ind.ID, newind.ID)
                            If value <> "" Then
                                frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).Value = column.GetColumnListItemFromKey(value)
                            End If
                        End If
                    End If
                Case EnumCensusColumns.cMarriageCondition
                    If Opt.GetBooleanValue("SuggestMarriageCondition", "01") Then
                        Dim CensusIDs As New ArrayList
                        Dim censusind As CensusIndividual
                        Dim currentmarriagestatus As String
                        Dim CurrentDate As Date

                        ' IDs of the individuals in earlier rows, plus the row number, go to
                        ' SuggestMarriageStatus; the new individual is not in the list yet.
                        For Each censusind In CensusIndividuals
                            CensusIDs.Add(censusind.ID)
                        Next
                        ' No suggestion is made when the census date cannot be turned into a Date.
                        If GetDateFromGEDCOMDate(currentcensus.CensusDate, CurrentDate) Then
                            currentmarriagestatus = GL.SuggestMarriageStatus(newind.ID, CurrentDate, CensusIDs, selectrow)
                            CensusIDs = Nothing
                            frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).Value = column.GetColumnListItemFromKey(currentmarriagestatus)
                        End If
                    End If
                Case EnumCensusColumns.cGender
                    value = GL.GetIndividualGender(newind.ID)
                    ' Gender codes M and F become the keys "Male" and "Female"; any other code is
                    ' used as the key unchanged, and a key with no item sets the cell to "".
                    If value = "M" Then
                        value = "Male"
                    ElseIf value = "F" Then
                        value = "Female"
                    End If
                    frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).Value = column.GetColumnListItemFromKey(value)
                Case EnumCensusColumns.cAge, EnumCensusColumns.cAgeNextBirthday, EnumCensusColumns.cAgeRounded
                    If Opt.GetBooleanValue("SuggestAge", "01") Then
                        Dim CurrentDate As Date
                        Dim Age As String

                        Age = ""
                        If GetDateFromGEDCOMDate(currentcensus.CensusDate, CurrentDate) Then
                            ' Next-birthday ages ask SuggestAge for that form and ignore
                            ' AgeUseMonth; the other two kinds pass the column's AgeUseMonth.
                            If column.Column = EnumCensusColumns.cAgeNextBirthday Then
                                Age = GL.SuggestAge(newind.ID, CurrentDate, True, False)
                            Else
                                Age = GL.SuggestAge(newind.ID, CurrentDate, False, column.AgeUseMonth)
                            End If
                        End If
                        If Len(Age) > 0 Then
                            ' A trailing year marker is dropped so the cell shows the bare number:
                            ' "42y" becomes "42", while "6m" is kept as it is.
                            If UCase(Strings.Right(Age, 1)) = "Y" Then
                                Age = Strings.Left(Age, Len(Age) - 1)
                            End If
                            frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).Value = Age
                        End If

                    End If

                Case EnumCensusColumns.cOccupation
                    Dim occupations As List(Of String) = GL.GetIndividualOccupations(newind.ID)
                    Dim currentoccupation As String
                    Dim CurrentDate As Date
                    Dim Age As String

                    currentoccupation = ""
                    ' A nearest occupation is only looked up when the individual has more than
                    ' one, the option is on and the census date parses; with a single known
                    ' occupation nothing is preselected.
                    If occupations.Count > 1 AndAlso Opt.GetBooleanValue("SuggestOccupation", "01") AndAlso GetDateFromGEDCOMDate(currentcensus.CensusDate, CurrentDate) Then
                        ' might be a choice between a number of occupations on that date
                        currentoccupation = GL.GetIndividualNearestOccupation(newind.ID, CurrentDate)
                    End If
                    ' The individual's own occupations and the option list are merged and sorted
                    ' before being offered.
                    occupations.AddRange(Opt.GetOccupationList("01"))
                    occupations.Sort()
                    ' Sorted is switched on only while items are added and back off afterwards;
                    ' each value not yet in the cell's list is added to both the cell and its
                    ' column.
                    With CType(frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn), DataGridViewComboBoxCell)
                        ' to get full control over addition of items do think need this line to get to go through code and not known datagridview functions
                        ' it works with the code above - but not so well with sorting of comboboxcolumn
                        CType(frmMain.GrdCensus.Columns(frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).ColumnIndex), DataGridViewComboBoxColumn).Sorted = True
                        For Each value In occupations
                            If Not .Items.Contains(value) Then
                                .Items.Add(value)
                                Dim SelCol As DataGridViewComboBoxColumn = CType(frmMain.GrdCensus.Columns(frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).ColumnIndex), DataGridViewComboBoxColumn)
                                If SelCol IsNot Nothing Then ' cannot see how a column can be missing but if add row is pressed with two columns and before clicking in the second column it is pressed again then there will be no columns so check
                                    SelCol.Items.Add(value)
                                End If
                            End If
                        Next
                        CType(frmMain.GrdCensus.Columns(frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).ColumnIndex), DataGridViewComboBoxColumn).Sorted = False
                        ' A preselected occupation is set first and may then be cleared by the age
                        ' test below.
                        If currentoccupation <> "" Then
                            .Value = currentoccupation
                            Age = ""
                            If GetDateFromGEDCOMDate(currentcensus.CensusDate, CurrentDate) Then
                                Age = GL.SuggestAge(newind.ID, CurrentDate, False, False)
                            End If
                            ' The occupation is kept only for someone at least 12 years old, read
                            ' from the digits directly before a trailing y: "35y" keeps it, "10y"
                            ' clears it, and an age without a y such as "6m" clears it too. An age
                            ' of one character or none skips the test and keeps the occupation.
                            If Len(Age) > 1 Then
                                Dim usevalue1 As Boolean = True
                                If Strings.Right(Age, 1).ToUpper = "Y" Then
                                    ' take the digits before the y
                                    Dim X As Integer = Len(Age) - 2
                                    Dim temp As String = ""
                                    Do While X >= 0
                                        If Char.IsDigit(Age.Substring(X, 1)) Then
                                            temp = Age.Substring(X, 1) & temp
                                            X -= 1
                                        Else
                                            Exit Do
                                        End If
                                    Loop
                                    If IsNumeric(temp) Then
                                        If Val(temp) >= 12 Then
                                            usevalue1 = False
                                        End If
                                    End If
                                End If
                                If usevalue1 Then
                                    .Value = ""
                                End If
                            End If
                        End If
                    End With

                Case EnumCensusColumns.cPlaceOfBirth
                    ' The recorded birth place is stored on the individual whether or not it is
                    ' shown, because BirthEventsPlaceRequest compares against it.
                    newind.OriginalBirthPlace = GetIndividualBirthPlace(newind.ID)
                    If Opt.GetBooleanValue("SuggestBirthPlace", "01") Then
                        frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).Value = newind.OriginalBirthPlace
                    End If

                Case EnumCensusColumns.cBirthDate
                    ' Birth date cells follow the SuggestAge option rather than an option of their
                    ' own.
                    If Opt.GetBooleanValue("SuggestAge", "01") Then
                        ' use suggest age
                        Dim value1 As String
                        value1 = GL.SuggestDOB(newind.ID)
                        frmMain.GrdCensus.Rows(selectrow).Cells(selectcolumn).Value = value1
                    End If
            End Select
            selectcolumn += 1
        Next
        ' Mono opens the editor on the new row's first cell and writes its stale text back when the
        ' cell is left, so the editor is reloaded from the values set above.
        frmMain.GrdCensus.RefreshEdit()
    End Sub

    ''' <summary>
    ''' Removes the individual and the grid row at the same index, keeping the two aligned;
    ''' RowNumber must be a valid index for both.
    ''' </summary>
    Public Sub CensusGridRemoveRow(RowNumber As Integer)

        CensusIndividuals.RemoveAt(RowNumber)
        Dim row As DataGridViewRow = frmMain.GrdCensus.Rows(RowNumber)
        frmMain.GrdCensus.Rows.Remove(row)

    End Sub

    ''' <summary>
    ''' Place of the first BIRT fact, or "" when there is no birth fact or the list is Nothing.
    ''' </summary>
    Public Function GetIndividualBirthPlace(IndividualID As Integer) As String
        Dim BirthFacts As List(Of clsGEDCOMTree.Factstruc)

        BirthFacts = GL.GetFactsForIndividual(IndividualID, "BIRT")
        If BirthFacts IsNot Nothing AndAlso BirthFacts.Count > 0 Then
            Return BirthFacts(0).Place
        End If
        Return ""

    End Function

    ''' <summary>
    ''' Checks the first column of any of the three age kinds, row by row. A value containing "-"
    ''' (such as "-2" or "1-2") or one that ValidateAge rejects stops the scan and fails with a
    ''' message, while blank cells only lead to an OK/Cancel question that defaults to Cancel. No
    ''' census or no age column passes. Example: valid ages "30", "" and "5" raise the question;
    ''' "30" then "-2" fails at once.
    ''' </summary>
    Public Function ValidateCensusAges() As Boolean
        Dim AgesValidated As Boolean
        Dim AtLeastOneNegative As Boolean
        Dim AtLeastOneBlank As Boolean
        Dim X As Integer
        Dim Row As Integer
        Dim Value As String
        Dim AgeColumn As Integer = -1


        If CurrentCensus IsNot Nothing Then
            For X = 0 To CurrentCensus.Columns.Count - 1
                ' Only the first age column found is checked; a template with two age kinds leaves
                ' the second unchecked.
                If CurrentCensus.Columns(X).Column = EnumCensusColumns.cAge OrElse CurrentCensus.Columns(X).Column = EnumCensusColumns.cAgeRounded OrElse CurrentCensus.Columns(X).Column = EnumCensusColumns.cAgeNextBirthday Then
                    AgeColumn = X
                    Exit For
                End If
            Next
            AgesValidated = True
            AtLeastOneNegative = False
            AtLeastOneBlank = False
            If AgeColumn > -1 Then
                ' Every grid row is checked, including rows with no linked individual.
                For Row = 0 To frmMain.GrdCensus.Rows.Count - 1
                    Value = ""
                    If frmMain.GrdCensus.Item(AgeColumn, Row).Value IsNot Nothing Then
                        Value = frmMain.GrdCensus.Item(AgeColumn, Row).Value.ToString.Trim
                    End If
                    If Value = "" Then
                        AtLeastOneBlank = True
                    Else
                        If Value.Contains("-") Then
                            AtLeastOneNegative = True
                            Exit For
                        End If
                        If Not ValidateAge(Value, False) Then
                            AgesValidated = False
                            Exit For
                        End If
                    End If
                Next
                ' Stopping early on a bad value can leave later blanks uncounted, but both failing
                ' flags return False before the blank question is reached.
                If AtLeastOneNegative Then
                    ASMessageBox("Individuals are not allowed to have negative ages. Please fix this issue before trying to save the census entry", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    Return False
                End If
                If Not AgesValidated Then
                    ASMessageBox("There is at least one invalid age. Please fix this issue before trying to save the census entry", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    Return False
                Else
                    If AtLeastOneBlank Then
                        If ASMessageBox("Not all the ages are filled in. Do you want to save the entry with at least one age not filled in?", "Ancestral Sources - Save Entry", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.OK Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Value of the first column of the given kind in a row. When the template has no such column
    ''' the rogue value comes back unchanged, letting callers tell a missing column from a blank
    ''' cell, while an empty cell gives Nothing through CStr. Age kinds are upper-cased, so "6m"
    ''' reads as "6M".
    ''' </summary>
    Public Function ReturnCensusColumnValue(ByRef currentcensus As clsCensus, rownumber As Integer, ByVal columnType As EnumCensusColumns) As String
        Dim value As String

        value = CensusColumnRogueValue
        For index = 0 To currentcensus.Columns.Count - 1
            If currentcensus.Columns(index).Column = columnType Then
                value = CStr(frmMain.GrdCensus.Item(index, rownumber).Value)
                Exit For
            End If
        Next
        If value <> CensusColumnRogueValue Then
            Select Case columnType
                Case EnumCensusColumns.cAge, EnumCensusColumns.cAgeRounded, EnumCensusColumns.cAgeNextBirthday
                    value = UCase(value)
            End Select
        End If
        Return value

    End Function

    ''' <summary>
    ''' Reads by grid column index instead of by kind and upper-cases age kinds the same way; the
    ''' cell object is converted to String on assignment.
    ''' </summary>
    Public Function ReturnCensusValueByRowColumn(ByRef currentcensus As clsCensus, rownumber As Integer, columnnumber As Integer) As String
        Dim result As String

        result = frmMain.GrdCensus.Item(columnnumber, rownumber).Value
        Select Case currentcensus.Columns(columnnumber).Column
            Case EnumCensusColumns.cAge, EnumCensusColumns.cAgeRounded, EnumCensusColumns.cAgeNextBirthday
                result = UCase(result)
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Writes the entry for each row with a linked individual, in this order: whole-record and name
    ''' citations, removal of a replaced census fact, the census, residence or custom fact with age
    ''' and local note, occupation, nationality, religion and description facts, birth facts, image
    ''' links and the census flag. Image counts, template and repository handling and the flag index
    ''' are settled before the rows are visited, and citations for new individuals are added once
    ''' after the loop.
    ''' </summary>
    Public Sub SaveCensusEventsToTree(sourceid As Long, Noteid As Long, WhereInSource As String, CitationEntryDate As String, CitationText As String, RTFModeOn As Boolean)
        Dim age As String = ""
        Dim value As String
        Dim NoteText As String = ""
        Dim OccupationNoteText As String = ""
        Dim ImageTotal As Integer = 0
        Dim CensusImageTotal As Integer = 0
        Dim CensusIndividualsAddImages As Boolean = False
        Dim offset As Integer
        Dim CensusFlagIndex As Integer
        Dim ind As CensusIndividual
        Dim ASAssessment As String
        Dim SourceTemplate As clsSourceTemplateAS = Nothing

        ASAssessment = GetAssessment("01")

        ' With method 2, the main census, residence or custom fact cites ImageTotal images while
        ' other citations use CensusImageTotal, which is 0 when images go only to the main fact.
        ' Example: an image option of 3 with the just-main-fact option on gives 3 on the census
        ' fact and 0 on the occupation fact.
        If Opt.GetIntegerValue("Method", "01") = 2 Then
            ImageTotal = Opt.GetIntegerValue("Method2AddImages", "01")
            If Opt.GetBooleanValue("Method2AddImagesJustMainFact", "01") Then
                CensusImageTotal = 0
            Else
                CensusImageTotal = ImageTotal
            End If
            If Opt.GetBooleanValue("Method2AddImagesIndividuals", "01") Then
                CensusIndividualsAddImages = True
            End If
        Else
            ' add the source data below the source as each census is entered
            If Opt.GetBooleanValue("Method1AddSourceData", "01") Then
                GL.AddSourceDataBelowNewSource(sourceid, "CENS", frmMain.txtcensusdate.Text, frmMain.ConPlaceAddress.TxtPlace.Text)
            End If
        End If


        ' Template handling needs an entry type other than "10", the TemplatedSources option, a
        ' VersionFHMajor of at least 7 and a saved template. The repository is saved when
        ' duplication is allowed or the template holds none, the template goes onto the source for
        ' the template method or for method 2 with the list item of value -1, and citations
        ' receive it only when it has citation fields; otherwise SourceTemplate stays Nothing.
        If CurrentEntryType <> "10" AndAlso (Opt.GetBooleanValue("TemplatedSources", "00") = True And GL.VersionFHMajor >= 7 And (SourceTemplateToAdd IsNot Nothing AndAlso SourceTemplateToAdd.DataSaved)) Then
            Dim SaveRepository As Boolean = False
            ' always on sources screen; otherwise record specific
            If Opt.GetBooleanValue("TemplatedSourcesDuplicateRepository", "00") OrElse SourceTemplateToAdd.ContainsRepository = False Then
                SaveRepository = True
            End If
            SaveRepositoryInformation(sourceid, SaveRepository)
            If (Opt.GetIntegerValue("Method", CurrentEntryType) = ESourceTitleMethod.eMethodTemplate) Or (Opt.GetIntegerValue("Method", CurrentEntryType) = 2 And CType(frmMain.DDLSources.SelectedItem, ModListboxFunctions.strucListbox).Value = -1) Then
                SourceTemplateToAdd.SaveSourceTemplateToSource(GL, sourceid)
            End If
            If SourceTemplateToAdd.HasCitationFields Then
                SourceTemplate = SourceTemplateToAdd
            End If
        Else
            ' standard repository handling
            SaveRepositoryInformation(sourceid, True)
        End If

        ' need to find index as it could change between start of entry and saving entry
        CensusFlagIndex = -1
        ' Finds the flag whose type, country and trimmed year match the current census, ignoring
        ' case; the first match wins and -1 means no flag is added.
        For Each censusflag In Opt.CensusFlags
            If CurrentCensus.RecordType.Equals(censusflag.Type, StringComparison.OrdinalIgnoreCase) AndAlso CurrentCensus.Country.Equals(censusflag.Country, StringComparison.OrdinalIgnoreCase) AndAlso CurrentCensus.Year.ToString.Trim.Equals(censusflag.Year, StringComparison.OrdinalIgnoreCase) Then
                ' found
                CensusFlagIndex = Opt.CensusFlags.IndexOf(censusflag)
                Exit For
            End If
        Next

        ' Grid rows and CensusIndividuals are read at the same index, so the list must still match
        ' the grid here.
        For rownumber = 0 To frmMain.GrdCensus.Rows.Count - 1
            ind = CensusIndividuals.Item(rownumber)
            If ind.ID <> -1 Then
                ' With option value 2, a whole-record citation is added unless the individual is
                ' new, and a name citation unless the individual has a name change; new
                ' individuals get theirs from NewIndividualsSaveCitations after the loop.
                If Opt.GetIntegerValue("WholePersonCitations", "00") = 2 AndAlso IndividualIsNewIndividual(ind.ID) = False Then
                    GL.AddIndividualCitation(ind.ID, True, CLng(frmMain.LabSourceID.Text), WhereInSource, ASAssessment, CensusImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asCitation, "whole record")
                End If

                If Opt.GetIntegerValue("NameCitations", "00") = 2 AndAlso IndividualHasNameChange(ind.ID) = False Then
                    GL.AddIndividualCitation(ind.ID, False, CLng(frmMain.LabSourceID.Text), WhereInSource, ASAssessment, CensusImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asCitation, "name")
                End If

                ' The age comes from the first of the age, rounded and next-birthday columns that
                ' exists, or "" when none does; it is then trimmed and lower-cased and a trailing
                ' digit gets a "y": "42" becomes "42y" and "6M" becomes "6m".
                age = ReturnCensusColumnValue(CurrentCensus, rownumber, EnumCensusColumns.cAge)
                If age = CensusColumnRogueValue Then
                    age = ReturnCensusColumnValue(CurrentCensus, rownumber, EnumCensusColumns.cAgeRounded)
                    If age = CensusColumnRogueValue Then
                        age = ReturnCensusColumnValue(CurrentCensus, rownumber, EnumCensusColumns.cAgeNextBirthday)
                        If age = CensusColumnRogueValue Then
                            age = ""
                        End If
                    End If
                End If
                age = age.Trim.ToLower
                If age <> "" AndAlso Char.IsDigit(CChar(Right(age, 1))) Then
                    age &= "y"
                End If

                ' Both notes are cleared per row because GetCensusColumnLocalNotes appends to
                ' whatever it is given.
                NoteText = ""
                OccupationNoteText = ""
                GetCensusColumnLocalNotes(CurrentCensus, rownumber, NoteText, OccupationNoteText)
                ' The old fact chosen in SelectIndividualCensus is deleted before the new fact is
                ' added.
                If ind.ReplaceCensus Then
                    GL.DeleteNode(ind.ReplaceCensusNode, False)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asFactDelete, "Census")
                End If
                ' Fact choice: CensusFact writes CENS, ResidenceFact RESI, and CustomEvent EVEN
                ' with CustomFact. DefaultFact follows the options: with neither
                ' ResidenceNotCensus nor ResidenceAndCensus it gives CENS only, ResidenceNotCensus
                ' alone gives RESI only, and ResidenceAndCensus gives both.
                If CurrentCensus.FactType = clsCensus.EnumCensusFactOption.CensusFact Or (CurrentCensus.FactType = clsCensus.EnumCensusFactOption.DefaultFact And (Opt.GetBooleanValue("ResidenceNotCensus", "01") = False Or Opt.GetBooleanValue("ResidenceAndCensus", "01"))) Then
                    GL.AddEventNode(ind.ID, True, "CENS", "", frmMain.txtcensusdate.Text, frmMain.ConPlaceAddress.TxtPlace.Text, frmMain.ConPlaceAddress.CombAddresses.Text, age, NoteText, CLng(Trim(Str(sourceid))), WhereInSource, ASAssessment, ImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", False)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Census")
                End If
                If CurrentCensus.FactType = clsCensus.EnumCensusFactOption.ResidenceFact Or (CurrentCensus.FactType = clsCensus.EnumCensusFactOption.DefaultFact And (Opt.GetBooleanValue("ResidenceNotCensus", "01") Or Opt.GetBooleanValue("ResidenceAndCensus", "01"))) Then
                    GL.AddEventNode(ind.ID, True, "RESI", "", frmMain.txtcensusdate.Text, frmMain.ConPlaceAddress.TxtPlace.Text, frmMain.ConPlaceAddress.CombAddresses.Text, age, NoteText, CLng(Trim(Str(sourceid))), WhereInSource, ASAssessment, ImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", False)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Residence")
                End If
                If CurrentCensus.FactType = clsCensus.EnumCensusFactOption.CustomEvent Then
                    GL.AddEventNode(ind.ID, True, "EVEN", "", frmMain.txtcensusdate.Text, frmMain.ConPlaceAddress.TxtPlace.Text, frmMain.ConPlaceAddress.CombAddresses.Text, age, NoteText, CLng(Trim(Str(sourceid))), WhereInSource, ASAssessment, ImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, CurrentCensus.CustomFact, "", False)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Custom Event: " & CurrentCensus.CustomFact)
                End If

                value = ReturnCensusColumnValue(CurrentCensus, rownumber, EnumCensusColumns.cOccupation)
                ' An occupation is written when the column exists and is not blank, the value is
                ' not on the ignore list, and it is not "none" (any case, trimmed) unless
                ' OccupationNone is off. Age and place are copied only under their options, the
                ' address is left empty and the note is the occupation local note.
                If value <> "" And value <> CensusColumnRogueValue Then
                    If Not Opt.IgnoreOccupation(value) Then
                        If value.ToLower.Trim <> "none" Or (value.ToLower.Trim = "none" AndAlso Opt.GetBooleanValue("OccupationNone", "00") = False) Then
                            Dim OccupationPlace, OccupationAge, OccupationAddress As String
                            OccupationPlace = ""
                            OccupationAge = ""
                            OccupationAddress = ""
                            If Opt.GetBooleanValue("OccupationRecordAge", "01") Then
                                OccupationAge = age
                            End If
                            If Opt.GetBooleanValue("OccupationRecordPlace", "01") Then
                                OccupationPlace = frmMain.ConPlaceAddress.TxtPlace.Text
                            Else
                                OccupationPlace = ""
                            End If
                            GL.AddEventNode(ind.ID, True, "OCCU", value, frmMain.txtcensusdate.Text, OccupationPlace, OccupationAddress, OccupationAge, OccupationNoteText, CLng(frmMain.LabSourceID.Text), WhereInSource, ASAssessment, CensusImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Occupation")
                        End If
                    End If
                End If

                value = ReturnCensusColumnValue(CurrentCensus, rownumber, EnumCensusColumns.cNationality)
                ' Each of these three facts needs a non-blank value and the same option value that
                ' makes Handled true for its column.
                If value <> CensusColumnRogueValue And value <> "" And Opt.GetIntegerValue("NationalityRecordingLocation", "01") = 1 Then
                    GL.AddEventNode(ind.ID, True, "NATI", value, frmMain.txtcensusdate.Text, "", "", "", "", CLng(frmMain.LabSourceID.Text), WhereInSource, ASAssessment, CensusImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Nationality")
                End If

                value = ReturnCensusColumnValue(CurrentCensus, rownumber, EnumCensusColumns.cReligion)
                If value <> CensusColumnRogueValue And value <> "" And Opt.GetIntegerValue("ReligionRecordingLocation", "01") = ESourceReligionLocation.eAsSelected Then
                    GL.AddEventNode(ind.ID, True, "RELI", value, frmMain.txtcensusdate.Text, "", "", "", "", CLng(frmMain.LabSourceID.Text), WhereInSource, ASAssessment, CensusImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Religion")
                End If

                value = ReturnCensusColumnValue(CurrentCensus, rownumber, EnumCensusColumns.cPhysicalDescription)
                If value <> CensusColumnRogueValue And value <> "" And Opt.GetIntegerValue("DescriptionRecordingLocation", "01") = 1 Then
                    GL.AddEventNode(ind.ID, True, "DSCR", value, frmMain.txtcensusdate.Text, "", "", "", "", CLng(frmMain.LabSourceID.Text), WhereInSource, ASAssessment, CensusImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", True)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Description")
                End If

                ' Runs only with BirthEvents on and at least one birth flag set. With no BIRT
                ' fact, or an extra one requested, a new fact gets the new date and place.
                ' Otherwise the first BIRT fact has its date and place replaced as flagged and
                ' receives the citation. The individual's list entry is refreshed when a fact is
                ' created or its date changes.
                If Opt.GetBooleanValue("BirthEvents", "01") AndAlso (ind.NewBirthDateCreate Or ind.NewBirthPlaceCreate Or ind.NewAdditionalBirthEventCreate Or ind.NewCitationOnlyBirthEvent) Then
                    Dim EventRecordList As List(Of clsGEDCOMTree.Factstruc)
                    EventRecordList = GL.GetFactsForIndividual(ind.ID, "BIRT")
                    If EventRecordList.Count = 0 Or ind.NewAdditionalBirthEventCreate Then
                        GL.AddEventNode(ind.ID, True, "BIRT", "", ind.NewBirthDate, ind.NewBirthPlace, "", "", "", CLng(frmMain.LabSourceID.Text), WhereInSource, ASAssessment, CensusImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate, "", "", False)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asFact, "Birth")
                        AmendIndividualInListbox(frmMain.lstAllIndividuals, ind.ID, Opt.GetBooleanValue("ID Only", "00"), GL, Opt.GetBooleanValue("Date and ID", "00"), Opt.GetBooleanValue("Custom ID", "00"))
                    Else
                        If ind.NewBirthDateCreate Then
                            GL.AmendEventNodeElement(EventRecordList.Item(0).FactNode, "DATE", (ind.NewBirthDate))
                            AmendIndividualInListbox(frmMain.lstAllIndividuals, ind.ID, Opt.GetBooleanValue("ID Only", "00"), GL, Opt.GetBooleanValue("Date and ID", "00"), Opt.GetBooleanValue("Custom ID", "00"))
                        End If
                        If ind.NewBirthPlaceCreate Then
                            GL.AmendEventNodeElement(EventRecordList.Item(0).FactNode, "PLAC", (ind.NewBirthPlace))
                        End If
                        GL.AddEventNodeCitation(EventRecordList.Item(0).FactNode, CLng(frmMain.LabSourceID.Text), WhereInSource, ASAssessment, CensusImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asAmendedFact, "birth")
                    End If
                End If

                ' note that any images will apply to each individual and not the whole of the census event
                If CensusIndividualsAddImages Then
                    ' Images are linked below the individual's record, and each one is logged
                    ' separately.
                    GL.AddImageLinksBelowNode(GL.FindNodeByID(ind.ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual), ASImages)
                    For offset = 0 To ASImages.ImageCount - 1
                        Dim image As clsImages.ImageDetails = ASImages.GetImageDetails(offset)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asImagesBelow, image.ObjectID)
                    Next
                End If

                ' add flags - defined in XML
                If CensusFlagIndex > -1 Then
                    ' The flag is added only when the individual lacks it, so another entry for
                    ' the same census adds no second copy.
                    If Not GL.IndividualHasFlag(ind.ID, Opt.CensusFlags.Item(CensusFlagIndex).FlagTag) Then
                        GL.FlagAddToIndividual(ind.ID, Opt.CensusFlags.Item(CensusFlagIndex).FlagTag, Opt.CensusFlags.Item(CensusFlagIndex).FlagName)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ind.ID.ToString.Trim, clsLog.EntryTypesEnum.asFlag, Opt.CensusFlags.Item(CensusFlagIndex).FlagName)
                    End If
                End If
            End If

        Next rownumber
        ' citations to new individuals will not be done so add here
        ' latest source is passed for new individual links
        NewIndividualsSaveCitations(CurrentEntryType, frmMain.LabSourceID.Text, WhereInSource, ASAssessment, CensusImageTotal, ASImages, CitationEntryDate, CitationText, Noteid, RTFModeOn, SourceTemplate)

    End Sub

    ''' <summary>
    ''' Builds the two local notes for a row from each column whose RecordingLocation is not
    ''' cDefault, appending to the strings passed in. A blank value is skipped unless RecordIfBlank
    ''' is set; a value matching a ListItem is replaced by its NoteTitle, and a recorded blank
    ''' becomes "&lt;Not Recorded&gt;". Parts are joined by a new line or ", " and may carry a
    ''' caption.
    ''' </summary>
    Private Sub GetCensusColumnLocalNotes(ByRef CurrentCensus As clsCensus, rownumber As Integer, ByRef CensusLocalNote As String, ByRef OccupationLocalNote As String)
        Dim colindex As Integer
        Dim columnvalue As String
        Dim NoteDetails As strucCensusColumns

        For colindex = 0 To CurrentCensus.Columns.Count - 1
            NoteDetails = CurrentCensus.Columns(colindex)
            If NoteDetails.RecordingLocation <> EnumRecordingLocation.cDefault Then
                ' need the value and in itemlist the note title here is based on list item selected as list items can be supplied by different entries but have a common note title
                If frmMain.GrdCensus.Item(colindex, rownumber).Value Is Nothing Then
                    columnvalue = ""
                Else
                    columnvalue = frmMain.GrdCensus.Item(colindex, rownumber).Value.ToString.Trim
                End If
                ' do not record if blank unless told to in the column properties
                If columnvalue <> "" Or (columnvalue = "" And NoteDetails.RecordIfBlank) Then
                    ' The first item whose ListItem equals the value supplies the note text, so
                    ' "M" with title "Married" is written as "Married".
                    If NoteDetails.ItemList IsNot Nothing AndAlso NoteDetails.ItemList.Count > 0 Then
                        For Each listitem In NoteDetails.ItemList
                            If columnvalue = listitem.ListItem Then
                                columnvalue = listitem.NoteTitle
                                Exit For
                            End If
                        Next
                    End If
                    If columnvalue = "" Then
                        columnvalue = "<Not Recorded>"
                    End If
                    ' Example with titles on and comma joining: "Deaf" under caption "Infirmity"
                    ' and "4" under "Rooms" give "Infirmity: Deaf, Rooms: 4".
                    If NoteDetails.RecordingLocation = EnumRecordingLocation.cCensusNote Then
                        If CensusLocalNote <> "" Then
                            If Opt.GetBooleanValue("GenericNoteNewLine", "01") Then
                                CensusLocalNote &= vbCrLf
                            Else
                                CensusLocalNote &= ", "
                            End If
                        End If
                        If Opt.GetBooleanValue("GenericNoteTitles", "01") Then
                            If NoteDetails.NoteCaption <> "" Then
                                CensusLocalNote &= NoteDetails.NoteCaption & ": "
                            Else
                                CensusLocalNote &= NoteDetails.FullTitle & ": "
                            End If
                        End If
                        CensusLocalNote &= columnvalue
                    Else
                        ' occupation local note
                        If OccupationLocalNote <> "" Then
                            If Opt.GetBooleanValue("GenericNoteNewLine", "01") Then
                                OccupationLocalNote &= vbCrLf
                            Else
                                OccupationLocalNote &= ", "
                            End If
                        End If
                        If Opt.GetBooleanValue("GenericNoteTitles", "01") Then
                            If NoteDetails.NoteCaption <> "" Then
                                OccupationLocalNote &= NoteDetails.NoteCaption & ": "
                            Else
                                OccupationLocalNote &= NoteDetails.FullTitle & ": "
                            End If
                        End If
                        OccupationLocalNote &= columnvalue
                    End If
                End If
            End If
        Next colindex
        ' With the private option each non-empty note is wrapped in "[[" and "]]" on lines of
        ' their own; empty notes stay empty.
        If Opt.GetBooleanValue("GenericNotesPrivate", "01") Then
            If CensusLocalNote <> "" Then
                CensusLocalNote = "[[" & vbCrLf & CensusLocalNote & vbCrLf & "]]"
            End If
            If OccupationLocalNote <> "" Then
                OccupationLocalNote = "[[" & vbCrLf & OccupationLocalNote & vbCrLf & "]]"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the checks and questions in order, returning False at the first refusal before anything
    ''' is written: ages, date, place or address, source text, repository, reference, images, source
    ''' and the birth questions. It then saves image details, backs up the file, creates a new
    ''' source if one is being entered, works out citation date, where-in-source and citation text
    ''' or shared note, copies pending records, writes the events and finally the file. True comes
    ''' back only after a successful file write.
    ''' </summary>
    Public Function SaveCensusDataToTree(RTFSource As Boolean) As Boolean
        Dim SourceShortTitle As String
        Dim SourceLongTitle As String
        Dim CitationEntryDate As String
        Dim WhereInSource As String
        Dim Citationtext As String
        Dim Noteid As Long = -1
        Dim ReturnValue As Boolean = False

        If Not ValidateCensusAges() Then
            Return ReturnValue
        End If

        ' The date box's error provider text shows whether the entered date was accepted.
        If frmMain.ErrEntryDate.GetError(frmMain.txtcensusdate) <> "" Then
            ASMessageBox("You must enter a valid date for this census entry", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            frmMain.txtcensusdate.Focus()
            Return ReturnValue
        End If

        If frmMain.ConPlaceAddress.TxtPlace.Text.Trim = "" And frmMain.ConPlaceAddress.CombAddresses.Text.Trim = "" Then
            If ASMessageBox("Are you sure you want to save without entering the census place or address?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                frmMain.ConPlaceAddress.TxtPlace.Focus()
                Return ReturnValue
            End If
        End If

        If Opt.GetBooleanValue("WarnIfNoSourceText", CurrentEntryType) And Trim(frmMain.GetSourceText) = "" Then
            If ASMessageBox("Are you sure you want to save without entering source text?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                If RTFModeOn Then
                    frmMain.rtfSource.Focus()
                Else
                    frmMain.txtSourceText.Focus()
                End If
                Return ReturnValue
            End If
        End If

        If Not RepositoryToAdd.CheckRepositoryEntered(CurrentEntryType) Then
            frmMain.lnkRepository_LinkClicked(Nothing, Nothing)
            Return False
        End If

        ' A reference equal to the census template's own default counts as not entered.
        If Opt.GetBooleanValue("WarnIfNoRefID", CurrentEntryType) And (Trim(frmMain.ConRefIDOther.Reference) = "" OrElse Trim(frmMain.ConRefIDOther.Reference) = CurrentCensus.Reference) Then
            If ASMessageBox("Are you sure you want to save without entering a reference ID?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                frmMain.ConRefIDOther.FocusReference()
                Return ReturnValue
            End If
        End If

        If Opt.GetBooleanValue("WarnIfNoImages", CurrentEntryType) And ASImages.ImageCount = 0 Then
            If ASMessageBox("Are you sure you want to save without choosing images to link?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                frmMain.LnkImages_LinkClicked(Nothing, Nothing)
                Return ReturnValue
            End If
        End If

        If frmMain.LabSourceID.Text = "" Then
            ASMessageBox("You must select a source before this can be saved", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Return ReturnValue
        End If

        If Opt.GetBooleanValue("BirthEvents", "01") Then
            If BirthEventsRequestCount() Then
                ShowDialogForm(Of frmCensusBirths)(Nothing, True, False, DialogResult.Ignore)
                If BirthEventsRequestCount() Then
                    ' all their birth requests were cancelled so do not save census
                    ' ensures that existing citations not submitted which reflect the fact that they were not added to the source text with their own link
                    Return False
                Else
                    ' A file on disk newer than the recorded change date also stops the save here.
                    If GetFileChangeDate(CurrentGEDCOMFilePath) > CurrentGEDCOMFileChangeDate Then
                        Return False
                    End If
                End If
            End If
        End If

        If ASImages.ImageCount > 0 Then

            If Not SaveImageInformation(ASImages, CurrentEntryType) Then
                Return ReturnValue
            End If
        End If

        ' Nothing is written to the tree unless the backup succeeds.
        If BackupFile(CurrentGEDCOMFilePath) Then
            ' List index 1 is the new-source entry, which is created here from the current titles,
            ' text, note, reference and images.
            If frmMain.DDLSources.SelectedIndex = 1 Then
                ' need to do new source here
                ' prime entry variables with values against current screen
                SourceLongTitle = frmMain.CurrentLongTitle
                SourceShortTitle = frmMain.CurrentShortTitle
                SaveSourceInformation(CurrentEntryType, Val(frmMain.LabSourceID.Text), SourceLongTitle, SourceShortTitle, frmMain.GetSourceText, frmMain.GetSourceNote, frmMain.ConRefIDOther.Reference, ASImages, RTFSource)
            End If
            Noteid = -1
            CitationEntryDate = ""
            Citationtext = ""
            WhereInSource = ""
            ' Citation entry date: option 1 uses the census date text, 2 today's date as "d MMM
            ' yyyy", and any other value leaves it empty.
            If Opt.GetIntegerValue("CitationEntryDate", "01") = 1 Then
                CitationEntryDate = frmMain.txtcensusdate.Text
            ElseIf Opt.GetIntegerValue("CitationEntryDate", "01") = 2 Then
                CitationEntryDate = ModDates.FormatGEDCOMDate(Today, "d MMM yyyy")
            End If
            ' Method 2 puts the reference in WhereInSource and turns the source text either into a
            ' shared note, whose ID goes on every citation, or into citation text. Other methods
            ' use the reference only when Method1ReferenceInWhereInSource is on.
            If Opt.GetIntegerValue("Method", "01") = 2 Then
                ' method 2 it could be the reference ID
                WhereInSource = Trim(frmMain.ConRefIDOther.Reference)
                If frmMain.GetSourceText <> "" Then
                    If Opt.GetBooleanValue("Method2SharedNote", CurrentEntryType) Then
                        ' need to save note here - but need reference IDs against citations because text 
                        ' can be removed later
                        Dim NoteNode As clsGEDCOMNode
                        NoteNode = GL.AddNoteNode(RTrim(frmMain.GetSourceText), CLng(Val(frmMain.LabSourceID.Text)), WhereInSource, GetAssessment("01"), CitationEntryDate, RTFModeOn, Nothing)
                        Noteid = GL.GetTopLevelIDFromNode(NoteNode)
                        ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asNote, Noteid.ToString.Trim, "", True)
                    Else
                        ' use the textbox text as the citation text
                        Citationtext = RTrim(frmMain.GetSourceText)
                    End If
                End If
            ElseIf Opt.GetBooleanValue("Method1ReferenceInWhereInSource", "01") Then
                WhereInSource = Trim(frmMain.ConRefIDOther.Reference)
            End If
            ' set all new records to be added to tree to flag that they have been added so that they can be linked to citations
            ' need to flag top level records separately so will not flag deleted facts which do not exist, ie only child records with parents added otherwise parent could have been deleted with child remaining intact! 
            CopyUnlinkedRecordsToTree()
            SetNewRecordsToAddChangeDatesAndLogEntry()

            SaveCensusEventsToTree(Val(frmMain.LabSourceID.Text), Noteid, WhereInSource, CitationEntryDate, Citationtext, RTFModeOn)

            ' On a failed write with the file still present the tree is reloaded from disk; the
            ' change date is read before reloading so the next save's file-changed check compares
            ' against it.
            If GL.WriteFile(CurrentGEDCOMFilePath, frmMain) = False Then
                If FileIO.FileSystem.FileExists(CurrentGEDCOMFilePath) Then
                    Dim tempdate As Date = GetFileChangeDate(CurrentGEDCOMFilePath)
                    frmMain.ReloadFollowingFileChange(False)
                    ' need to make sure that if the last step completes then this save works
                    CurrentGEDCOMFileChangeDate = tempdate
                Else
                    ASMessageBox("The file could not be created and the original file no longer exists. This is a serious error. This entry will be lost.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                    frmMain.ClearAndDisableMainScreenAndEntryVariables(True, False)
                End If
            Else
                ' Log details are stored only after a successful write.
                ASLog.SetMainLogInfo(CurrentEntryType, CurrentGEDCOMFilePath)
                ASLog.SaveToXML()
                ReturnValue = True
            End If
        Else
            ' do not disable entry screen as user might want to un-minimise GEDCOM file version etc before continuing
            ASMessageBox("This entry has not been saved", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        End If
        Return ReturnValue

    End Function

    ''' <summary>
    ''' Rewrites the name cell of the first row whose individual has the given ID, using the first
    ''' name column and the same format rule as CensusGridNewRow; nothing changes when the
    ''' individual is not in the entry.
    ''' </summary>
    Public Sub CensusIndividualChangeName(CurrentIndividualID As Long, ByRef currentcensus As clsCensus)
        Dim row As Integer

        If CensusIndividuals.Count > 0 Then
            For row = 0 To CensusIndividuals.Count - 1
                If CType(CensusIndividuals(row), CensusIndividual).ID = CurrentIndividualID Then
                    For column = 0 To currentcensus.Columns.Count - 1
                        If currentcensus.ReturnCensusColumnDetails(column).Column = EnumCensusColumns.cName Then
                            ' name column found
                            If currentcensus.ReturnCensusColumnDetails(column).Format = "1" Then
                                frmMain.GrdCensus.Rows(row).Cells(column).Value = GL.NameSurnameForenames(CurrentIndividualID, False, True, "")
                            Else
                                frmMain.GrdCensus.Rows(row).Cells(column).Value = GL.NameForenamesSurname(CurrentIndividualID, False, "")
                            End If
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            Next
        End If

    End Sub

End Module
