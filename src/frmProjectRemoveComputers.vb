''' <summary>
''' A dialog that deletes stored project references for other computers, this computer or all
''' computers, and clears a remembered image-copy setting. On load it applies colours, font and
''' icon, fills the list from the option store's other-computer names, then SetupScreen returns
''' every control to an unchosen state. Each delete reloads the list and reruns SetupScreen so the
''' controls follow the store. The radio handlers decide when the list and the Delete button can be
''' used, and Delete stays disabled until a choice is made.
''' </summary>
Public Class frmProjectRemoveComputers

#Region "Class Variables"
    Dim projectfolder As String = AncestralSourcesGlobals.Opt.GetStringValue("FH Root Value", "00").Trim
#End Region

#Region "Form Structures"
    ''' <summary>
    ''' ToString returns only Text, so a list control shows that field while GedcomPath is carried
    ''' with the item.
    ''' </summary>
    Private Structure strucProjectList
        Dim Text As String
        Dim GedcomPath As String
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Structure
#End Region

    Private Sub frmProjectRemoveComputers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        DisplayComputerList()
        SetupScreen()
    End Sub
    ''' <summary>
    ''' Clears all three radio choices and disables the list and Delete, so every action needs a
    ''' fresh choice; Reset also starts disabled until the checkbox is ticked.
    ''' </summary>
    Private Sub SetupScreen()
        lstComputers.Enabled = False
        ' Other computers can only be chosen when at least one name was loaded.
        If lstComputers.Items.Count = 0 Then
            radOtherComputers.Enabled = False
        Else
            radOtherComputers.Enabled = True
        End If
        radAllComputers.Checked = False
        radThisComputer.Checked = False
        radOtherComputers.Checked = False
        cmdDelete.Enabled = False
        ' A stored value of 0 means no image-copy setting is remembered, so the checkbox is hidden
        ' and the label saying there is nothing to set is shown.
        If AncestralSourcesGlobals.Opt.GetIntegerValue("ImageCopyRememberProjectSetting", "00") = 0 Then
            chkShowCopyImage.Checked = False
            chkShowCopyImage.Visible = False
            lblNoSettingsToSet.Visible = True
            cmdReset.Enabled = False
        Else
            chkShowCopyImage.Checked = False
            chkShowCopyImage.Visible = True
            lblNoSettingsToSet.Visible = False
            cmdReset.Enabled = False
        End If

    End Sub
    Private Sub SetColours()
        '' Main form colour
        Me.BackColor = ColourSchemeCurrent.ColourForm
        ''Panels
        grp1.BackColor = ColourSchemeCurrent.ColourPanel
        Grp2.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub DisplayComputerList()
        lstComputers.Items.Clear()
        For Each element As String In AncestralSourcesGlobals.Opt.OtherComputerNames
            lstComputers.Items.Add(element)
        Next
    End Sub
    Private Sub lstComputers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstComputers.SelectedIndexChanged
        ' Delete needs at least one selected name.
        If lstComputers.SelectedItems.Count = 0 Then
            cmdDelete.Enabled = False
        Else
            cmdDelete.Enabled = True
        End If
    End Sub
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If radOtherComputers.Checked = True Then
            ' Each selected name is deleted from the store; the list itself is rebuilt only after
            ' the loop, so the collection being iterated is not changed during it.
            For Each selecteditem As String In lstComputers.SelectedItems
                AncestralSourcesGlobals.Opt.DeleteComputerProjectReference(selecteditem)
            Next
        ElseIf radAllComputers.Checked = True Then
            AncestralSourcesGlobals.Opt.DeleteAllComputerProjectReference()
            radAllComputers.Enabled = False
            radOtherComputers.Enabled = False
            radThisComputer.Enabled = False
        ElseIf radThisComputer.Checked = True Then
            AncestralSourcesGlobals.Opt.DeleteCurrentComputerProjectReference()
            radThisComputer.Enabled = False
        End If
        ' Reloading first lets SetupScreen enable Other computers from the new list count.
        DisplayComputerList()
        SetupScreen()
        ' Example: with this computer's reference deleted and no other names left, nothing remains
        ' to delete, so All computers is disabled too.
        If radThisComputer.Enabled = False And radOtherComputers.Enabled = False Then
            radAllComputers.Enabled = False
        End If
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ShowHelp("230", HelpNavigator.Topic, True)
    End Sub
    ''' <summary>
    ''' F1 runs the same help handler as the Help button.
    ''' </summary>
    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            cmdHelp_Click(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Names can be selected only while Other computers is chosen.
    ''' </summary>
    Private Sub radOtherComputers_CheckedChanged(sender As Object, e As EventArgs) Handles radOtherComputers.CheckedChanged
        lstComputers.Enabled = radOtherComputers.Checked
    End Sub

    Private Sub radThisComputer_CheckedChanged(sender As Object, e As EventArgs) Handles radThisComputer.CheckedChanged
        If radThisComputer.Checked = True Then
            cmdDelete.Enabled = True
        End If
    End Sub

    Private Sub radAllComputers_CheckedChanged(sender As Object, e As EventArgs) Handles radAllComputers.CheckedChanged
        If radAllComputers.Checked = True Then
            cmdDelete.Enabled = True
        End If
    End Sub

    Private Sub chkShowCopyImage_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowCopyImage.CheckedChanged
        If chkShowCopyImage.Checked = True Then
            cmdReset.Enabled = True
        Else
            cmdReset.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writing 0 clears the remembered setting, and SetupScreen then hides the checkbox and shows
    ''' the label.
    ''' </summary>
    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        If chkShowCopyImage.Checked = True Then
            AncestralSourcesGlobals.Opt.SetIntegerValue("ImageCopyRememberProjectSetting", 0, "00", False, True)
            SetupScreen()
        End If
    End Sub

    ''' <summary>
    ''' Centring runs on Shown, after the form has its final size.
    ''' </summary>
    Private Sub frmProjectRemoveComputers_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MoveFormToCentre(Me, frmMain)
    End Sub
End Class
