' Drives the image side panel of the viewer form. It saves a new or existing image link, builds
' thumbnails, fills and filters the existing-image list, and moves between the images held by
' ASImages. Saving works in this order: validate the panel, record the title and rename choices in
' Opt, resolve a destination media folder, tidy the keywords, then hand everything with a freshly
' drawn thumbnail to ASImages. Shared form state ties the handlers together, mainly
' AddingNewImage, CurrentImagePath, CurrentImageIsPasted and InDisplayRoutine. Navigation handlers
' call RememberImageLocation before ASImages moves, so zoom and scroll are stored for the image
' being left.
Imports System.Drawing.Drawing2D

Partial Public Class frmImageViewer
  Inherits Form

''' <summary>
''' One handler serves both save buttons, and sender is compared with cmdSaveAndCloseImage at the
''' end to decide whether the form closes. The validation checks stop at the first failure, so
''' nothing is stored in Opt or ASImages until every check passes.
''' </summary>
Private Sub cmdSaveImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSaveImage.Click, cmdSaveAndCloseImage.Click

  Dim ErrMsg As String
  Dim CurrentSourceType As String = GetEffectiveSourceType()

  If RadNewImage.Checked Then
    ' A pasted image has no source file, so the existence check applies only to a chosen file.
    If CurrentImageIsPasted = False AndAlso FileIO.FileSystem.FileExists(CurrentImagePath) = False Then
      ASMessageBox("The selected file does not exist. Changes not saved.")
      Exit Sub
    ElseIf RadTitleCustom.Checked AndAlso Trim(TxtCustomTitle.Text) = "" Then
      ASMessageBox("You must enter a title for this image")
      TxtCustomTitle.Focus()
      Exit Sub
    ElseIf CurrentImageIsPasted And txtFileName.Visible And txtFileName.Text.Trim() = "" Then
      ASMessageBox("You must enter a file name for this image")
      txtFileName.Focus()
      Exit Sub
    ElseIf CurrentImageIsPasted And txtFileName.Visible And (Not IsValidFileName(txtFileName.Text.Trim())) Then
      ASMessageBox("Your file name includes characters that are not allowed by Windows")
      txtFileName.Focus()
      Exit Sub
    ElseIf CurrentEntryType = "10" AndAlso RadTitleImageTemplate.Checked AndAlso
        SourceEditInformation.DetailsConfirmed = False Then
      cmdEditTemplateItems_Click(Nothing, Nothing)
      If SourceEditInformation.DetailsConfirmed = False Then
        ASMessageBox("You must confirm image template elements before this image can be saved")
        Exit Sub
      Else
        DisplayPreviewTitleLabels()
      End If
    End If

    ' Each choice is written both under the effective source type and under "00". Pasted and file
    ' images use separate option keys.
    If CurrentImageIsPasted Then
      Opt.SetIntegerValue("ImageTitleOptionPaste", CurrentTitleRadSelected, CurrentSourceType, True)
      Opt.SetIntegerValue("ImageTitleOptionPaste", CurrentTitleRadSelected, "00", True)
      Opt.SetIntegerValue("ImageRenamePaste", IIf(ChkRename.Checked, 1, 0), CurrentSourceType, True)
      Opt.SetIntegerValue("ImageRenamePaste", IIf(ChkRename.Checked, 1, 0), "00", True)
      ' An empty path makes the later AddEditNewImage call receive PicOriginal.Image as the
      ' picture to write, instead of Nothing.
      CurrentImagePath = ""

    Else
      Opt.SetIntegerValue("ImageTitleOption", CurrentTitleRadSelected, CurrentSourceType, True)
      Opt.SetBooleanValue("ImageRenameSet", True, CurrentSourceType, True)
      Opt.SetBooleanValue("ImageRename", ChkRename.Checked, CurrentSourceType, True)
      Opt.SetIntegerValue("ImageTitleOption", CurrentTitleRadSelected, "00", True)
      Opt.SetBooleanValue("ImageRename", ChkRename.Checked, "00", True)
    End If

    Dim PreferredNewMediaPath As String = ""

    ' A destination folder is resolved only for a project with a media parent path, and only when
    ' the image is pasted or lies outside project media. Setting 0 or 2 asks through frmImageCopy,
    ' starting at the project's Media subfolder. Setting 1 uses that subfolder without asking. Any
    ' other value leaves PreferredNewMediaPath empty.
    If CurrentIsProject And CurrentGEDCOMMediaParentPath <> "" Then
      If CurrentImageIsPasted OrElse FileIsInProjectMedia(CurrentImagePath) = False Then
        Dim ImageCopyRememberProjectSetting As Integer =
          Opt.GetIntegerValue("ImageCopyRememberProjectSetting", "00")

        If ImageCopyRememberProjectSetting = 0 Or ImageCopyRememberProjectSetting = 2 Then
          Dim FrmIC As New frmImageCopy()
          ChangeStartUpPositionIfNecessary(FrmIC, ImageForm)
          ImageViewerOnTopCheckBefore()
          ' FolderPath is read before the dialog is disposed, and a Cancel result abandons the
          ' whole save.
          Dim DialogResult As DialogResult =
            FrmIC.ShowDialog(CurrentGEDCOMMediaParentPath & "\Media", ImageCopyRememberProjectSetting)
          PreferredNewMediaPath = FrmIC.FolderPath
          FrmIC.Dispose()
          ImageViewerOnTopCheckAfter()

          If DialogResult = DialogResult.Cancel Then
            ASMessageBox("Cancel was selected: Image details were not saved")
            Exit Sub
          End If

        ElseIf ImageCopyRememberProjectSetting = 1 Then
          PreferredNewMediaPath = CurrentGEDCOMMediaParentPath & "\Media"
        End If
      End If
    End If

    ' A pasted image that still has no folder needs one picked by the user. The open-file dialog
    ' acts as a folder picker: file-existence and name checks are off, and the dummy name "Folder
    ' Selection" is preset, so OK returns the browsed folder plus that name.
    If CurrentImageIsPasted And (PreferredNewMediaPath = "") Then
      GetImagePath()

      With OpenFileDialog1
        .InitialDirectory = CStr(39)
        .FileName = ""
        .Filter = ""
        .FilterIndex = 0
        .ValidateNames = False
        .CheckFileExists = False
        .CheckPathExists = True
        .FileName = "Folder Selection"

        If .ShowDialog() = DialogResult.OK Then
          PreferredNewMediaPath = .FileName

          ' Stripping the dummy name leaves the folder with its trailing separator, so
          ' "D:\Media\Folder Selection" becomes "D:\Media\".
          If PreferredNewMediaPath.EndsWith("Folder Selection") Then
            PreferredNewMediaPath = PreferredNewMediaPath.Substring(0,
                                                                    PreferredNewMediaPath.Length -
                                                                    Len("Folder Selection"))
          End If

          If IO.Directory.Exists(PreferredNewMediaPath) Then
          Else
            ASMessageBox("Selected folder does not exist: Image details were not saved")
            Exit Sub
          End If
        Else
          ASMessageBox("Cancel was selected: Image details were not saved")
          Exit Sub
        End If
      End With
    End If

    ' Normalising first means the keywords passed to ASImages and those stored as the
    ' ImageKeywords default are the same text.
    NormaliseImageKeywordText()

    ' Custom title text is passed only for title option 4, and additional information only for
    ' option 3. An empty return string means success; any other text is shown as the error and the
    ' panel stays as it is.
    ErrMsg = ASImages.AddEditNewImage(AddingNewImage, CurrentImagePath, GetThumbnailFromCurrentImage(),
                                      ChkRename.Checked, CurrentTitleRadSelected, PreferredNewMediaPath,
                                      txtKeywords.Text, IIf(CurrentTitleRadSelected = 4, TxtCustomTitle.Text, ""),
                                      IIf(CurrentTitleRadSelected = 3, TxtAdditionalInformation.Text, ""),
                                      IIf(CurrentImagePath = "", PicOriginal.Image, Nothing), txtFileName.Text.Trim())

    If ErrMsg = "" Then
      Opt.SetStringValue("ImageKeywords", txtKeywords.Text, CurrentSourceType, True)
      EditedDetails = False
      DisplayThumbnailViewer()
      frmMain.DisplayImages()
      cmdAddImage.Enabled = True
      HideInformationPanel()
      FitReapply()
      If sender Is cmdSaveAndCloseImage Then Close()

    Else
      ASMessageBox(ErrMsg)
    End If

  Else
    'Editing/creating an existing image

    Dim SelectedImage = CType(lstImages.SelectedItem, strucListbox)
    ' For an existing image, only the selected list entry's object key and a new thumbnail are
    ' passed. Only this branch resets AddingNewImage.
    ErrMsg = ASImages.AddEditExistingImage(AddingNewImage, SelectedImage.Value, GetThumbnailFromCurrentImage())

    If ErrMsg = "" Then
      EditedDetails = False
      DisplayThumbnailViewer()
      frmMain.DisplayImages()
      AddingNewImage = False
      cmdAddImage.Enabled = True
      HideInformationPanel()
      FitReapply()
      If sender Is cmdSaveAndCloseImage Then Close()

    Else
      ASMessageBox(ErrMsg)
    End If
  End If
End Sub

''' <summary>
''' Re-runs whichever fit command was last used, so the redisplayed image keeps the same fit. Both
''' cases go through CmdFitToScreen_Click, and the sender passed tells whole-screen fit from width
''' fit. Nothing happens when no image is shown or neither flag is set.
''' </summary>
Private Sub FitReapply()

  If ImageDisplayed = True Then
    If FitToScreenWasClicked = True Then
      CmdFitToScreen_Click(CmdFitToScreen, Nothing)
    ElseIf FitToWidthWasClicked = True Then
      CmdFitToScreen_Click(CmdFitToPictureWidth, Nothing)
    End If
  End If
