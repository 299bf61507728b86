Imports System.ComponentModel
Public Class frmFlagBatch
    ''' <summary>
    ''' Becomes True as soon as any flag is added in cmdAddFlags_Click, and is cleared only after a
    ''' successful write. It decides whether cmdSave_Click writes anything and whether closing asks
    ''' before discarding changes.
    ''' </summary>
    Private NeedToSave As Boolean = False

    Private Sub frmFlagBatch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddDpiHandler(Me, "frmFlagBatch_Resize", "DpiChangedAfterParent", PanSourcePicker)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        ' The flag list is filled before the picker is set up, so the combo already has entries
        ' when DisplayData next reads the selection.
        FlagFill()
        frmFlagBatch_Resize(Nothing, Nothing)
        PanSourcePicker.SelectedRecordType = CurrentEntryType
        PanSourcePicker.ResizeTrigger()
    End Sub

    Private Sub SetColours()
        BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
        PanSourcePicker.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            cmdHelp_Click(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Fills the combo from three sources in turn: the tree's own flags, then census flags, then
    ''' custom flag settings. A later entry is skipped when an item with the same FlagTag is already
    ''' listed, even if its name differs. If GL or GL.Flags is Nothing, the combo stays empty and
    ''' neither of the later sources is added.
    ''' </summary>
    Private Sub FlagFill()
        cmbFlag.Items.Clear()
        cmbFlag.Text = ""
        If GL Is Nothing OrElse GL.Flags Is Nothing Then
            Return
        Else

            For Each L In GL.Flags
                cmbFlag.Items.Add(L)
            Next

            ' Add in any from the census flags - these only need to be here if they wern't found in the GL.Flags
            For Each cf In Opt.CensusFlags
                Dim Found As Boolean = False
                ' Every combo item is a strucFlags, so the cast cannot fail. This is a linear scan
                ' of everything added so far.
                For Each obj In cmbFlag.Items
                    Dim s = CType(obj, clsGEDCOMTree.strucFlags)
                    If s.FlagTag = cf.FlagTag Then
                        Found = True
                        Exit For
                    End If
                Next
                If Not Found Then
                    Dim G As clsGEDCOMTree.strucFlags
                    G.Flagname = cf.FlagName
                    G.FlagTag = cf.FlagTag
                    cmbFlag.Items.Add(G)
                End If
            Next

            ' Add in custom types
            For Each Typename As String In {"02", "05", "06", "03", "04"}
                Dim CT As clsGEDCOMTree.strucFlags
                CT.Flagname = Opt.GetStringValue("FlagName", Typename)
                CT.FlagTag = Opt.GetStringValue("FlagTag", Typename)
                If CT.FlagTag.Trim() <> "" Then
                    Dim Found As Boolean = False
                    For Each obj In cmbFlag.Items
                        Dim s = CType(obj, clsGEDCOMTree.strucFlags)
                        If s.FlagTag = CT.FlagTag Then
                            Found = True
                            Exit For
                        End If
                    Next
                    If Not Found Then
                        cmbFlag.Items.Add(CT)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Counts the picker's individuals with and without the selected tag. For example, 10
    ''' individuals of whom 7 already carry the flag give 7 with and 3 without, so Add is enabled.
    ''' With no flag selected, the with and without labels keep their previous values and Add is
    ''' disabled.
    ''' </summary>
    Private Sub DisplayData() Handles PanSourcePicker.Updated
        Dim L = PanSourcePicker.GetSourceindividuals
        lblTotalIndividuals.Text = CStr(L.Count)

        If cmbFlag.SelectedItem IsNot Nothing Then
            Dim SelectedFlag = CType(cmbFlag.SelectedItem, clsGEDCOMTree.strucFlags)
            Dim LWith As Long = 0
            Dim LWithout As Long = 0

            For Each idx In L
                Dim TempFlag = SelectedFlag.FlagTag
                If GL.IndividualHasFlag(idx, TempFlag) Then
                    LWith = LWith + 1
                Else
                    LWithout = LWithout + 1
                End If
            Next

            lblWithFlag.Text = CStr(LWith)
            lblWithoutFlag.Text = CStr(LWithout)
            ' Adding is only offered when someone still lacks the flag. If all 10 are flagged,
            ' without is 0 and the button turns off.
            cmdAddFlags.Enabled = LWithout > 0
        Else
            cmdAddFlags.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writes only when changes are pending. If WriteFile fails, NeedToSave stays True, so the
    ''' Close below triggers the unsaved-changes prompt in the Closing handler.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        If Me.NeedToSave Then

            If GL.WriteFile(CurrentGEDCOMFilePath, Me) Then

                ' The log is given its entry type and file path before being saved, then cleared
                ' so its entries are not carried into later work.
                ResetNewRecordsToAdd()
                ASLog.SetMainLogInfo(CurrentEntryType, CurrentGEDCOMFilePath)
                ASLog.SaveToXML()
                ASLog.Clear()
                ASMessageBox("The flag changes have been saved to your file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                ' Cleared before Close so the Closing handler does not ask about changes that were
                ' just written.
                Me.NeedToSave = False
            End If
        End If
        Me.Close()
    End Sub

    Private Sub cmbFlag_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFlag.SelectedIndexChanged
        DisplayData()
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp("110", HelpNavigator.Topic, True)
    End Sub

    ''' <summary>
    ''' Adds the flag in memory to each picked individual who lacks it, with one log sub-entry per
    ''' addition. Individuals who already have the flag are untouched, so clicking again adds
    ''' nothing.
    ''' </summary>
    Private Sub cmdAddFlags_Click(sender As Object, e As EventArgs) Handles cmdAddFlags.Click
        Dim L = PanSourcePicker.GetSourceindividuals
        If cmbFlag.SelectedItem IsNot Nothing Then
            Dim SelectedFlag = CType(cmbFlag.SelectedItem, clsGEDCOMTree.strucFlags)
            For Each idx In L
                Dim TempFlag = SelectedFlag.FlagTag
                If Not GL.IndividualHasFlag(idx, TempFlag) Then
                    GL.FlagAddToIndividual(idx, TempFlag, SelectedFlag.Flagname)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, CStr(idx), clsLog.EntryTypesEnum.asFlag, SelectedFlag.Flagname)
                    Me.NeedToSave = True
                    cmdSave.Enabled = True
                End If
            Next
        End If
        ' Refreshes the counts; after adding, without drops to 0 and the button disables itself.
        DisplayData()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' With unsaved changes, OK reloads the file so the in-memory additions are discarded, while
    ''' Cancel keeps the form open. The default button is Cancel.
    ''' </summary>
    Private Sub frmFlagBatch_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        If Me.NeedToSave Then
            Dim YesNo As DialogResult = ASMessageBox("Are you sure you want to close this screen without saving the flag changes to your file?" & vbCrLf & vbCrLf &
                                                "If you close this screen without saving then your file will be reloaded first.",
                                                "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2, Nothing)
            If YesNo = DialogResult.OK Then
                frmMain.ReloadFollowingFileChange(False)
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmFlagBatch_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        MoveFormToCentre(Me, frmMain)

    End Sub

    Private Sub frmFlagBatch_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetControlSizeToRight(PanSourcePicker, 8)
    End Sub
End Class
