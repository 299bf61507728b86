' Lets the user link a flag name to each non-census source type, and stores that link in Opt as a
' "FlagName"/"FlagTag" pair keyed by the two-digit source-type code. On load the flag combo is
' filled from GL.Flags, leaving out census flags. The source-type list is then filled and
' CurrentEntryType is preselected, and the selection handler loads that type's stored flag name
' into the combo. The SettingUp flag makes cmbFlag_TextChanged ignore text changes made by code,
' so only user edits enable Save and Cancel. Save rejects names whose tag clashes with other
' flags; Save, Cancel and Delete then reload the combo.
Option Explicit On
Public Class frmFlagAssignment
    ''' <summary>
    ''' Flag name stored for the selected source type; cmbFlag_TextChanged compares the combo text
    ''' with it to decide whether Delete is enabled.
    ''' </summary>
    Private OriginalFlagValue As String = ""
    ''' <summary>
    ''' Set just before code changes cmbFlag.Text, so that the next TextChanged event resets it
    ''' instead of being treated as a user edit.
    ''' </summary>
    Private SettingUp As Boolean = True
    ''' <summary>
    ''' Stays true until load finishes or the first source-type selection is handled, so the census
    ''' branch can close the form when census was preselected.
    ''' </summary>
    Private InFormLoad As Boolean = True
    Private Sub frmFlagAssignment_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Save is enabled only while the combo holds an unsaved edit.
        If cmdSave.Enabled Then
            If ASMessageBox("Are you sure you want to close this form without saving your flag association?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True ' Do not close form if user does not want to
            End If
        End If
    End Sub
    Private Sub frmFlagAssignment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)

        ' FlagFill must run before DisplaySourceTypes, because the preselection there puts the
        ' stored name into the combo, and FlagFill clears the combo text.
        FlagFill()
        DisplaySourceTypes()
        ' Cleared only after the preselection handler has run, so census closes the form only when
        ' it was chosen during load.
        InFormLoad = False
    End Sub
    Private Sub Frm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview = True for this form, so this code will intercept all keystrokes
        ' Pressing F1 for context-sensitive help
        If e.KeyCode = Keys.F1 Then
            cmdHelp_Click(sender, Nothing)
        End If
    End Sub
    Private Sub SetColours()
        BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub
    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ShowHelp("100", HelpNavigator.Topic, True)
    End Sub
    Private Sub DisplaySourceTypes()
        Dim ListItem As New strucListbox

        ' Items are listed by name, while Value holds the two-digit code under which Opt stores
        ' that type's flag settings.
        ListItem.Data = "Baptism"
        ListItem.Value = "02"
        ddlSourceType.Items.Add(ListItem)
        ListItem.Data = "Birth"
        ListItem.Value = "06"
        ddlSourceType.Items.Add(ListItem)
        ListItem.Data = "Burial"
        ListItem.Value = "05"
        ddlSourceType.Items.Add(ListItem)
        ListItem.Data = "Census"
        ListItem.Value = "01"
        ddlSourceType.Items.Add(ListItem)
        ListItem.Data = "Death"
        ListItem.Value = "04"
        ddlSourceType.Items.Add(ListItem)
        ListItem.Data = "Marriage"
        ListItem.Value = "03"
        ddlSourceType.Items.Add(ListItem)
        ListItem.Data = "Monumental Inscription"
        ListItem.Value = "08"
        ddlSourceType.Items.Add(ListItem)
        ListItem.Data = "Will/Probate"
        ListItem.Value = "07"
        ddlSourceType.Items.Add(ListItem)

        ' Now set which one to display according to CurrentEntryType
        For Each SourceType In ddlSourceType.Items
            Dim St = CType(SourceType, strucListbox)
            ' Setting SelectedItem raises SelectedIndexChanged, which loads this type's flag; if
            ' no code matches, nothing is selected.
            If St.Value = CurrentEntryType Then
                ddlSourceType.SelectedItem = St
                Exit For
            End If
        Next
    End Sub
    Private Sub FlagFill()
        OriginalFlagValue = ""
        cmbFlag.Items.Clear()
        ' Clearing non-empty text raises TextChanged, which SettingUp makes the handler ignore;
        ' setting already-empty text to "" raises nothing, so the flag is left off.
        If cmbFlag.Text <> "" Then
            SettingUp = True ' Pretend first time through so that there is no change to the "SourceFlag" event
        Else
            SettingUp = False
        End If
        cmbFlag.Text = ""
        ' With no GL or no flag list, the combo is left empty.
        If GL Is Nothing OrElse GL.Flags Is Nothing Then Exit Sub
        For Each Flag In GL.Flags
            Dim IsCensusFlag = False
            ' A flag is left out when its tag matches any census flag's tag.
            For Each CF In Opt.CensusFlags
                If Flag.FlagTag = CF.FlagTag Then
                    IsCensusFlag = True
                End If
            Next
            If Not IsCensusFlag Then
                cmbFlag.Items.Add(Flag)
            End If

        Next
    End Sub
    Private Sub ddlSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlSourceType.SelectedIndexChanged
        If ddlSourceType.SelectedIndex > -1 Then
            Dim SourceType = GetChosenSourceType()
            ' Census flags are handled in frmFlags; the selection is cleared afterwards, so this
            ' form never keeps census as its current type.
            If SourceType = "01" Then
                ShowDialogForm(Of frmFlags)(Me, True, True, Windows.Forms.DialogResult.Ignore)
                ' Setting the index to -1 runs this handler again, and its else branch clears the
                ' combo selection.
                ddlSourceType.SelectedIndex = -1
                If InFormLoad Then
                    ' If census was the type preselected on load, the form closes straight after
                    ' frmFlags.
                    Me.Close()
                End If
            Else
                Dim FlagName As String = Opt.GetStringValue("FlagName", SourceType)
                ' SettingUp is set only when the text will really change, because assigning the
                ' same text raises no TextChanged event to reset it.
                If FlagName <> cmbFlag.Text Then
                    SettingUp = True
                Else
                    SettingUp = False
                End If
                cmbFlag.Text = FlagName
                ' The stored name becomes the baseline for later edits; an empty name means there
                ' is no link, so Delete is disabled.
                OriginalFlagValue = cmbFlag.Text
                If OriginalFlagValue <> "" Then
                    cmdDelete.Enabled = True
                Else
                    cmdDelete.Enabled = False
                End If
                cmdSave.Enabled = False
                cmdCancel.Enabled = False
            End If
            InFormLoad = False
        Else
            cmbFlag.SelectedIndex = -1
        End If
    End Sub
    Private Function GetChosenSourceType() As String
        ' A one-character value gets a leading zero, e.g. "2" becomes "02", so the key matches the
        ' two-digit codes.
        GetChosenSourceType = CType(ddlSourceType.SelectedItem, strucListbox).Value.ToString
        If GetChosenSourceType.Length = 1 Then
            GetChosenSourceType = "0" & GetChosenSourceType
        End If
    End Function
    Private Sub cmbFlag_TextChanged(sender As Object, e As EventArgs) Handles cmbFlag.TextChanged
        If SettingUp Then
            SettingUp = False
        Else
            ' Typing the text back to its original value re-enables Delete but leaves Save and
            ' Cancel as they are.
            If OriginalFlagValue = cmbFlag.Text Then
                If OriginalFlagValue <> "" Then
                    cmdDelete.Enabled = True
                End If
            ElseIf cmbFlag.Text = "" Then
                cmdSave.Enabled = False
                cmdDelete.Enabled = False
            Else
                ' A new non-empty name enables Save and Cancel, and disables Delete because the
                ' text no longer matches the stored link.
                cmdSave.Enabled = True
                cmdCancel.Enabled = True
                cmdDelete.Enabled = False
            End If
        End If
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If cmbFlag.Text.Length = 0 Then
            ASMessageBox("Changes not saved: you must enter a flag name", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If
        If ddlSourceType.SelectedIndex < 0 Then
            ASMessageBox("Changes not saved: you must choose a source type", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If
        ' FlagTagClash compares tags, so two different names that give the same tag are rejected.
        Dim NewFlagTag = GenerateFlagTag(cmbFlag.Text)
        If Not FlagTagClash(cmbFlag.Text, NewFlagTag, GetChosenSourceType()) Then
            ' Name and tag are written under the chosen type's code; FlagTagClash reads these
            ' pairs back when other types are saved.
            Opt.SetStringValue("FlagName", cmbFlag.Text, GetChosenSourceType, True, True)
            Opt.SetStringValue("FlagTag", NewFlagTag, GetChosenSourceType, True, True)
            cmdSave.Enabled = False
            cmdCancel.Enabled = False
            cmdDelete.Enabled = True
            ' FlagFill clears the combo, and the handler then restores the saved name as the new
            ' baseline and resets the buttons.
            FlagFill()
            ddlSourceType_SelectedIndexChanged(sender, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Checks GL flags, then names stored for other source types, then census flags, stopping at
    ''' the first clash after showing a message. In the first two checks a matching tag counts only
    ''' when the name differs: ignoring case for GL flags, with case for stored names. In the census
    ''' check any matching tag is a clash.
    ''' </summary>
    Private Function FlagTagClash(ByVal NewFlagName As String, ByVal NewFlagTag As String, ByVal ThisSourceType As String) As Boolean
        ' Returns true if there is a clash
        Dim Clash = False
        If GL IsNot Nothing Then
            For Each Flag In GL.Flags
                If Flag.FlagTag = NewFlagTag And Flag.Flagname.ToLower <> cmbFlag.Text.ToLower Then
                    ASMessageBox("Changes not saved: The flag name is too similar to an existing flag name (" & Flag.Flagname & "). Please choose another name. If an existing flag name has the same first 13 characters (ignoring anything other than letters, digits or spaces) then they are deemed to be too similar.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    Clash = True
                    Exit For
                End If
            Next
        End If
        If Not Clash Then
            ' The current type is skipped so that resaving its own link is not a clash; "01" is
            ' skipped because census flags are checked below.
            For Each sourcetype In {"01", "02", "06", "03", "05", "04", "07", "08"}
                If sourcetype <> "01" And sourcetype <> ThisSourceType Then
                    ' An empty stored name means that type has no link, so its tag is ignored.
                    If (Opt.GetStringValue("FlagName", sourcetype) <> "" AndAlso Opt.GetStringValue("FlagTag", sourcetype) = NewFlagTag) And Opt.GetStringValue("FlagName", sourcetype) <> NewFlagName Then
                        ASMessageBox("Changes not saved: The flag name is too similar to an existing flag name (" & Opt.GetStringValue("FlagName", sourcetype) & "). Please choose another name. If an existing flag name has the same first 13 characters (ignoring anything other than letters, digits or spaces) then they are deemed to be too similar.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                        Clash = True
                        Exit For
                    End If
                End If
            Next
        End If
        If Not Clash Then
            For Each CF In Opt.CensusFlags
                If CF.FlagTag = NewFlagTag Then
                    ASMessageBox("Changes not saved: The flag name is too similar to an existing flag name (" & CF.FlagName & "). Please choose another name. If an existing flag name has the same first 13 characters (ignoring anything other than letters, digits or spaces) then they are deemed to be too similar.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    Clash = True
                    Exit For
                End If
            Next
        End If
        Return Clash
    End Function
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        cmdSave.Enabled = False
        cmdCancel.Enabled = False
        ' Reloading and running the selection handler again throws away the edit and brings back
        ' the stored name.
        FlagFill()
        ddlSourceType_SelectedIndexChanged(sender, Nothing)
    End Sub
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If ASMessageBox("Are you sure you want to remove the association between the source type and this flag?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = Windows.Forms.DialogResult.OK Then
            ' Clearing both values removes the link; FlagFill then empties the combo text.
            Opt.SetStringValue("FlagName", "", GetChosenSourceType, True, True)
            Opt.SetStringValue("FlagTag", "", GetChosenSourceType, True, True)
            cmdSave.Enabled = False
            cmdCancel.Enabled = False
            cmdDelete.Enabled = False
            FlagFill()
        End If
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmFlagAssignment_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, frmMain)
    End Sub
End Class