End Sub

''' <summary>
''' Splits on commas and trims each entry. Empty entries and case-insensitive duplicates are
''' dropped, keeping the first spelling and the original order, and the result is rejoined with ",
''' ". Example: "Farm, farm,,House " becomes "Farm, House".
''' </summary>
Private Sub NormaliseImageKeywordText()
  'Remove duplicates and correct format
  Dim KeywordsList As New List(Of String)
  Dim FoundDup As Boolean

  For Each key As String In txtKeywords.Text.Split(",")

    If key.Trim() <> "" And key.Trim() <> "," Then
      FoundDup = False

      For Each KeywordListItem As String In KeywordsList

        If KeywordListItem.Equals(key.Trim(), StringComparison.OrdinalIgnoreCase) Then
          FoundDup = True
          Exit For
        End If
      Next KeywordListItem

      If FoundDup = False Then KeywordsList.Add(key.Trim())
    End If
  Next key

  txtKeywords.Text = ""

  For Each KeywordListItem In KeywordsList

    If txtKeywords.Text.Length > 0 Then txtKeywords.Text &= ", "
    txtKeywords.Text &= KeywordListItem
  Next KeywordListItem
End Sub

''' <summary>
''' Requires PicOriginal.Image to be set. The longer side is scaled to ThumbnailWidth for landscape,
''' or to ThumbnailHeight for portrait and square images, keeping the aspect ratio. Example:
''' 1200x800 with ThumbnailWidth 150 gives 150x100. The new bitmap goes to the caller.
''' </summary>
Private Function GetThumbnailFromCurrentImage() As Image
  Dim ThumbWidth As Integer
  Dim ThumbHeight As Integer

  If PicOriginal.Image.Width > PicOriginal.Image.Height Then
    ThumbWidth = ThumbnailWidth
    ' The division yields a Double, which VB rounds when it is assigned to the Integer.
    ThumbHeight = PicOriginal.Image.Height * ThumbWidth / PicOriginal.Image.Width
  Else
    ThumbHeight = ThumbnailHeight
    ThumbWidth = PicOriginal.Image.Width * ThumbHeight / PicOriginal.Image.Height
  End If
  'Set the High Quality Displays
  Dim NewThumb As New Bitmap(ThumbWidth, ThumbHeight)
  Dim g As Graphics = Graphics.FromImage(NewThumb)
  ' The whole source image is drawn into the thumbnail rectangle with high-quality interpolation.
  ' The Graphics object is disposed, but the bitmap is not.
  g.InterpolationMode = InterpolationMode.High
  g.DrawImage(PicOriginal.Image, New Rectangle(0, 0, ThumbWidth, ThumbHeight), 0, 0,
                PicOriginal.Image.Width, PicOriginal.Image.Height, GraphicsUnit.Pixel)
  g.Dispose()

  Return NewThumb
