Public Class frmAccentSettings

    Private AllKeys As String = ""            ' The list of all possible accent hold keys, in order to make A to Z 
    Private DataChanged As Boolean = False    ' Usef to track whether the user has made any changes 


#Region "Setup"

    Private Sub frmAccentSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetIcon(Me)
        SetFormFont(Me, ASFont, False)
        lvwAccents.Font = New Font(Me.Font.Name, Me.Font.Size + 2.0F, FontStyle.Regular) ' Change font size for list box
        CreateAllKeysList()
        DisplayAccentList()
        ' Import stays greyed out unless the other program's settings file exists.
        cmdImport.Enabled = Opt.AccentsFileFHExists() ' Greyed out if there are no settings to import
    End Sub


    Private Sub SetColours()
        ' Sets colours
        Me.BackColor = ColourSchemeCurrent.ColourForm
        panEdit.BackColor = ColourSchemeCurrent.ColourPanel
        panButtons.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub CreateAllKeysList()
        ' Create a string with all possible letters in it. 
        ' Combine both cases together, so can search in both cases together
        Dim Letter As Integer
        For Letter = Asc("A") To Asc("Z") ' For all letters of the alphabet
            ' Adding 32 to an upper case code gives its lower case letter, for example 65 "A" plus
            ' 32 is 97 "a", so the list runs "aAbB...zZ".
            AllKeys &= Chr(Letter + 32) & Chr(Letter) ' Lower & upper case letters
        Next Letter
        ' Chr(34) is the double quote, which cannot sit inside a string literal unescaped.
        AllKeys &= "$£!?" & Chr(34) & "'.- ,/" ' And the other key characters
    End Sub

    Private Sub DisplayAccentList()
        Dim lvwItem(0 To 2) As String
        Dim VerticalScrollWidth As Integer
        Dim ListOfAcents As String = ""
        With lvwAccents
            .Items.Clear()
            For Each AddKey As Char In AllKeys ' Go through all possible keys
                ' TryGetValue sets ListOfAcents to Nothing when the key is missing, so an unused
                ' key shows a blank list rather than the previous key's list.
                If Opt.Accents.TryGetValue(AddKey, ListOfAcents) Or Not chkHideUnused.Checked Then
                    ' key has been used or we don't care about whether it has been used
                    lvwItem(0) = IIf(AddKey = " ", "<space>", AddKey) ' handle the space key
                    lvwItem(1) = ListOfAcents 'add key to list
                    .Items.Add(New ListViewItem(lvwItem))
                End If
            Next
            VerticalScrollWidth = SystemInformation.VerticalScrollBarWidth
            lvwAccents.Columns.Item(0).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
            lvwAccents.Columns.Item(1).AutoResize(ColumnHeaderAutoResizeStyle.None)
            ' The scroll bar width is reserved so the second column fills the rest of the list
            ' without a horizontal scroll bar, for example 331 - 17 - 60 = 254.
            lvwAccents.Columns.Item(1).Width = lvwAccents.Width - VerticalScrollWidth - lvwAccents.Columns.Item(0).Width
        End With
    End Sub

#End Region

#Region " List box selection "
    Private Sub chkHideUnused_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideUnused.CheckedChanged
        DisplayAccentList()
    End Sub


    Private Sub lvwAccents_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwAccents.SelectedIndexChanged
        ' The edit panel is only shown for exactly one selected row.
        If lvwAccents.SelectedItems.Count = 1 Then
            lblHoldKey.Text = lvwAccents.SelectedItems(0).Text
            txtAccentList.Text = lvwAccents.SelectedItems(0).SubItems(1).Text
            panEdit.Visible = True
        Else
            panEdit.Visible = False
        End If
    End Sub
#End Region

