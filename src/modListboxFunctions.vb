Public Module ModListboxFunctions

    Public Sub AmendIndividualInListbox(ByVal lstBox As ListBox, ByVal IndIndex As Long, ByVal OptIDOnly As Boolean, ByRef GT As clsGEDCOMTree, ByVal OptDateAndID As Boolean, ByVal OptCustomID As Boolean)

        'Amend individual in listbox
        '---------------------------

        Dim strucListboxEntry As strucListbox

        'Get data
        strucListboxEntry.Data = GT.NameSurnameForenamesDOBorID(IndIndex, OptIDOnly, OptDateAndID, OptCustomID)

        ' Value = Index in INDIVIDUAL collection
        strucListboxEntry.Value = IndIndex

        'Amend individual in sorted list
        If lstBox Is frmMain.lstAllIndividuals Then
            ' strucListbox is a structure, so the entry is removed and added again in sorted order
            ' rather than edited in place. The individual must already be in the list, because a
            ' not-found result of -1 is not a valid index. A selected individual is selected
            ' again by ID, as the entry may move.
            Dim SelectedID As Long = -1
            If lstBox.SelectedIndex > -1 Then SelectedID = CType(lstBox.SelectedItem, strucListbox).Value
            frmMain.sortedindividuals.RemoveAt(CInt(ListboxFindID(lstBox, IndIndex)))
            AddIndividualToListbox(lstBox, IndIndex, OptIDOnly, GT, OptDateAndID, OptCustomID)
            frmMain.sortedindividuals.ResetBindings()
            If SelectedID = IndIndex Then lstBox.SelectedIndex = CInt(ListboxFindID(lstBox, IndIndex))
        Else
            'Or Amend individual in standard listbox
            lstBox.Items(CInt(ListboxFindID(lstBox, IndIndex))) = strucListboxEntry
        End If

    End Sub


    Public Sub AddIndividualToListbox(ByVal lstBox As ListBox, ByVal IndIndex As Long, ByVal OptIDOnly As Boolean, ByRef GT As clsGEDCOMTree, ByVal OptDateAndID As Boolean, ByVal OptCustomID As Boolean)

        'Add individual to listbox
        '-------------------------

        Dim blnValueAdded As Boolean
        Dim strucListboxEntry As strucListbox

        'Get data
        strucListboxEntry.Data = GT.NameSurnameForenamesDOBorID(IndIndex, OptIDOnly, OptDateAndID, OptCustomID)

        ' Value = Index in INDIVIDUAL collection
        strucListboxEntry.Value = IndIndex

        'Add individual to sorted list
        If lstBox Is frmMain.lstAllIndividuals Then
            ' Set to True only when the entry was inserted part-way through the list.
            blnValueAdded = False
            For lngCounter As Long = 0 To frmMain.sortedindividuals.Count - 1
                ' This inserts the new entry before the first entry that sorts after it, which
                ' keeps sortedindividuals in String.Compare order. Entries that compare equal go
                ' after the existing ones. For example, "Baker" added to "Adams", "Brown", "Clark"
                ' lands at index 1.
                If String.Compare(frmMain.sortedindividuals.Item(CInt(lngCounter)).Data, strucListboxEntry.Data) > 0 Then
                    frmMain.sortedindividuals.Insert(CInt(lngCounter), strucListboxEntry)
                    blnValueAdded = True
                    Exit For
                End If
            Next

            ' If the list is empty or the new entry sorts last, no insertion happened, so it is
            ' appended.
            If blnValueAdded = False Then
                frmMain.sortedindividuals.Add(strucListboxEntry)
            End If

            ' Refreshes the controls bound to sortedindividuals so the change is shown.
            frmMain.sortedindividuals.ResetBindings()

        Else
            'Or add individual to standard listbox
            lstBox.Items.Add(strucListboxEntry)
        End If

    End Sub


    Public Sub AddSourcesToComboBox(ByVal ComBox As ComboBox, ByRef GT As clsGEDCOMTree, ByVal CurrentEntryType As String, Optional ByVal ShowNewSourceOption As Boolean = True)

        'Populate Combobox with list of sources

        Dim strucComboBoxEntry As strucListbox
        Dim strShortTitle As String = ""
        Dim strFullTitle As String = ""
        Dim blnCertaintyAssessment As Boolean = False
        Dim strRecordType As String = ""
        Dim blnShowThisSource As Boolean
        Dim blnIsTemplate As Boolean = False
        Dim blnAncestryFormat As Boolean = False
        ' Non-template sources are stripped only when all of these hold: Method 2, entry type
        ' other than "10", the TemplatedSources option is on, and the major version is 7 or later.
        Dim blnStripInvertibleSources As Boolean = ((AncestralSourcesGlobals.Opt.GetIntegerValue("Method", CurrentEntryType) = 2) And (Not CurrentEntryType = "10")) And AncestralSourcesGlobals.Opt.GetBooleanValue("TemplatedSources", "00") And AncestralSourcesGlobals.GL.VersionFHMajor >= 7
        Dim blnStripCitationOnly As Boolean = AncestralSourcesGlobals.Opt.GetBooleanValue("Method2TemplateSourcesCitationFieldsOnly", CurrentEntryType)

        'Clear combobox
        ComBox.Items.Clear()

        'If we're using narrative sources, populate the combo box with all the current sources
        If (AncestralSourcesGlobals.Opt.GetIntegerValue("Method", CurrentEntryType) = 2) Or (CurrentEntryType = "10") Or (Not ComBox Is frmMain.DDLSources) Then

            'Sort sources by short title
            ComBox.Sorted = True

            For Each lngKey As Long In GT.sources.Keys

                'Get source type and data
                GT.GetSourceTitleAndType(lngKey, strShortTitle, strRecordType, strFullTitle, blnCertaintyAssessment, False, False, blnIsTemplate, blnAncestryFormat)

                'If this is a multimedia only source, don't display it
                If frmMain.chkEditSourceNoImages.Visible And frmMain.chkEditSourceNoImages.Checked And blnCertaintyAssessment Then
                    blnShowThisSource = False

                Else
                    'Look for the source filter option
                    Dim lstSplitOpts As List(Of clsOptions.strucSplitStringTypeAndValue) = AncestralSourcesGlobals.Opt.GetSplitStringTypeAndValue("SourceFilter", CurrentEntryType)

                    'If there are no source filters, show this source
                    If lstSplitOpts.Count = 0 Then
                        blnShowThisSource = True
                    Else
                        'Otherwise, default to not showing it
                        blnShowThisSource = False

                        'Loop through all the source filters for this method
                        For Each opt As clsOptions.strucSplitStringTypeAndValue In lstSplitOpts

                            ' Filters are OR'd, so one matching TEXT or TYPE filter is enough to
                            ' show the source. Both checks ignore case, and unrecognised filter
                            ' types are ignored. An empty TEXT value matches every source, because
                            ' InStr returns 1 for an empty search string.
                            Select Case opt.type

                                Case "TEXT"
                                    'If the source text/title contains the filter
                                    If (InStr(strShortTitle.ToUpper, opt.value.ToUpper) > 0) Or (InStr(strFullTitle.ToUpper, opt.value.ToUpper) > 0) Then
                                        'Show this source
                                        blnShowThisSource = True
                                    End If

                                Case "TYPE"
                                    If (strRecordType.ToUpper = opt.value.ToUpper) Then
                                        'Show this source
                                        blnShowThisSource = True
                                    End If

                            End Select

                        Next

                        lstSplitOpts.Clear()
                    End If

                    lstSplitOpts = Nothing
                End If

                'If this combo is used for source editing, check whether this source matches the edit filter
                If ComBox Is frmMain.ddlEditSourceList And blnShowThisSource And Not frmMain.txtEditFilter.Text.Trim = "" Then
                    'If searching by ID or source title, only show matching item
                    If Not ((IsNumeric(frmMain.txtEditFilter.Text) And lngKey.ToString = frmMain.txtEditFilter.Text) Or (Not IsNumeric(frmMain.txtEditFilter.Text) And strShortTitle.ToUpper.Contains(frmMain.txtEditFilter.Text.ToUpper)) Or (Not IsNumeric(frmMain.txtEditFilter.Text) And strFullTitle.ToUpper.Contains(frmMain.txtEditFilter.Text.ToUpper))) Then
                        blnShowThisSource = False
                    End If
                End If

                'Exclude non-template sources if templated sources are only meant to be shown (STYLE 2 ONLY)
                If blnShowThisSource And blnStripInvertibleSources Then
                    ' With both options on, a template source must also be in Ancestry format to
                    ' be shown.
                    If blnIsTemplate = False Then
                        blnShowThisSource = False
                    ElseIf blnStripCitationOnly And blnAncestryFormat = False Then
                        blnShowThisSource = False
                    End If
                End If

                'If this source isn't excluded, add it to the combobox
                If blnShowThisSource Then

                    'Use the full title if there is no short title
                    If strShortTitle = "" And Not strFullTitle = "" Then
                        ' The marker makes it visible that the full title is standing in for a
                        ' missing short title.
                        strucComboBoxEntry.Data = strFullTitle & " [Short Title]"
                    Else
                        strucComboBoxEntry.Data = strShortTitle
                    End If

                    'If tool for editing sources, show source ID
                    If ComBox Is frmMain.ddlEditSourceList Then strucComboBoxEntry.Data &= " [ID: " & lngKey.ToString & "]"

                    strucComboBoxEntry.Value = lngKey
                    ComBox.Items.Add(strucComboBoxEntry)
                End If

            Next

        End If

        ' Sorting is switched off so that the prompt rows inserted below keep positions 0 and 1.
        ComBox.Sorted = False

        'Add prompt option
        strucComboBoxEntry.Data = "Choose a source..."
        ' Callers tell the special rows apart by Value: -2 is the prompt and -1 is "New
        ' source...". Without the new-source option, the first source sits at index 1 instead of
        ' 2.
        strucComboBoxEntry.Value = -2
        ComBox.Items.Insert(0, strucComboBoxEntry)

        If ShowNewSourceOption = True Then
            'Add option to add new source
            strucComboBoxEntry.Data = "New source..."
            strucComboBoxEntry.Value = -1
            ComBox.Items.Insert(1, strucComboBoxEntry)
        End If

    End Sub


    ''' <summary>
    ''' This is a linear search of lstBox.Items by Value. It returns the first matching index, or -1
    ''' if there is none.
    ''' </summary>
    Public Function ListboxFindID(ByVal lstBox As ListBox, ByVal searchID As Long) As Long

        'Find individual in listbox
        '--------------------------

        Dim lngCounter As Long
        Dim blnFound As Boolean
        Dim lngCount As Long
        Dim strucListBoxEntry As strucListbox

        'Set variables
        lngCounter = 0
        blnFound = False
        lngCount = lstBox.Items.Count

        Do While (lngCounter + 1) <= lngCount

            'Get next item
            strucListBoxEntry = DirectCast(lstBox.Items.Item(CInt(lngCounter)), strucListbox)

            'Check whether the value matches the ID
            If strucListBoxEntry.Value = searchID Then

                blnFound = True
                Exit Do

            End If

            'Increment counter
            lngCounter += 1

        Loop

        'Exit point
        If blnFound = True Then
            'Individual found
            Return lngCounter
        Else
            'Individual not found
            Return -1
        End If

    End Function

    Public Function ComboBoxFindID(ByVal lstBox As ComboBox, ByVal searchID As Long) As Long

        'Find individual in listbox
        '--------------------------

        Dim lngCounter As Long
        Dim blnFound As Boolean
        Dim lngCount As Long
        Dim strucListBoxEntry As strucListbox

        'Set variables
        lngCounter = 0
        blnFound = False
        lngCount = lstBox.Items.Count

        Do While (lngCounter + 1) <= lngCount

            'Get next item
            strucListBoxEntry = DirectCast(lstBox.Items.Item(CInt(lngCounter)), strucListbox)

            'Check whether the value matches the ID
            If strucListBoxEntry.Value = searchID Then

                blnFound = True
                Exit Do

            End If

            'Increment counter
            lngCounter += 1

        Loop

        'Exit point
        If blnFound = True Then
            'Individual found
            Return lngCounter
        Else
            'Individual not found
            Return -1
        End If

    End Function

    ''' <summary>
    ''' An exact match is tried first. With ignorecase, both strings are also trimmed before
    ''' comparing, so " smith " matches "Smith".
    ''' </summary>
    Public Function ComboBoxFindData(ByVal lstBox As ComboBox, ByVal searchData As String, Optional ByVal ignorecase As Boolean = False) As Long

        'Find individual in listbox
        '--------------------------

        Dim lngCounter As Long
        Dim strucListBoxEntry As strucListbox
        Dim blnFound As Boolean
        Dim lngCount As Long

        'Set variables
        lngCounter = 0
        blnFound = False
        lngCount = lstBox.Items.Count

        Do While (lngCounter + 1) <= lngCount

            'Get next item
            strucListBoxEntry = DirectCast(lstBox.Items.Item(CInt(lngCounter)), strucListbox)

            'Check whether the data matches the search text
            If strucListBoxEntry.Data = searchData Or (ignorecase = True And strucListBoxEntry.Data.Trim.ToLower = searchData.Trim.ToLower) Then

                blnFound = True
                Exit Do

            End If

            'Increment counter
            lngCounter += 1

        Loop

        'Exit point
        If blnFound = True Then
            'Individual found
            Return lngCounter
        Else
            'Individual not found
            Return -1
        End If

    End Function

    ''' <summary>
    ''' For lstAllIndividuals the search runs over sortedindividuals instead of Items, so the
    ''' returned index refers to that list.
    ''' </summary>
    Public Function ListboxFindValue(ByVal lstBox As ListBox, ByVal searchvalue As Long) As Long

        'Find data in listbox
        '--------------------------

        Dim lngCounter As Long
        Dim blnFound As Boolean
        Dim lngCount As Long
        Dim strucListBoxEntry As strucListbox

        If Not lstBox Is frmMain.lstAllIndividuals Then
            'Set variables
            lngCounter = 0
            blnFound = False
            lngCount = lstBox.Items.Count

            Do While (lngCounter + 1) <= lngCount

                'Get next item
                strucListBoxEntry = DirectCast(lstBox.Items.Item(CInt(lngCounter)), strucListbox)

                'Check whether the value matches
                If strucListBoxEntry.Value = searchvalue Then

                    blnFound = True
                    Exit Do

                End If

                'Increment counter
                lngCounter += 1

            Loop

            'Exit point
            If blnFound = True Then
                'Individual found
                Return lngCounter
            Else
                'Individual not found
                Return -1
            End If
        Else
            'Set variables
            lngCounter = 0
            blnFound = False

            Do While lngCounter <= frmMain.sortedindividuals.Count - 1

                'Check whether the value matches
                If frmMain.sortedindividuals.Item(CInt(lngCounter)).Value = searchvalue Then

                    blnFound = True
                    Exit Do

                End If

                'Increment counter
                lngCounter += 1

            Loop

            'Exit point
            If blnFound = True Then
                'Individual found
                Return lngCounter
            Else
                'Individual not found
                Return -1
            End If
        End If


    End Function

    ''' <summary>
    ''' This uses the same case-sensitive, culture-aware String.Compare as AddIndividualToListbox,
    ''' so sorted lists agree with insertion order.
    ''' </summary>
    Public Class strucListBoxSorter
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

            Dim listitemx As strucListbox = DirectCast(x, strucListbox)
            Dim listitemy As strucListbox = DirectCast(y, strucListbox)

            Return String.Compare(listitemx.Data, listitemy.Data)

        End Function

    End Class

    ''' <summary>
    ''' Menu items are ordered by Text, ignoring case.
    ''' </summary>
    Public Class ContextMenuItemComparer
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

            Dim listitemx As ToolStripItem = DirectCast(x, ToolStripItem)
            Dim listitemy As ToolStripItem = DirectCast(y, ToolStripItem)

            Return String.Compare(listitemx.Text, listitemy.Text, True)

        End Function

    End Class

    ''' <summary>
    ''' ToString returns Data, so list and combo boxes display Data while Value carries the key or
    ''' index.
    ''' </summary>
    Public Structure strucListbox
        Dim Data As String
        Dim Value As Long
        ReadOnly Property DisplayMember As Object
            Get
                Return Data
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return Data
        End Function

        Sub New(ByVal _data As String, ByVal _Value As Long)
            Data = _data
            Value = _Value
        End Sub
    End Structure

End Module