End Function

''' <summary>
''' Stores the zoom and scroll of the image being left before ASImages advances, then redraws the
''' viewer.
''' </summary>
Private Sub cmdNextImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNextImage.Click
  RememberImageLocation()
  ASImages.RightButClicked()
  DisplayThumbnailViewer()
End Sub

''' <summary>
''' Mirrors cmdNextImage_Click, but moves backwards.
''' </summary>
Private Sub cmdPrevImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrevImage.Click
  RememberImageLocation()
  ASImages.LeftButClicked()
  DisplayThumbnailViewer()
End Sub

''' <summary>
''' Switches between the file-choice panel and the existing-image list. The list is filled only when
''' it is shown while empty. In both modes the selection is cleared, and save stays disabled until a
''' new choice is made. Unlink is enabled only when editing, not when adding. Other code calls this
''' directly with Nothing arguments when the radio button already has the wanted state, because
''' CheckedChanged would not fire.
''' </summary>
Private Sub RadNewImage_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
  Handles RadNewImage.CheckedChanged
  If RadNewImage.Checked Then
    PanChooseExistingImage.Visible = False
    PanExistingImageDetails.Visible = False
    PanChooseFile.Visible = True
  Else
    PanChooseExistingImage.Visible = True
    PanExistingImageDetails.Visible = True
    PanChooseFile.Visible = False
    PanTitle.Visible = False
    If lstImages.Items.Count = 0 Then DisplayExistingImageList()
  End If
  PanExistingImageDetails.Enabled = False
  PanTitle.Enabled = False
  ' This raises SelectedIndexChanged, which ignores index -1.
  lstImages.SelectedIndex = -1
  cmdSaveImage.Enabled = False
  cmdSaveAndCloseImage.Enabled = False
  If AddingNewImage = True Then
    cmdUnlink.Enabled = False
  Else
    cmdUnlink.Enabled = True
  End If