#Region " Change accent list"
    ''' <summary>
    ''' Clearing the selection raises SelectedIndexChanged, which hides the edit panel.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Same as just not selecting an item from the list box
        lvwAccents.SelectedItems.Clear()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        txtAccentList.Text = txtAccentList.Text.Trim() ' Remove any extra spaces
        ' The text box takes up to 20 characters, but only 9 are accepted after trimming; the
        ' dictionary is left untouched and focus goes back to the box.
        If txtAccentList.Text.Length > 9 Then
            ASMessageBox("Too many characters in the accent list. Maximum 9 allowed", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
            txtAccentList.Focus()
            Exit Sub
        ElseIf txtAccentList.Text = "" Then
            ' Remove the dictionary entry
            If lblHoldKey.Text.Length > 2 Then
                ' The row label reads "<space>" here, which CChar would turn into "<".
                Opt.Accents.Remove(" "c)
            Else
                Opt.Accents.Remove(CChar(lblHoldKey.Text))
            End If
        ElseIf lblHoldKey.Text.Length > 2 Then
            ' Longer label means the "<space>" row, so the real key is a space.
            Opt.Accents.Item(" "c) = txtAccentList.Text
        Else
            Opt.Accents.Item(CChar(lblHoldKey.Text)) = txtAccentList.Text ' amended the dictionary entry
        End If
        ' Marks the edit so that closing asks before discarding it.
        DataChanged = True
        DisplayAccentList()
        panEdit.Visible = False
        Me.cmdSave.Enabled = True
        cmdClose.Text = "Cancel"
    End Sub
#End Region

#Region " Character Map"
    Private Sub cmdCharacterMap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCharacterMap.Click
        ' Runs the windows character map
        Try
            Process.Start(Environment.SystemDirectory & "\charmap.exe")
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Save / Reset"
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Opt.AccentsDictionaryToRegEntryConvert(True) ' Write back to registry if options Save button pressed
        ' Cleared before Close so the Closing handler does not prompt or reload the saved
        ' settings.
        DataChanged = False
        Me.Close()
    End Sub

    Private Sub cmdReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Opt.SetAccentDefaults()
        DisplayAccentList()
        ' The defaults are now in the dictionary, so closing does not prompt or reload the saved
        ' settings.
        DataChanged = False
        panEdit.Visible = False
        Me.cmdSave.Enabled = False
        cmdClose.Text = "Close"
    End Sub

#End Region

#Region " Close / Cancel"
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmAccentSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Always ask in case the user wants to save without pressing the save button
        If DataChanged Then
            ' The default button is Cancel. OK reloads the saved settings, discarding in-memory
            ' edits; Cancel keeps the form open.
            If ASMessageBox("Are you sure you want to close without saving the changes to your accent lists?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2, Nothing) = Windows.Forms.DialogResult.OK Then
                ' User wants to close without saving their changes
                Opt.AccentsRegEntryToDictionaryConvert() ' Revert to registry setting if the user Cancels from the form
            Else
                e.Cancel = True
            End If
        End If
    End Sub

#End Region

#Region " Help / Shortcut Keys "
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ShowHelp("280", HelpNavigator.Topic, True)
    End Sub

    Private Sub Frm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview is on, so F1 reaches the form whichever control has focus.
        If e.KeyCode = Keys.F1 Then cmdHelp_Click(sender, Nothing)
    End Sub

#End Region

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        Dim Result As New frmMessageBoxGeneric.strucMessageBoxGenericResult
        Dim strMessage As String
        Dim dlgmessagebox As frmMessageBoxGeneric
        strMessage = "This will import the accent/diacritics currently configured in Family Historian into Ancestral Sources. " & vbNewLine & vbNewLine
        strMessage &= "Do you want to replace your existing accent settings, or keep the current settings and merge these in?"
        dlgmessagebox = New Global.AncestralSources.frmMessageBoxGeneric()
        ChangeStartUpPositionIfNecessary(dlgmessagebox, Me)
        dlgmessagebox.Owner = Me
        dlgmessagebox.ShowDialog(strMessage, "", 0, "&Cancel", "&Replace", "&Merge", False)
        Result = dlgmessagebox.ReturnResult
        dlgmessagebox.Dispose()
        ' The captions are passed as Cancel, Replace, Merge; buttons 1 and 2 import, and only
        ' button 2 passes True.
        If Result.ButtonPressed = 1 Or Result.ButtonPressed = 2 Then
            If Opt.AccentsFileFHImport(Result.ButtonPressed = 2) Then
                ' Worked
                ASMessageBox("The accent settings have been imported successfully", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                DisplayAccentList()
                ' The import replaces the unsaved state, so closing afterwards does not prompt.
                DataChanged = False
                panEdit.Visible = False
                Me.cmdSave.Enabled = False
                cmdClose.Text = "Close"
            Else
                ' Failed
                ASMessageBox("Error: The accent settings could not be imported", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            End If
        End If
    End Sub

    Private Sub frmAccentSettings_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, My.Forms.frmMain)
    End Sub

End Class
