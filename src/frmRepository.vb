''' <summary>
''' Lets the user attach a repository to a source by picking an existing one from a filtered list,
''' entering details for a new one, or choosing none. The caller passes the source ID through the
''' ShowDialog overload. Load restores the saved checkbox options and pre-fills the form from the
''' shared RepositoryToAdd. On OK the choice is written back into RepositoryToAdd. The filter box
''' and both checkboxes rebuild the list through DisplayRepositories, while the radio handler
''' records the active mode in CurrentRad and enables OK only when that mode has enough input.
''' </summary>
Public Class frmRepository

    ''' <summary>
    ''' Active mode as set by the radio handler: 0 existing, 1 new, 2 none, and -1 until the first
    ''' radio event.
    ''' </summary>
    Private CurrentRad As Int32 = -1
    Private _SourceID As Int64 = -1
    ''' <summary>
    ''' True only while Load runs, so that restoring chkRepoContains from options does not trigger a
    ''' list rebuild.
    ''' </summary>
    Private InLoadForm As Boolean = False

    Public Overloads Function ShowDialog(SourceID As Int64) As DialogResult

        ' The list is filled before the base ShowDialog raises Load, so DisplayCurrentRepository
        ' can find a preselected ID in it. _SourceID must be set here for cmdOK_Click to copy it.
        DisplayRepositories()
        _SourceID = SourceID
        Return MyBase.ShowDialog()

    End Function

    Private Sub SetColours()

        BackColor = ColourSchemeCurrent.ColourForm

        PanExisting.BackColor = ColourSchemeCurrent.ColourPanel
        panExistingSubPanel.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    Private Sub DisplayRepositories()

        Dim RepoID As Int64
        Dim RepoName As String
        Dim ShowIt As Boolean
        ' An empty filter matches every name, because StartsWith and Contains both return True for
        ' an empty string.
        Dim Filter As String = txtFilter.Text.Trim.ToLower

        ddlRepos.Items.Clear()

        For Each RepoID In GL.repositories.Keys

            ShowIt = True
            RepoName = GL.GetRepositoryName(RepoID)
            If chkBookmark.Checked = True Then
                ' Repository bookmarks are stored as "R" plus the ID, so repository 42 is checked
                ' as "R42".
                If GL.bookmarks.Contains("R" & RepoID.ToString) = False Then ShowIt = False
            End If

            If chkRepoContains.Checked = True Then
                If RepoName.ToLower.Contains(Filter) = False Then ShowIt = False
            Else
                If RepoName.ToLower.StartsWith(Filter) = False Then ShowIt = False
            End If

            If ShowIt = True Then
                Dim newListItem As New strucListbox
                newListItem.Data = RepoName
                newListItem.Value = RepoID
                ddlRepos.Items.Add(newListItem)
            End If
        Next

        ' The first match is auto-selected only when something has been typed, so an empty filter
        ' leaves no selection.
        If Filter.Length > 0 And ddlRepos.Items.Count > 0 Then ddlRepos.SelectedIndex = 0

    End Sub

    Private Sub DisplayCurrentRepository()

        Dim Index As Int64

        ' Chooses the starting mode from RepositoryToAdd: a non-negative ID means an existing
        ' repository, a non-blank name means a new one, otherwise none.
        If RepositoryToAdd.RepositoryID > -1 Then

            Index = ComboBoxFindID(ddlRepos, RepositoryToAdd.RepositoryID)
            ' The ID is absent when it is not in the current list, for example when Load has
            ' already restored the bookmark filter and rebuilt the list without that repository.
            ' RepositoryToAdd is then cleared and the mode falls back to none.
            If Index = -1 Then
                RepositoryToAdd.Clear()
                RadNoRepos.Checked = True
            Else
                ddlRepos.SelectedIndex = CInt(Index)
                RadExisting.Checked = True
            End If
            ' Runs after any selection and radio events raised above have enabled OK, so the
            ' button ends up disabled here.
            cmdOK.Enabled = False

        ElseIf RepositoryToAdd.Name.Trim.Length > 0 Then

            With RepositoryToAdd

                txtName.Text = .Name
                txtAddress.Text = .Address
                txtEmail.Text = .Email
                txtWebsite.Text = .Website
                txtTelephone.Text = .Telephone
                txtNote.Text = .Note
                txtCustomID.Text = .CustomID

            End With

            RadNew.Checked = True

        Else

            RadNoRepos.Checked = True
            cmdOK.Enabled = False

        End If

    End Sub

    Private Sub RadExistingOrNewOrNone_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadNew.CheckedChanged, RadNoRepos.CheckedChanged, RadExisting.CheckedChanged

        ' CheckedChanged fires for both the radio losing its check and the one gaining it. The
        ' CurrentRad test skips repeat work for existing and none, while new is re-evaluated on
        ' every call.
        If RadExisting.Checked = True And CurrentRad <> 0 Then

            CurrentRad = 0

            PanNewSubPanel.Enabled = False

            If ddlRepos.SelectedIndex > -1 Then
                cmdOK.Enabled = True
            Else
                cmdOK.Enabled = False
            End If

        ElseIf RadNew.Checked = True Then

            CurrentRad = 1

            PanNewSubPanel.Enabled = True

            If txtName.Text.Trim.Length > 0 Then
                cmdOK.Enabled = True
            Else
                cmdOK.Enabled = False
            End If

        ElseIf RadNoRepos.Checked = True And CurrentRad <> 2 Then

            CurrentRad = 2

            PanNewSubPanel.Enabled = False
            cmdOK.Enabled = True

        End If

    End Sub

    Private Sub ddlRepos_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ddlRepos.SelectedIndexChanged

        If ddlRepos.SelectedIndex > -1 Then
            ' Choosing from the list switches to existing mode, which also runs the radio handler.
            If RadExisting.Checked = False Then RadExisting.Checked = True
            cmdOK.Enabled = True
        End If

    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As System.EventArgs) Handles txtName.TextChanged

        ' The name only gates OK in new mode. The other modes manage the button in the radio
        ' handler.
        If RadNew.Checked = True Then
            If txtName.Text.Trim.Length > 0 Then
                cmdOK.Enabled = True
            Else
                cmdOK.Enabled = False
            End If
        End If

    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click

        Me.Close()

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click

        If RadExisting.Checked = True Then

            If ddlRepos.SelectedIndex = -1 Then
                ASMessageBox("You must choose an existing repository or enter the details of a new one.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
                cmdOK.Enabled = False
                Exit Sub
            End If
            RepositoryToAdd.Clear()
            ' Value holds the repository ID stored by DisplayRepositories.
            RepositoryToAdd.RepositoryID = CType(ddlRepos.SelectedItem, strucListbox).Value
            RepositoryToAdd.SourceID = _SourceID

        ElseIf RadNew.Checked = True Then

            If txtName.Text.Trim.Length = 0 Then
                ASMessageBox("You must enter at least a name for the repository.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
                cmdOK.Enabled = False
                Exit Sub
            End If

            RepositoryToAdd.Clear()

            With RepositoryToAdd

                .Name = txtName.Text.Trim
                .Address = txtAddress.Text.Trim
                .Email = txtEmail.Text.Trim
                .Website = txtWebsite.Text.Trim
                .Telephone = txtTelephone.Text.Trim
                .Note = txtNote.Text.Trim
                .CustomID = txtCustomID.Text.Trim
                ' -1 marks a repository still to be created, which matches the > -1 test in
                ' DisplayCurrentRepository.
                .RepositoryID = -1
                .SourceID = _SourceID

            End With

        Else

            ' Choosing none leaves RepositoryToAdd cleared, with no source ID attached.
            RepositoryToAdd.Clear()

        End If

        ' The bookmark preference is saved only when its checkbox was shown, so a hidden,
        ' unchecked box does not overwrite the stored value.
        If chkBookmark.Visible = True Then Opt.SetBooleanValue("RepositoryBookmark", chkBookmark.Checked, "00", True, True)
        Opt.SetBooleanValue("RepositoryContainsChecked", chkRepoContains.Checked, "00", True, True)

        ' Only this path returns OK. Cancel closes with the form's default result.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click

        ShowHelp("210", HelpNavigator.Topic, True)

    End Sub

    Private Sub frmRepository_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        InLoadForm = True

        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        SetColours()
        SetFormFont(Me, ASFont, False)

        SetIcon(Me)

        ' The checkbox appears only when at least one bookmark starts with "R", meaning some
        ' repository is bookmarked.
        chkBookmark.Visible = False
        For Each Bookmark As String In GL.bookmarks
            If Bookmark.StartsWith("R") = True Then
                chkBookmark.Visible = True
                Exit For
            End If
        Next
        ' Setting Checked here fires chkBookmark_CheckedChanged, which rebuilds the list before
        ' DisplayCurrentRepository looks up the preselected ID.
        If chkBookmark.Visible = True Then chkBookmark.Checked = Opt.GetBooleanValue("RepositoryBookmark", "00")
        chkRepoContains.Checked = Opt.GetBooleanValue("RepositoryContainsChecked", "00")

        DisplayCurrentRepository()

        ' New mode puts the cursor in the name box. Other modes start in the filter.
        If RadNew.Checked = True Then txtName.Focus() Else txtFilter.Focus()

        InLoadForm = False

    End Sub

    Private Sub chkBookmark_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkBookmark.CheckedChanged

        DisplayRepositories()
        txtFilter.Focus()

    End Sub

    Private Sub frmRepository_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        txtFilter.Focus()

    End Sub

    Private Sub txtFilter_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFilter.TextChanged

        DisplayRepositories()

    End Sub

    Private Sub chkRepoContains_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRepoContains.CheckedChanged

        ' Skipped during Load, which sets this box from options before the list needs rebuilding.
        If InLoadForm = False Then
            DisplayRepositories()
            txtFilter.Focus()
        End If

    End Sub

    Private Sub RadExisting_MouseUp(sender As Object, e As MouseEventArgs) Handles RadExisting.MouseUp

        txtFilter.Focus()

    End Sub

    Private Sub RadNoRepos_MouseUp(sender As Object, e As MouseEventArgs) Handles RadNoRepos.MouseUp

        txtFilter.Focus()

    End Sub

    Private Sub RadNew_MouseUp(sender As Object, e As MouseEventArgs) Handles RadNew.MouseUp

        txtName.Focus()

    End Sub

    Private Sub frmRepository_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Centring waits for Shown, when the form's final size and owner are both available.
        MoveFormToCentre(Me, Me.Owner)

    End Sub
End Class