End Sub

''' <summary>
''' Rebuilds the list from every object in GL.Objects and shortens each path to its last two
''' segments. Example: "C:\A\B\c.jpg" has its last backslash before "c.jpg" and the one before that
''' ahead of "B", so it becomes "...\B\c.jpg". Paths without two such backslashes are left whole.
''' </summary>
Private Sub DisplayExistingImageList()
  Dim ListItem As strucListbox
  Dim SourceImagePath As String = ""
  Dim SourceImageTitle As String = ""
  Dim SourceImageValue As String = ""

  lstImages.Items.Clear()
  ' Sorting is off while items are added and switched on once at the end.
  lstImages.Sorted = False

  For Each ObjectKey As Long In GL.Objects.Keys
    GL.GetObjectBasicInformation(ObjectKey, SourceImagePath, SourceImageTitle, SourceImageValue)
    Dim intslashPositionreverse As Integer = InStrRev(SourceImagePath, "\")

    If intslashPositionreverse > 1 Then
      intslashPositionreverse = InStrRev(SourceImagePath, "\", intslashPositionreverse - 1)

      If intslashPositionreverse > 1 Then
        SourceImagePath = "..." & Strings.Right(SourceImagePath, Len(SourceImagePath) - intslashPositionreverse)
      End If
    End If

    Dim ImageOK As Boolean = True

    ' When related images are wanted and the source type has SourceFilter entries, an image is
    ' kept only if its title or shortened path contains a match, case-insensitively. A match is
    ' the value of any TEXT entry, or the entry type's auto-text keyword. With no filter entries
    ' every image passes.
    If chkShowRelatedImages.Checked Then
      Dim CurrentSourceType As String = GetEffectiveSourceType()
      Dim SourceFilterList As List(Of clsOptions.strucSplitStringTypeAndValue) =
          Opt.GetSplitStringTypeAndValue("SourceFilter", CurrentSourceType)
      If SourceFilterList.Count > 0 Then
        ImageOK = False

        For Each KeyValue In SourceFilterList

          Select Case KeyValue.type
            Case "TEXT"

              If InStr(SourceImageTitle.ToUpper(), KeyValue.value.ToUpper()) > 0 OrElse
                InStr(SourceImagePath.ToUpper(), KeyValue.value.ToUpper()) > 0 Then
                ImageOK = True
              End If
          End Select
        Next KeyValue
        SourceFilterList.Clear()

        Dim AutoTextKeyword As String = AutoTextFunctions.GetSourceTypeKeywordValue(CurrentEntryType, False).ToUpper()

        If InStr(SourceImageTitle.ToUpper(), AutoTextKeyword) > 0 OrElse
          InStr(SourceImagePath.ToUpper(), AutoTextKeyword) > 0 Then
          ImageOK = True
        End If
      End If

      SourceFilterList = Nothing
    End If

    If ImageOK = True Then

      If RadShowImageFilenames.Checked Then
        ListItem.Data = SourceImagePath
      Else
        ListItem.Data = SourceImageTitle
      End If
      ListItem.Value = ObjectKey

      ' The text filter checks the displayed text (file name or title) case-insensitively, and
      ' only when its checkbox is ticked.
      If chkExistingFilter.Checked = False Or
        (chkExistingFilter.Checked And ListItem.Data.ToLower().Contains(txtFilter.Text.ToLower())) Then
        lstImages.Items.Add(ListItem)
      End If
    End If
  Next ObjectKey

  lstImages.Sorted = True
End Sub

Private Sub RadShowImageTitles_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
  Handles RadShowImageTitles.CheckedChanged
  DisplayExistingImageList()
End Sub

Private Sub chkShowRelatedImages_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
  Handles chkShowRelatedImages.CheckedChanged
  DisplayExistingImageList()
End Sub

''' <summary>
''' Repeated events at the same mouse location are skipped. The hovered item's full text becomes the
''' tooltip only when it is wider than the control's client area; otherwise the tooltip is cleared.
''' A sender that is not a ListBox uses its own Text, and index 1 only lets it through the check.
''' </summary>
Private Sub lstImages_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstImages.MouseMove

  If PrevMousePosition <> e.Location Then
    Dim HoverPoint As New Point(e.X, e.Y)
    Dim HoverIndex As Integer

    If TypeOf sender Is ListBox Then
      HoverIndex = sender.IndexFromPoint(HoverPoint)
    Else
      HoverIndex = 1
    End If
    '-1 if not on an item

    If HoverIndex > -1 Then
      Dim HoverText As String

      If TypeOf sender Is ListBox Then
        HoverText = sender.Items(HoverIndex).ToString()
      Else
        HoverText = sender.text
      End If

      Dim g As Graphics = sender.CreateGraphics()

      If g.MeasureString(HoverText, sender.Font).Width > sender.ClientRectangle.Width Then
        aToolTip.SetToolTip(sender, HoverText)
      Else
        aToolTip.SetToolTip(sender, "")
      End If

      g.Dispose()
    End If

    PrevMousePosition = e.Location
  End If
