' Edits the list of census flags (record type, country, year and flag name with a generated tag)
' in a working copy and writes it back to the options only when OK is pressed. Load copies
' Opt.CensusFlags into CensusFlagCopy, and every later step reads or changes that copy: the list
' view shows it, FlagFill merges it with the tree's flags, and cmdSave_Click, cmdDelete_Click and
' cmdOK_Click change or commit it. The combos fill in a chain: type, then countries for that type,
' then years for that country and type. Selecting a list row loads it into the combos and locks
' type, country and year, so Save then updates that row instead of adding one.
Imports System.Windows.Forms
Imports System.Drawing
Public Class frmFlags
    ''' <summary>
    ''' Working copy of the census flags; Opt.CensusFlags is replaced from it only in cmdOK_Click,
    ''' so closing by Cancel leaves the options untouched.
    ''' </summary>
    Private CensusFlagCopy As New List(Of clsOptions.strucCensusFlags)

    Private m_SortingColumn As ColumnHeader

    ''' <summary>
    ''' Set only while cmdClear_Click blanks the combos, so the TextChanged handlers do not write a
    ''' suggested flag name back into the cleared flag box.
    ''' </summary>
    Private InCancel As Boolean = False

    ''' <summary>
    ''' One entry per list view column: -1 means never sorted, 0 ascending, 1 descending; used to
    ''' toggle the order when the same column is clicked again.
    ''' </summary>
    Private CensusColStatus() As Integer = {-1, -1, -1, -1} '0=ascending, 1=descending

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp("100", HelpNavigator.Topic, True)
    End Sub

    Private Sub frmFlags_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddDpiHandler(Me, "lvwCensusFlags_DpiChangedAfterParent", "DpiChangedAfterParent", lvwCensusFlags)
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        'Save a copy of the current flags in case the user cancels
        For Each fl As clsOptions.strucCensusFlags In Opt.CensusFlags
            CensusFlagCopy.Add(fl)
        Next

        ' The copy must be filled before these calls, because the list view and the flag combo are
        ' both built from CensusFlagCopy.
        DisplayCurrentCensusFlags()
        TypeFill()
        FlagFill()
    End Sub

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            cmdHelp_Click(sender, Nothing)
        End If
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanCensusMain.BackColor = ColourSchemeCurrent.ColourPanel
        PanCensusFlagEdit.BackColor = ColourSchemeCurrent.ColourSubPanel
    End Sub

    Private Sub TypeFill()
        'Populate the type list
        Dim Type As String

        cmbType.Items.Clear()

        For Each Type In CensusSettings.AllRecordTypes
            cmbType.Items.Add(Type)
        Next Type
    End Sub

    Private Sub CountryFill(ByVal Type As String)
        'Populate the country and year lists
        cmbYear.Items.Clear()
        CmbCountry.Items.Clear()

        Dim country As String
        ' Clearing cmbYear first keeps a year list from an earlier type from lingering after the
        ' type changes.
        For Each country In CensusSettings.AllCountries(Type)
            CmbCountry.Items.Add(country)
        Next
    End Sub

    Private Sub FlagFill()
        'Populate the existing flag list
        CmbFlag.Items.Clear()
        ' When GL is Nothing the flag combo stays empty, even if the working copy holds flags.
        If GL IsNot Nothing AndAlso GL.Flags IsNot Nothing Then
            For Each LocFl In GL.Flags
                CmbFlag.Items.Add(LocFl)
            Next

            ' Flags are matched by tag, not name, so a working-copy flag whose tag equals a tree
            ' flag's tag is not listed twice.
            For Each Fl In CensusFlagCopy 'The current flag list in case the user has added flags
                Dim AlreadyListed As Boolean = False
                For Each Itm In CmbFlag.Items
                    If CType(Itm, clsGEDCOMTree.strucFlags).FlagTag = Fl.FlagTag Then
                        AlreadyListed = True
                        Exit For
                    End If
                Next
                If AlreadyListed = False Then
                    Dim FlInstance As clsGEDCOMTree.strucFlags
                    FlInstance.Flagname = Fl.FlagName
                    FlInstance.FlagTag = Fl.FlagTag
                    CmbFlag.Items.Add(FlInstance)
                End If
            Next
        End If
    End Sub

    Private Sub CmbCountry_LostFocus(sender As Object, e As EventArgs) Handles CmbCountry.LostFocus
        ' If the typed text matches a listed country, selecting it fires SelectedIndexChanged and
        ' fills the years; if it matches none, the stale year list is cleared.
        If CmbCountry.SelectedItem <> CmbCountry.Text Then
            If CmbCountry.Items.Contains(CmbCountry.Text) Then
                CmbCountry.SelectedItem = CmbCountry.Text
            Else
                cmbYear.Items.Clear()
            End If
        End If
    End Sub

    Private Sub EnableDisableAddButton()
        ' Save is enabled only when all three texts are non-empty; the type combo is not part of
        ' this test and is checked in cmdSave_Click instead.
        If CmbCountry.Text <> "" And cmbYear.Text <> "" And CmbFlag.Text <> "" Then
            CmdSave.Enabled = True
        Else
            CmdSave.Enabled = False
        End If
    End Sub

    Private Sub CmbCountry_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCountry.SelectedIndexChanged
        'Fill the year list for the selected country and type
        Dim ThisDate As strucCmbDateItem
        cmbYear.Items.Clear()
        If CmbCountry.SelectedIndex > -1 Then
            For Each ThisCensus In CensusSettings.items
                ' Both country and record type are compared without regard to case, so "england"
                ' in the settings matches "England" in the combo.
                If ThisCensus.Country.ToLower = CmbCountry.SelectedItem.ToString.ToLower And ThisCensus.RecordType.ToLower = cmbType.SelectedItem.ToString.ToLower Then
                    ThisDate.CensusDate = ThisCensus.CensusDate
                    ThisDate.CensusYear = ThisCensus.Year
                    cmbYear.Items.Add(ThisDate)
                End If
            Next
        End If
    End Sub

    Private Sub DisplayCurrentCensusFlags()
        Dim ThisString(3) As String

        'Put the information on screen
        lvwCensusFlags.Items.Clear()
        For Each TheFlagInf In CensusFlagCopy
            ThisString(0) = TheFlagInf.Type
            ThisString(1) = TheFlagInf.Country
            ThisString(2) = TheFlagInf.Year
            ThisString(3) = TheFlagInf.FlagName
            Dim ThisLVwItem As New ListViewItem(ThisString)
            lvwCensusFlags.Items.Add(ThisLVwItem)
        Next
        ' Passes False on an empty list so the columns size to their headers rather than to no
        ' content.
        AutoSizeColumns(IIf(CensusFlagCopy.Count > 0, True, False))
    End Sub

    Private Sub AutoSizeColumns(Optional Contents As Boolean = True)
        'Make columns fit their contents
        For Each thecol As ColumnHeader In lvwCensusFlags.Columns
            ' In WinForms a width of -1 fits the column to its longest item and -2 fits it to its
            ' header text.
            thecol.Width = IIf(Contents, -1, -2)
        Next
    End Sub

    Private Sub SuggestFlagName()
        'Suggest a flag name
        Dim Name As String = cmbYear.Text.Trim & " " & CmbCountry.Text.Trim & " " & cmbType.Text.Trim
        ' The name is year, country and type joined by spaces, e.g. "1901", "Wales", "Census"
        ' gives "1901 Wales Census"; it is put in the flag box only if its tag is not already used
        ' in the working copy.
        Dim Tag As String = GenerateFlagTag(Name)
        If FlagTagClash(Tag) = False Then CmbFlag.Text = Name
    End Sub


    Private Function FlagTagClash(ByVal FlagTag As String) As Boolean
        ' Only the working copy is searched here; tags that exist only in GL.Flags are not checked
        ' until Save.
        FlagTagClash = False
        For Each TheFL In CensusFlagCopy
            If TheFL.FlagTag = FlagTag Then
                FlagTagClash = True
                Exit For
            End If
        Next
    End Function

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click
        'Save the flag and display it on the listbox
        Dim FlagTag As String
        Dim ABreak As Boolean = False
        Dim T As Integer = -1

        If cmbType.SelectedItem Is Nothing Then
            ASMessageBox("Changes not saved: you must specify the type", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        If CmbCountry.SelectedItem Is Nothing Then
            ASMessageBox("Changes not saved: you must specify the census country/region", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        If cmbYear.SelectedItem Is Nothing Then
            ASMessageBox("Changes not saved: you must specify the census year", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        If CmbFlag.Text.Length = 0 Then
            ASMessageBox("Changes not saved: you must enter a flag name", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        ' The tag, not the name, decides clashes below, so two different names that give the same
        ' tag count as too similar.
        FlagTag = GenerateFlagTag(CmbFlag.Text)


        'Throw out any don't conform with the rules
        For Each TheLine In CensusFlagCopy
            With TheLine
                ' The duplicate-census check runs only while the country combo is enabled, i.e.
                ' when adding; when editing a selected row the matching census is the row being
                ' changed.
                If .Type = cmbType.Text And .Country = CmbCountry.Text And .Year = cmbYear.Text And CmbCountry.Enabled = True Then
                    ASMessageBox("Changes not saved: there is already a flag associated with this census", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                    ABreak = True
                    Exit For
                End If
                ' Rejects a flag for a different census whose name differs but whose tag is the
                ' same; the same name for a different census is allowed, so one flag can cover
                ' several censuses.
                If (.Type <> cmbType.Text Or .Country <> CmbCountry.Text Or .Year <> cmbYear.Text) And .FlagName.ToLower <> CmbFlag.Text.ToLower And FlagTag = .FlagTag Then
                    ASMessageBox("Changes not saved: The flag name is too similar to an existing flag name (" & .FlagName & "). Please choose another name. If an existing flag name has the same first 13 characters (ignoring anything other than letters, digits or spaces) then they are deemed to be too similar.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                    ABreak = True
                    Exit For
                End If
                ' T is set only when the same census exists; while adding, the first check has
                ' already exited the loop in that case, so a T other than -1 means a selected row
                ' is being edited.
                If .Type = cmbType.Text And .Country = CmbCountry.Text And .Year = cmbYear.Text Then
                    T = CensusFlagCopy.IndexOf(TheLine)
                End If
            End With
        Next

        If ABreak = False Then
            If Not GL Is Nothing Then

                ' Also checks the tree's own flags, so a new name cannot produce the tag of an
                ' existing tree flag with another name.
                For Each Fla In GL.Flags
                    If Fla.FlagTag = FlagTag And Fla.Flagname.ToLower <> CmbFlag.Text.ToLower Then
                        ASMessageBox("Changes not saved: The flag name is too similar to an existing flag name (" & Fla.Flagname & "). Please choose another name. If an existing flag name has the same first 13 characters (ignoring anything other than letters, digits or spaces) then they are deemed to be too similar.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                        ABreak = True
                        Exit Sub
                    End If
                Next
            End If
        End If

        'OK, save the flag
        If ABreak = False Then
            Dim ThisString(5) As String
            Dim Fl As clsOptions.strucCensusFlags

            Fl.Type = cmbType.Text
            Fl.Country = CmbCountry.Text
            Fl.Year = cmbYear.Text
            Fl.FlagName = CmbFlag.Text
            Fl.FlagTag = FlagTag

            ' T of -1 adds a new row; otherwise the edited entry is replaced in place and only the
            ' name column of the selected row changes, since type, country and year are locked
            ' while editing.
            If T = -1 Then
                CensusFlagCopy.Add(Fl)

                ThisString(0) = Fl.Type
                ThisString(1) = Fl.Country
                ThisString(2) = Fl.Year
                ThisString(3) = Fl.FlagName
                Dim ThisLVwItem As New ListViewItem(ThisString)
                lvwCensusFlags.Items.Add(ThisLVwItem)
            Else
                CensusFlagCopy(T) = Fl
                lvwCensusFlags.SelectedItems(0).SubItems(3).Text = Fl.FlagName
            End If
            AutoSizeColumns()
            ' Refilling the flag combo lets a newly made flag name be picked for the next census.
            FlagFill()

            ' Clearing the year blanks its text, which disables Save until another year is chosen
            ' and stops the same census being saved twice by repeated clicks.
            cmbYear.SelectedItem = Nothing
        End If
    End Sub

    'Class to sort items in the listview
    Class clsListviewSorter
        Implements IComparer
        'Storex the column number and sort orer.
        Private m_ColumnNumber As Integer
        Private m_SortOrder As SortOrder

        ' Constructor.
        Public Sub New(column_number As Integer, sort_order As SortOrder)
            m_ColumnNumber = column_number
            m_SortOrder = sort_order
        End Sub

        'Compare the items
        Public Function Compare(x As Object, y As Object) _
            As Integer Implements IComparer.Compare

            Dim CompareResult As Integer
            Dim X_text As String
            Dim Y_text As String

            Dim ListviewItemX As ListViewItem = CType(x, ListViewItem)
            Dim ListviewItemY As ListViewItem = CType(y, ListViewItem)

            'Get the subitem text
            If ListviewItemX.SubItems.Count <= m_ColumnNumber Then
                X_text = ""
            Else
                X_text = ListviewItemX.SubItems(m_ColumnNumber).Text
            End If
            If ListviewItemY.SubItems.Count <= m_ColumnNumber Then
                Y_text = ""
            Else
                Y_text = ListviewItemY.SubItems(m_ColumnNumber).Text
            End If

            'Compare them
            If m_SortOrder = SortOrder.Ascending Then 'Sort ascending
                ' Numeric text is compared by value, so "901" sorts before "1911", which a plain
                ' string compare would put after it.
                If IsNumeric(X_text) And IsNumeric(Y_text) Then
                    CompareResult = Val(X_text).CompareTo(Val(Y_text))
                ElseIf IsDate(X_text) And IsDate(Y_text) Then
                    CompareResult = Date.Parse(X_text).CompareTo(Date.Parse(Y_text))
                Else
                    ' Mixed or non-numeric, non-date text falls back to culture string comparison;
                    ' a subitem missing from a row compares as an empty string.
                    CompareResult = String.Compare(X_text, Y_text)
                End If
            Else
                'Sort descending
                If IsNumeric(X_text) And IsNumeric(Y_text) Then
                    ' Descending swaps the operands rather than negating the result, with the same
                    ' numeric, date and string fallbacks.
                    CompareResult = Val(Y_text).CompareTo(Val(X_text))
                ElseIf IsDate(X_text) And IsDate(Y_text) Then
                    CompareResult = Date.Parse(Y_text).CompareTo(Date.Parse(X_text))
                Else
                    CompareResult = String.Compare(Y_text, X_text)
                End If
            End If

            ' Return the comparison result.
            Return CompareResult
        End Function
    End Class

    ' Sort according to which column has been selected
    Private Sub lvwCensusFlags_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwCensusFlags.ColumnClick
        'Get the new sorting column.
        Dim new_sorting_column As ColumnHeader =
            lvwCensusFlags.Columns(e.Column)

        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        ' The first click on any column always sorts ascending, as does a click on a column other
        ' than the last one sorted.
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If CensusColStatus(m_SortingColumn.Index) = 0 Then
                    'Make it descending
                    sort_order = SortOrder.Descending
                Else
                    'Make it ascending
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If
        End If

        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        ' Recording the chosen order lets the next click on the same column pick the opposite one.
        If sort_order = SortOrder.Ascending Then
            CensusColStatus(new_sorting_column.Index) = 0
        Else
            CensusColStatus(new_sorting_column.Index) = 1
        End If

        'Sort the listview by it
        lvwCensusFlags.ListViewItemSorter =
            New clsListviewSorter(e.Column, sort_order)
        ' Assigning a new sorter each time makes Sort use the clicked column and order.
        lvwCensusFlags.Sort()
    End Sub

    Private Sub CmbCountry_TextChanged(sender As Object, e As EventArgs) Handles CmbCountry.TextChanged
        ' Changing country or year proposes a new flag name unless the form is being cleared.
        If InCancel = False Then SuggestFlagName()
        EnableDisableAddButton()
    End Sub

    Private Sub cmbYear_TextChanged(sender As Object, e As EventArgs) Handles cmbYear.TextChanged
        If InCancel = False Then SuggestFlagName()
        EnableDisableAddButton()
    End Sub

    Private Sub lvwCensusFlags_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwCensusFlags.SelectedIndexChanged
        'Display the selected flag item
        If lvwCensusFlags.SelectedIndices.Count > 0 Then
            ' Column 0 holds the type and subitems 1 to 3 hold country, year and flag name, as
            ' written by DisplayCurrentCensusFlags.
            cmbType.Text = lvwCensusFlags.SelectedItems(0).Text
            CmbCountry.Text = lvwCensusFlags.SelectedItems(0).SubItems(1).Text
            ' Called directly so the year list for this country and type exists before the year
            ' text is set.
            CmbCountry_SelectedIndexChanged(Nothing, Nothing)
            cmbYear.Text = lvwCensusFlags.SelectedItems(0).SubItems(2).Text
            ' Setting the flag name last overwrites any name suggested by the TextChanged handlers
            ' of the country and year combos.
            CmbFlag.Text = lvwCensusFlags.SelectedItems(0).SubItems(3).Text
            ' Locking type, country and year makes a later Save edit this row rather than add a
            ' census.
            CmbCountry.Enabled = False
            cmbYear.Enabled = False
            cmbType.Enabled = False
            cmdDelete.Enabled = True
            cmdClear.Enabled = True
        Else
            CmbCountry.Enabled = True
            cmbYear.Enabled = True
            cmbType.Enabled = True
            cmdDelete.Enabled = False
            cmdClear.Enabled = False
        End If
        EnableDisableAddButton()
    End Sub

    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        ' InCancel is raised around the blanking so no suggested name reappears in the flag box.
        InCancel = True
        CmbCountry.Text = ""
        cmbYear.Text = ""
        CmbFlag.Text = ""
        lvwCensusFlags.SelectedItems.Clear()
        InCancel = False
        FlagFill()
        If CmbCountry.Enabled = True Then CmbCountry.Focus()
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        'Delete an item
        Dim ItemID As Integer = -1

        ' The selected row is matched to the working copy by type, country and year, which the
        ' duplicate check in cmdSave_Click keeps unique; the Delete button is enabled only while a
        ' row is selected.
        For Each FLinf In CensusFlagCopy
            If FLinf.Country = lvwCensusFlags.SelectedItems(0).SubItems(1).Text And FLinf.Year = lvwCensusFlags.SelectedItems(0).SubItems(2).Text And FLinf.Type = lvwCensusFlags.SelectedItems(0).Text Then
                ItemID = CensusFlagCopy.IndexOf(FLinf)
                Exit For
            End If
        Next

        If ItemID <> -1 Then
            CensusFlagCopy.RemoveAt(ItemID)
            lvwCensusFlags.Items.Remove(lvwCensusFlags.SelectedItems(0))
            ' Clearing after removal resets the combos and, with no row selected, unlocks type,
            ' country and year.
            cmdClear_Click(sender, e)
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        'Save option list
        Opt.CensusFlags.Clear()
        For Each FlagInst In CensusFlagCopy
            Opt.CensusFlags.Add(FlagInst)
        Next


        Opt.SaveOrLoadCensusFlagXML(True)
        Close()
    End Sub

    Private Sub CmbFlag_TextChanged(sender As Object, e As EventArgs) Handles CmbFlag.TextChanged
        EnableDisableAddButton()
    End Sub

    Private Structure strucCmbDateItem
        Public CensusDate As String
        Public CensusYear As String
        ''' <summary>
        ''' Because ToString gives only the year, cmbYear.Text holds the year, which is what
        ''' cmdSave_Click compares with and stores in each flag.
        ''' </summary>
        Public Overrides Function ToString() As String 'This is so a combo box only displays the years list
            'without the dates alongside
            Return CensusYear
        End Function
    End Structure

    Private Sub cmbType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbType.SelectedIndexChanged
        If cmbType.SelectedItem IsNot Nothing Then
            ' Choosing a type refills the country list and clears the year list, so a country must
            ' be chosen again.
            CountryFill(CType(cmbType.SelectedItem, String))
        Else
            CmbCountry.Items.Clear()
        End If
    End Sub

    Private Sub cmbYear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbYear.SelectedIndexChanged

    End Sub

    Private Sub frmFlags_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MoveFormToCentre(Me, frmMain)
        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub

    Private Sub lvwCensusFlags_DpiChangedAfterParent(sender As Object, e As EventArgs)
        ' After a DPI change the columns are resized the same way as after the list is first
        ' filled.
        AutoSizeColumns(IIf(CensusFlagCopy.Count > 0, True, False))
    End Sub
End Class
