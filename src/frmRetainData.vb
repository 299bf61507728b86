''' <summary>
''' Lets the user choose which values from the entry just saved on the main form should carry over
''' to the next entry, and stores that choice separately for each entry type. On load, DisplayData
''' reads the main form's controls and the BMDFunctions parent IDs. For each value that qualifies,
''' it calls AddRepeaterItem, which adds one checkable "Name: value" row whose tick comes from a
''' stored "Retain" option for CurrentEntryType. On OK, the "always show" choice is stored. Only
''' when that box is ticked are RetainedSettings flagged and SaveOptionItems run; it parses each
''' row's name back out of its text, copies the ticked values from the main form and stores each
''' row's state. The row text is the only link between the two steps, so the names used in
''' DisplayData must match the cases in SaveOptionItems.
''' </summary>
Public Class frmRetainData

#Region "Structure"

    Public Structure strucRepeaterItem
        Dim Index1 As Integer
        Dim Checked As Boolean
        Dim Data As String
    End Structure

#End Region

#Region "Declarations"

    Private RepeaterList As New List(Of strucRepeaterItem)

#End Region

#Region "Form Code"

    Private Sub frmRetainData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddDpiHandler(Me, "lvwRetain_SizeChanged", "DpiChangedAfterParent", lvwRetain)
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        DisplayData()
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)

        ' If no value qualified, the list is empty and the form closes during Load, so OK is never
        ' reached and no setting or option is stored.
        If lvwRetain.Items.Count = 0 Then Me.Close()

    End Sub

    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
        PanButtons.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    Private Sub Frm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 Then
            ' Nothing is passed for the event arguments, which cmdHelp_Click does not read.
            Me.cmdHelp_Click(sender, Nothing)
        End If

    End Sub

#End Region

#Region "Retain Values"

    Private Sub DisplayData()

        Dim TempString As String
        Dim OptText As String

        ' Both conditions must hold to show the row: a repository was picked (ID above -1), and
        ' the "TemplatedSources" option is not on together with major version 7 or later.
        If RepositoryToAdd.RepositoryID > -1 And Not (Opt.GetBooleanValue("TemplatedSources", "00") And GL.VersionFHMajor >= 7) Then
            AddRepeaterItem("Repository", RepositoryToAdd.DisplayRepositoryName)
        End If

        ' Entry type "07" (will/probate, per the comments below) never offers place or address.
        If frmMain.ConPlaceAddress.TxtPlace.Text <> "" And CurrentEntryType <> "07" Then
            AddRepeaterItem("Place", frmMain.ConPlaceAddress.TxtPlace.Text)
        End If

        If frmMain.ConPlaceAddress.CombAddresses.Text <> "" And CurrentEntryType <> "07" Then
            AddRepeaterItem("Address", frmMain.ConPlaceAddress.CombAddresses.Text)
        End If

        ' Unlike the other rows, the date row is added even when the date text is empty, for every
        ' type except "01", "08" and "07".
        If CurrentEntryType <> "01" And CurrentEntryType <> "08" And CurrentEntryType <> "07" Then
            AddRepeaterItem("Date", frmMain.ConEventDate.txtEventDate.Text)
        End If

        ' Parents are offered only for types "02" and "06", which the comments below name as
        ' baptism and birth.
        If CurrentEntryType = "02" Or CurrentEntryType = "06" Then
            TempString = ""
            OptText = "Parent"
            If BMDFunctions.FatherID > -1 Then
                TempString = GL.NameForenamesSurnameID(BMDFunctions.FatherID, Opt.GetBooleanValue("Custom ID", "00"), "")
            End If

            If BMDFunctions.MotherID > -1 Then
                ' The label becomes plural only when a father's name already precedes the
                ' mother's: both known gives "Parents: A and B", while mother only gives "Parent:
                ' B".
                If TempString.Length > 0 Then
                    TempString = TempString & " and "
                    OptText = "Parents"
                End If
                TempString = TempString & GL.NameForenamesSurnameID(BMDFunctions.MotherID, Opt.GetBooleanValue("Custom ID", "00"), "")
            End If

            ' No row is added when neither ID is above -1.
            If TempString <> "" Then AddRepeaterItem(OptText, TempString)
        End If

        If frmMain.ConRefIDOther.Reference <> "" Then
            AddRepeaterItem("Ref ID", frmMain.ConRefIDOther.Reference)
        End If

        If frmMain.ConRefIDOther.Other <> "" Then
            AddRepeaterItem("Other Info", frmMain.ConRefIDOther.Other)
        End If

        If CurrentEntryType <> "01" And CurrentEntryType <> "08" And CurrentEntryType <> "07" And frmMain.ConMinister.txtMinister.Text <> "" Then
            TempString = "Minister"
            ' Types "06" and "04" (birth and death certificates) show the label "Registrar".
            ' AddRepeaterItem and SaveOptionItems map it back to "Minister", so both labels share
            ' one option.
            If CurrentEntryType = "06" Or CurrentEntryType = "04" Then TempString = "Registrar"
            AddRepeaterItem(TempString, frmMain.ConMinister.txtMinister.Text)
        End If

        ' These fields come from the marriage-only controls and are offered only for type "03".
        If CurrentEntryType = "03" Then
            If frmMain.ConMarriageType.cmbMarriageType.Text <> "" Then AddRepeaterItem("Marriage Type", frmMain.ConMarriageType.cmbMarriageType.Text)
            If frmMain.ConIndividualMarriageStatus.cmbMarriageStatus.Text <> "" Then AddRepeaterItem("Individual Marital Status", frmMain.ConIndividualMarriageStatus.cmbMarriageStatus.Text)
            If frmMain.ConSpouseMarriageStatus.cmbMarriageStatus.Text <> "" Then AddRepeaterItem("Spouse Marital Status", frmMain.ConSpouseMarriageStatus.cmbMarriageStatus.Text)

            If frmMain.ConIndividualMarriageStatus.txtReligion.Text <> "" Then AddRepeaterItem("Individual Religion", frmMain.ConIndividualMarriageStatus.txtReligion.Text)
            If frmMain.ConSpouseMarriageStatus.txtReligion.Text <> "" Then AddRepeaterItem("Spouse Religion", frmMain.ConSpouseMarriageStatus.txtReligion.Text)
        End If

        ' For example, type "03" gives "...after saving a marriage entry", while "08" gives
        ' "...after saving MI entry" because no article is added for it.
        chkAlwaysShow.Text = "Always show the Retain Data screen after saving " & DisplaySourceDocType(CurrentEntryType, True) & " entry"
        ' When this changes the box's state, it raises chkAlwaysShow_CheckedChanged, which enables
        ' or disables the list to match.
        chkAlwaysShow.Checked = Opt.GetBooleanValue("DisplayRetainForm", CurrentEntryType)

    End Sub

    ''' <summary>
    ''' Returns "a " plus a lower-case noun for the coded types, such as "05" giving "a burial".
    ''' "08" and "07" return their text with no article, and any other code returns just "a ".
    ''' </summary>
    Private Function DisplaySourceDocType(ByVal SourceType As String, ByVal AorAn As Boolean) As String

        Dim TString As String = ""
        TString = "a "
        If SourceType = "02" Then 'Baptism records
            TString = TString & "baptism"
        ElseIf SourceType = "01" Then 'Census records
            TString = TString & "census"
        ElseIf SourceType = "03" Then 'Marriage records
            TString = TString & "marriage"
        ElseIf SourceType = "05" Then 'Burial records
            TString = TString & "burial"
        ElseIf SourceType = "04" Then 'Death certificates
            TString = TString & "death"
        ElseIf SourceType = "06" Then 'Birth certificates
            TString = TString & "birth"
        ElseIf SourceType = "08" Then
            TString = "MI"
        ElseIf SourceType = "07" Then 'Will/probate
            TString = "will/probate"
        End If
        Return TString

    End Function

    ''' <summary>
    ''' The visible text keeps the full label, but the option key is normalised. For example,
    ''' "Spouse Religion" loses its 7-character prefix and becomes "RetainReligion", the same key as
    ''' "Individual Religion", so both rows of a pair open with the same tick.
    ''' </summary>
    Private Sub AddRepeaterItem(ByVal ItemName As String, ByVal ItemValue As String)

        Dim TempListViewItem = New ListViewItem

        TempListViewItem.Text = ItemName & ": " & ItemValue

        If ItemName.StartsWith("Individual ") Then
            ' 11 is the length of "Individual " including its trailing space.
            ItemName = ItemName.Substring(11, ItemName.ToString.Length - 11)
        ElseIf ItemName.StartsWith("Spouse ") Then
            ItemName = ItemName.Substring(7, ItemName.ToString.Length - 7)
        End If

        If ItemName = "Parent" Then ItemName = "Parents"
        If ItemName = "Registrar" Then ItemName = "Minister"
        TempListViewItem.Checked = Opt.GetBooleanValue("Retain" & ItemName, CurrentEntryType)

        lvwRetain.Items.Add(TempListViewItem)

    End Sub

    ''' <summary>
    ''' Runs only from cmdOK_Click when "always show" is ticked. Values are read again from the main
    ''' form controls at this point, not from the row text.
    ''' </summary>
    Private Sub SaveOptionItems()

        Dim SaveMarital As Boolean = False
        Dim SaveMaritalValue As Boolean = False
        Dim SaveReligion As Boolean = False
        Dim SaveReligionValue As Boolean = False

        For Each ListItem As ListViewItem In lvwRetain.Items

            ' IndexOf finds the first ": ", which is the separator AddRepeaterItem inserted after
            ' the label. A ": " inside the value stays in ItemValue.
            Dim ColonPosition As Integer = ListItem.Text.IndexOf(": ")
            Dim ItemName As String = ListItem.Text.Substring(0, ColonPosition)
            Dim ItemValue As String = ListItem.Text.Substring(ColonPosition + 2, ListItem.Text.Length - (ColonPosition + 2))

            ' Unlike AddRepeaterItem, the "Individual "/"Spouse " prefixes are not stripped here,
            ' so the cases below match the full labels.
            If ItemName = "Parent" Then ItemName = "Parents"
            If ItemName = "Registrar" Then ItemName = "Minister"

            If ListItem.Checked Then

                Select Case ItemName

                    Case "Repository"
                        RetainedSettings.RepositoryID = RepositoryToAdd.RepositoryID

                    Case "Place"
                        RetainedSettings.Place = frmMain.ConPlaceAddress.TxtPlace.Text

                    Case "Address"
                        RetainedSettings.Address = frmMain.ConPlaceAddress.CombAddresses.Text

                    Case "Date"
                        RetainedSettings.DateVal = frmMain.ConEventDate.txtEventDate.Text

                    Case "Parents"
                        ' Both IDs are copied together, even if one of them is -1.
                        RetainedSettings.FatherID = BMDFunctions.FatherID
                        RetainedSettings.MotherID = BMDFunctions.MotherID

                    Case "Ref ID"
                        RetainedSettings.RefID = frmMain.ConRefIDOther.Reference

                    Case "Other Info"
                        RetainedSettings.OtherInfo = frmMain.ConRefIDOther.Other

                    ' "Registrar" is renamed to "Minister" above, so it reaches this case as
                    ' "Minister".
                    Case "Minister", "Registrar"
                        RetainedSettings.Minister = frmMain.ConMinister.txtMinister.Text

                    Case "Marriage Type"
                        RetainedSettings.MarriageType = frmMain.ConMarriageType.cmbMarriageType.Text

                    Case "Individual Marital Status"
                        RetainedSettings.IndividualMaritalStatus = frmMain.ConIndividualMarriageStatus.cmbMarriageStatus.Text

                    Case "Spouse Marital Status"
                        RetainedSettings.SpouseMaritalStatus = frmMain.ConSpouseMarriageStatus.cmbMarriageStatus.Text

                    Case "Individual Religion"
                        RetainedSettings.IndividualReligion = frmMain.ConIndividualMarriageStatus.txtReligion.Text

                    Case "Spouse Religion"
                        RetainedSettings.SpouseReligion = frmMain.ConSpouseMarriageStatus.txtReligion.Text

                End Select

            End If

            ' Each pair shares one option, stored after the loop, which is true if either row is
            ' ticked. For example, individual ticked and spouse unticked stores "RetainMarital
            ' Status" as true.
            If ItemName = "Individual Marital Status" Or ItemName = "Spouse Marital Status" Then
                SaveMarital = True
                If ListItem.Checked = True Then SaveMaritalValue = True
            ElseIf ItemName = "Individual Religion" Or ItemName = "Spouse Religion" Then
                SaveReligion = True
                If ListItem.Checked = True Then SaveReligionValue = True
            Else
                ' Every other row writes its own option, so an unticked row stores false.
                Opt.SetBooleanValue("Retain" & ItemName, ListItem.Checked, CurrentEntryType, True, True)
            End If

        Next

        ' Written only if at least one row of the pair was shown, which happens only for marriage
        ' entries.
        If SaveMarital = True Then Opt.SetBooleanValue("Retain" & "Marital Status", SaveMaritalValue, CurrentEntryType, True, True)
        If SaveReligion = True Then Opt.SetBooleanValue("Retain" & "Religion", SaveReligionValue, CurrentEntryType, True, True)

    End Sub

    ''' <summary>
    ''' One handler serves both links; the sender decides whether every row is ticked or cleared.
    ''' </summary>
    Private Sub LnkAllClear_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAll.LinkClicked, lnkNone.LinkClicked

        For Each ListItem As ListViewItem In lvwRetain.Items
            If sender Is lnkAll Then
                ListItem.Checked = True
            Else
                ListItem.Checked = False
            End If
        Next

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' Stored whether or not the box is ticked. When it is not ticked, RetainedSettings and the
        ' per-row options are left as they were.
        Opt.SetBooleanValue("DisplayRetainForm", chkAlwaysShow.Checked, CurrentEntryType, True, True)
        If chkAlwaysShow.Checked = True Then
            RetainedSettings.RetainSettings = True
            SaveOptionItems()
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without storing anything, not even the "always show" choice.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' The rows can only be edited while "always show" is ticked, which is also the only case in
    ''' which cmdOK_Click saves them.
    ''' </summary>
    Private Sub chkAlwaysShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlwaysShow.CheckedChanged

        If chkAlwaysShow.Checked = True Then
            lvwRetain.Enabled = True
        Else
            lvwRetain.Enabled = False
        End If

    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ShowHelp("220", HelpNavigator.Topic, True)
    End Sub

#End Region

    Private Sub lvwRetain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwRetain.SizeChanged
        ' Keeps the single column as wide as the list, so the row text uses its full width after
        ' resizing.
        colData.Width = lvwRetain.Width

    End Sub

    Private Sub frmRetainData_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, frmMain)
        MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub
End Class