End Sub

''' <summary>
''' Loads the chosen image's details and picture. Edits are flagged and save is enabled only for
''' selections made by the user, not for those made by DisplayImageInformation while
''' InDisplayRoutine is set.
''' </summary>
Private Sub lstImages_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
  Handles lstImages.SelectedIndexChanged

  If lstImages.SelectedIndex > -1 Then
    Dim SelectedImage = CType(lstImages.SelectedItem, strucListbox)
    DisplayExistingImageProperties(SelectedImage.Value)
    DisplayPanExistingImageDetails()
    DisplayPanButtons()

    If InDisplayRoutine = False Then
      EditedDetails = True
      cmdSaveImage.Enabled = True
      cmdSaveAndCloseImage.Enabled = True
    End If
  End If
End Sub

''' <summary>
''' Besides filling the labels, this sets CurrentImagePath, which save and LoadImage then use.
''' </summary>
Private Sub DisplayExistingImageProperties(ByVal ImageID As Long)
  Dim SourceImagePath As String = ""
  Dim SourceImageTitle As String = ""
  Dim SourceImageValue As String = ""
  GL.GetObjectBasicInformation(ImageID, SourceImagePath, SourceImageTitle, SourceImageValue)
  LabExistingImageTitle.Text = SourceImageTitle
  LabExistingImageDate.Text = SourceImageValue
  LabExistingFilePath.Text = SourceImagePath
  CurrentImagePath = SourceImagePath

  LoadImage(CurrentImagePath)
