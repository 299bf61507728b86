''' <summary>
''' Asks whether an image should be copied and, if so, to which folder, then returns the answer
''' through the dialog result and the public FolderPath. ShowDialog sets FolderPath and RootFolder
''' to the current media path and stores the remembered choice. When that choice is 2, Load runs the
''' Yes handler immediately, so the form can close without user input. The button handlers set
''' ThisResult, and FormClosed copies it into DialogResult, so any close path that never sets it
''' returns Cancel.
''' </summary>
Public Class frmImageCopy

    Public FolderPath As String

    Private RootFolder As String

    Private _ImageCopyRememberProjectSetting As Integer


    ''' <summary>
    ''' Cancel is the default, so closing from the title bar, or through a path that never assigns
    ''' this field, reports Cancel to the caller.
    ''' </summary>
    Private ThisResult As DialogResult = DialogResult.Cancel
    Private Sub frmImageCopy_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Me.DialogResult = ThisResult

    End Sub

    Public Shadows Function ShowDialog(CurrentGEDCOMMediaPath As String, ImageCopyRememberProjectSetting As Integer) As DialogResult

        FolderPath = CurrentGEDCOMMediaPath
        RootFolder = CurrentGEDCOMMediaPath
        _ImageCopyRememberProjectSetting = ImageCopyRememberProjectSetting

        Return MyBase.ShowDialog()

    End Function

    Private Sub frmImageCopy_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Set the form up
        Call SetAllControlsVisibleAndRecord(Me)
        Call SetAllControlsInvisibleAgain(Me)
        Call SetColours()
        Call SetFormFont(Me, ASFont, False)
        Call SetIcon(Me)

        ' Entry 0 leaves FolderPath at the media path on Yes. It is picked only when both the
        ' stored destination and the remembered setting are 0; for example, a remembered setting
        ' of 1 still selects entry 1.
        If Opt.GetIntegerValue("ImageCopyToDestination", "00") = 0 And _ImageCopyRememberProjectSetting = 0 Then
            ddlDestination.SelectedIndex = 0
        Else
            ddlDestination.SelectedIndex = 1
        End If

        If _ImageCopyRememberProjectSetting = 2 Then

            cmdYes_Click(Nothing, Nothing)

        End If

    End Sub

    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    Private Sub cmdNo_Click(sender As Object, e As EventArgs) Handles cmdNo.Click

        If chkRememberSetting.Checked = True Then
            ' This form writes these remembered codes: 1 for Yes with entry 0, 2 for Yes with a
            ' chosen folder, and 3 for No.
            Call Opt.SetIntegerValue("ImageCopyRememberProjectSetting", 3, "00", False, True)
        End If

        ' An empty FolderPath tells the caller there is no copy target.
        FolderPath = ""

        ThisResult = DialogResult.No
        Me.Close()

    End Sub

    Private Sub cmdYes_Click(sender As Object, e As EventArgs) Handles cmdYes.Click

        If ddlDestination.SelectedIndex = 1 Then 'Choose destination folder

            If chkRememberSetting.Checked = True Then
                Call Opt.SetIntegerValue("ImageCopyRememberProjectSetting", 2, "00", False, True)
            End If

            FolCopy.Description = "Select the folder to copy the image into"
            FolCopy.ShowNewFolderButton = True

            Dim StartPath As String = GetCopyToImagePath(RootFolder)

            Dim Ans As DialogResult

            Dim FolderChoice As New FrmFolderViewer

            ChangeStartUpPositionIfNecessary(FolderChoice, Me)

            FolderChoice.Owner = Me

            Try
                ' Any exception from the folder viewer is reported and then handled exactly like
                ' the user cancelling.
                Ans = FolderChoice.ShowDialog(RootFolder, StartPath, "Select the folder to copy the image into")
            Catch ex As Exception
                Ans = DialogResult.Cancel
                ASMessageBox("Error selecting root folder: " & ex.Message, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            End Try


            If Ans = DialogResult.Cancel Then

                FolderChoice.Dispose()

                ThisResult = DialogResult.Cancel
                Me.Close()

                Exit Sub

            End If

            ' If the viewer returns something other than Cancel but no folder, the destination is
            ' still saved. ThisResult is never set, so the caller gets Cancel and FolderPath stays
            ' equal to RootFolder.
            If FolderChoice.SelectedFolder = "" Then
                FolderChoice.Dispose()
                Opt.SetIntegerValue("ImageCopyToDestination", ddlDestination.SelectedIndex, "00", True, True)

                Me.Close()

                Exit Sub
            End If

            FolderPath = FolderChoice.SelectedFolder

            FolderChoice.Dispose()

            SaveCopyToImagePath(FolderPath)

        Else

            If chkRememberSetting.Checked = True Then
                Call Opt.SetIntegerValue("ImageCopyRememberProjectSetting", 1, "00", False, True)
            End If

        End If

        ' This is saved on every Yes, so the next Load starts from the destination entry used
        ' last.
        Opt.SetIntegerValue("ImageCopyToDestination", ddlDestination.SelectedIndex, "00", True, True)

        ThisResult = DialogResult.Yes
        Me.Close()

    End Sub

    Private Sub frmImageCopy_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        MoveFormToCentre(Me, ImageForm)

        MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub
End Class