End Sub

''' <summary>
''' Runs only if CheckEditComplete(False) allows. The location is remembered before AddingNewImage
''' is set, because RememberImageLocation skips while adding. The side panel is revealed when the
''' splitter sits beyond the form width minus ImageSidePanelWidth. Add stays disabled until a save,
''' cancel or thumbnail click enables it again.
''' </summary>
Private Sub cmdAddImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddImage.Click

  If CheckEditComplete(False) Then
    RememberImageLocation()
    AddingNewImage = True

    If SpltImageViewer.SplitterDistance > SpltImageViewer.Width - ImageSidePanelWidth Then
      RevealInformationPanel()
    End If

    CurrentImagePath = ""
    LabImageUnderline.Visible = False
    NoImage()
    ClearInformationPanel()
    cmdAddImage.Enabled = False
  End If
End Sub

''' <summary>
''' PicImage1 passes True to ThumbnailClicked and any other sender passes False. The viewer is then
''' redrawn with Add enabled again.
''' </summary>
Private Sub PicImage1or2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PicImage2.Click, PicImage1.Click

  HideInformationPanel()
  RememberImageLocation()

  If sender Is PicImage1 Then
    ASImages.ThumbnailClicked(True)
  Else
    ASImages.ThumbnailClicked(False)
  End If
  DisplayThumbnailViewer()
  cmdAddImage.Enabled = True
End Sub

''' <summary>
''' Stores the zoom index and each scroll position as a fraction of its Maximum, with 0 for a hidden
''' bar. Example: value 250 of a Maximum of 1000 is stored as 0.25. Nothing is stored while a new
''' image is being added.
''' </summary>
Private Sub RememberImageLocation()

  If AddingNewImage = False Then _
    ASImages.RememberCurrentImageLocation(ComZoom.SelectedIndex,
                                          IIf(HScrollBar1.Visible, HScrollBar1.Value / HScrollBar1.Maximum, 0),
                                          IIf(VScrollBar1.Visible, VScrollBar1.Value / VScrollBar1.Maximum, 0))
End Sub

''' <summary>
''' Fills the panel from ASImages' current image, restoring zoom and scroll by reversing the stored
''' fractions against the current Maximum. InDisplayRoutine is set while controls change, so the
''' events they raise do not mark the details as edited. Afterwards the choice, save and cancel
''' controls are disabled.
''' </summary>
Private Sub DisplayImageInformation()
  Dim ImageInfo As clsImages.ImageDetails
  Dim ListItem As strucListbox

  If AddingNewImage = True Then Exit Sub
  InDisplayRoutine = True

  ImageInfo = ASImages.GetCurrentImageDetails()

  If ImageInfo.HasZoomPositionData Then
    ComZoom.SelectedIndex = ImageInfo.ZoomLevel

    If HScrollBar1.Visible Then HScrollBar1.Value = HScrollBar1.Maximum * ImageInfo.HScrollPercent

    If VScrollBar1.Visible Then VScrollBar1.Value = VScrollBar1.Maximum * ImageInfo.vScrollPercent
  End If

  ' For a new image, the new-image mode is selected, or its handler is called directly if already
  ' selected, and title options 1 to 4 are restored. Option 3 also restores the additional
  ' information and re-evaluates whether that box is editable.
  If ImageInfo.NewImage = True Then

    If ImageInfo.PastedImage IsNot Nothing Then
      CurrentImageIsPasted = True
      txtFileName.Text = ImageInfo.PastedImageFileName
    Else
      CurrentImageIsPasted = False

      txtFileName.Visible = False
      lblFileName.Visible = False
    End If

    If RadNewImage.Checked = False Then
      RadNewImage.Checked = True
    Else
      RadNewImage_CheckedChanged(Nothing, Nothing)
    End If

    LabNewFileName.Text = IIf(ImageInfo.Filepath <> "", ImageInfo.Filepath, "Pasted Image")
    DisplayPreviewTitleLabels()
    PanTitle.Enabled = True
    TxtCustomTitle.Text = ""
    TxtAdditionalInformation.Text = ""

    Select Case ImageInfo.TitleOpt
      Case 1 'Filename
        RadTitleFilename.Checked = True

      Case 2 'Source Title
        RadTitleSourceTitle.Checked = True

      Case 3 'Image Template
        RadTitleImageTemplate.Checked = True
        TxtAdditionalInformation.Text = ImageInfo.ImageInfo
        EnableDisableImageInfo()

      Case 4 'Custom Title
        RadTitleCustom.Checked = True
        TxtCustomTitle.Text = ImageInfo.Title
    End Select

    ChkRename.Checked = ImageInfo.RenameImage
    ' Called directly so dependent controls follow the restored checkbox even when its value did
    ' not change.
    ChkRename_CheckedChanged(Nothing, Nothing)
    txtKeywords.Text = ImageInfo.Keywords
    txtFileName.Text = ImageInfo.PastedImageFileName
    PanTitle.Visible = True

  Else ' not a new image, therefore this is an existing image

    ' For an existing image, the mode switches and the list entry whose key matches ObjectID is
    ' selected. If no key matches, nothing is selected.
    If RadNewImage.Checked Then
      RadExistingImage.Checked = True
    Else
      RadNewImage_CheckedChanged(Nothing, Nothing)
    End If

    For Each ListItem In lstImages.Items

      If ListItem.Value = ImageInfo.ObjectID Then
        lstImages.SelectedItem = ListItem
        Exit For
      End If
    Next ListItem
  End If

  PanNeworExistingImage.Enabled = False
  InDisplayRoutine = False
  PanChooseExistingImage.Enabled = False
  CmdSelectFile.Enabled = False
  cmdPasteImage.Enabled = False

  cmdSaveImage.Enabled = False
  cmdSaveAndCloseImage.Enabled = False

  cmdCancel.Enabled = False
End Sub

''' <summary>
''' The additional-information box is enabled only when the template title is chosen and the
''' relevant template contains "{IMAGEINFO}". For entry type "10" the template is looked up by
''' SourceEditInformation.SourceType instead of CurrentEntryType.
''' </summary>
Private Sub EnableDisableImageInfo()

  If RadTitleImageTemplate.Checked Then
    Dim ImageTemplate As String

    If CurrentEntryType = "10" Then
      ImageTemplate = Opt.GetStringValue("ImageTemplate", SourceEditInformation.SourceType)
    Else
      ImageTemplate = Opt.GetStringValue("ImageTemplate", CurrentEntryType)
    End If

    If ImageTemplate.Contains("{IMAGEINFO}") Then
      TxtAdditionalInformation.Enabled = True
    Else
      TxtAdditionalInformation.Enabled = False
    End If

  Else
    TxtAdditionalInformation.Enabled = False
  End If
End Sub

''' <summary>
''' Resets to new-image mode with all choice controls and cancel enabled. Paste is shown only while
''' the clipboard holds an image, and the file name box stays hidden.
''' </summary>
Private Sub ClearInformationPanel()

  If RadNewImage.Checked = False Then
    RadNewImage.Checked = True
  Else
    RadNewImage_CheckedChanged(Nothing, Nothing)
  End If

  LabNewFileName.Text = ""
  PanNeworExistingImage.Enabled = True
  CmdSelectFile.Enabled = True
  cmdPasteImage.Enabled = True
  PanChooseExistingImage.Enabled = True
  cmdCancel.Enabled = True
  cmdPasteImage.Visible = Clipboard.ContainsImage
  txtFileName.Text = ""
  txtFileName.Visible = False
  lblFileName.Visible = False
End Sub

''' <summary>
''' Abandons the add or edit, clears the panel and redraws the current image with Add enabled.
''' </summary>
Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
  AddingNewImage = False
  EditedDetails = False
  ClearInformationPanel()
  DisplayThumbnailViewer()
  cmdAddImage.Enabled = True
End Sub

''' <summary>
''' Removes the current image from ASImages. If none remain, this goes straight into adding a new
''' one; otherwise Add is enabled again.
''' </summary>
Private Sub cmdUnlink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUnlink.Click
  EditedDetails = False
  ASImages.RemoveCurrentImage()
  DisplayThumbnailViewer()
  If ASImages.ImageCount = 0 Then
    cmdAddImage_Click(sender, Nothing)
  Else
    cmdAddImage.Enabled = True
  End If
End Sub

End Class
