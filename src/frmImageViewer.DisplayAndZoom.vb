' Lays out the image viewer's image pane, builds the zoom list and paints the visible part of the
' loaded image onto the left split panel at the chosen zoom, scrolled by two separate scroll bars
' whose values are image-pixel offsets. Loading goes through LoadImage or one of the placeholder
' routines, which set ImageMode and ImageDisplayed, re-run the resize layout and then call
' DisplayImage. Zoom buttons, keys and the fit commands only move ComZoom.SelectedIndex, and
' ComZoom_SelectedIndexChanged then derives zoomvalue, re-sizes the scroll bars and repaints.
' DisplayZoomPanel must run before any zoom reset because it fills the list and sets Zoom100Index,
' and DoNotScroll stops scroll-bar changes made during layout from triggering extra repaints.
Partial Public Class frmImageViewer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles form resizing and is also called directly with Nothing arguments as the general
    ''' re-layout routine. It remembers the last non-minimized window state and turns off
    ''' always-on-top when the window is minimized.
    ''' </summary>
    Private Sub frmImageViewer_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        If WindowState <> FormWindowState.Minimized Then
            ImageViewerState = WindowState
        Else
            If chkAlwaysOnTop.Checked Then chkAlwaysOnTop.Checked = False
        End If
        ' DisplayScrollBars sizes each bar from the other's current visibility, and
        ' DisplayMainImageAndScrollBars may then change that visibility, so the bars settle fully
        ' only on the next layout pass.
        DisplayScrollBars()
        DisplayMainImageAndScrollBars()

        ' Side-panel controls are fitted after the image area so they follow the current splitter
        ' width; the keyword button is placed before txtKeywords because that box is sized against
        ' the button.
        SetControlSizeToRight(PanNeworExistingImage, 0)
        SetControlSizeToRight(PanImageNeworOld, 0)
        SetControlSizeToRight(PanChooseFile, 8)
        SetControlSizeToRight(PanTitle, 8)
        SetControlSizeToRight(PanButtons, 8)
        SetControlSizeToRight(lstImages, 4)
        SetControlSizeToRight(LabExistingFilePath, 1)
        SetControlSizeToRight(LabNewFileName, 1)
        SetControlSizeToRight(TxtCustomTitle, 3)
        SetControlSizeToRight(txtFileName, 3)
        SetControlLocationRightAligned(cmdKeyFlatButtonwords, 3)
        SetControlSizeToRightBeforeOtherControl(txtKeywords, cmdKeyFlatButtonwords, 1)
        SetControlSizeToRight(TxtAdditionalInformation, 3)

    End Sub

    ''' <summary>
    ''' Fills ComZoom with percentages in steps of 1 up to MagnifyTarget, steps of 2 up to 100 and
    ''' steps of 5 up to 250. With MagnifyTarget 10 the list runs 1..10, 12..100, 105..250. The
    ''' change to steps of 5 happens only when counter lands exactly on 100, which after steps of 2
    ''' needs an even MagnifyTarget. Str puts a leading space before positive numbers, so entries
    ''' look like " 100%".
    ''' </summary>
    Private Sub DisplayZoomPanel()
        Dim counter As Integer = 1

        Dim counter2 As Integer = 1
        Do While counter <= 250
            ComZoom.Items.Add(Str(counter) & "%")
            ' Remembered so placeholder images and the initial setup can jump straight back to
            ' 100%.
            If counter = 100 Then Zoom100Index = ComZoom.Items.Count - 1
            If counter2 = 1 And counter = MagnifyTarget Then
                counter2 = 2
            ElseIf counter2 = 2 And counter = 100 Then
                counter2 = 5
            End If
            counter += counter2
        Loop
        ' Selecting the entry fires ComZoom_SelectedIndexChanged, which sets zoomvalue from it.
        ComZoom.SelectedIndex = Zoom100Index
    End Sub

    ''' <summary>
    ''' Returns True when nothing has been edited or the user confirms dropping the edits, and False
    ''' when the user cancels. Confirming clears EditedDetails so the question is not asked again
    ''' for the same edits. The wording depends on whether a new image is being added and whether
    ''' the form is closing.
    ''' </summary>
    Private Function CheckEditComplete(FormClosing As Boolean) As Boolean
        Dim message As String

        CheckEditComplete = True
        If EditedDetails Then
            message = ""
            If AddingNewImage Then
                If FormClosing Then
                    message = "Are you sure you want to close the Image Viewer without linking this image to the entry?"
                Else
                    message = "Are you sure you want to view/add another image without linking the current image to the entry?"
                End If
            Else
                If FormClosing Then
                    message = "Are you sure you want to close the Image Viewer without saving the changes you've made to the current image?"
                Else
                    message = "Are you sure you want to view/add another image without saving the changes you've made to the current image?"
                End If
            End If
            ' Cancel keeps the caller on the current image with its edits and the edited flag
            ' untouched.
            If ASMessageBox(message, "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing) = Windows.Forms.DialogResult.Cancel Then
                CheckEditComplete = False
            Else
                EditedDetails = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Refreshes the two-slot thumbnail strip and the main image, but only after CheckEditComplete
    ''' allows leaving the current image. The arrow buttons follow the view's LeftBut and RightBut
    ''' flags, and an empty view switches the form to adding a new image with an empty path.
    ''' </summary>
    Private Sub DisplayThumbnailViewer()
        Dim ThumbnailView As New clsImages.Thumbnailviewer

        If CheckEditComplete(False) Then
            ThumbnailView = ASImages.GetThumbnailView

            If ThumbnailView.LeftBut Then
                cmdPrevImage.Enabled = True
            Else
                cmdPrevImage.Enabled = False
            End If
            If ThumbnailView.RightBut Then
                cmdNextImage.Enabled = True
            Else
                cmdNextImage.Enabled = False
            End If
            If ThumbnailView.imagecount = 0 Then
                PicImage1.Visible = False
                PicImage2.Visible = False
                LabImageUnderline.Visible = False
                AddingNewImage = True
                CurrentImagePath = ""
            Else
                ' A count of exactly one shows only the first thumbnail.
                If ThumbnailView.imagecount <= 1 Then
                    PicImage2.Visible = False
                Else
                    PicImage2.Image = UpdateImageForCurrentDpi(ThumbnailView.Image2, Me)
                    PicImage2.Visible = True
                End If
                PicImage1.Visible = True
                PicImage1.Image = UpdateImageForCurrentDpi(ThumbnailView.Image1, Me)
                ' Selectedimage 1 underlines the first thumbnail; any other value underlines the
                ' second.
                If ThumbnailView.Selectedimage = 1 Then
                    LabImageUnderline.Left = PicImage1.Left
                Else
                    LabImageUnderline.Left = PicImage2.Left
                End If
                AddingNewImage = False
                CurrentImagePath = ThumbnailView.Filepath
                ' The underline sits 2 pixels below the first thumbnail, which shares its row with
                ' the second.
                LabImageUnderline.Top = PicImage1.Top + PicImage1.Height + 2
                LabImageUnderline.Visible = True
            End If

            If AddingNewImage Then
                NoImage()
            Else
                ' The thumbnail is rebuilt after LoadImage so it comes from the image just loaded;
                ' it is handed back to ASImages and shown in whichever slot is selected.
                LoadImage(CurrentImagePath, ThumbnailView.PastedImage)
                DisplayImageInformation()

                Dim newimage As Drawing.Image = GetThumbnailFromCurrentImage()
                ASImages.UpdateCurrentImageThumbNail(newimage)
                If ThumbnailView.Selectedimage = 1 Then
                    PicImage1.Image = UpdateImageForCurrentDpi(newimage, Me)
                Else
                    PicImage2.Image = UpdateImageForCurrentDpi(newimage, Me)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Ignored while the form is loading and while InSplitMove is set, so splitter moves made by
    ''' code in CmdHideShowPanel_Click do not overwrite the saved panel width.
    ''' </summary>
    Private Sub SpltImageViewer_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SpltImageViewer.SplitterMoved
        If Not (InFormLoad) And FormLoadFinished And Not (InSplitMove) Then
            ' The width is saved only while the panel is open (">") and wider than the button plus
            ' 5 pixels, so a collapsed panel is never stored as the width to reopen to.
            If SpltImageViewer.Panel2.Width > (CmdHideShowPanel.Width + 5) And CmdHideShowPanel.Text = ">" Then
                ImageSidePanelWidth = SpltImageViewer.Width - SpltImageViewer.SplitterDistance
            End If
            frmImageViewer_Resize(Nothing, Nothing)
            DisplayScrollBars()
            DisplayMainImageAndScrollBars()
        End If
    End Sub

    ''' <summary>
    ''' The button text records the panel state: "&gt;" means the information panel is open and a
    ''' click collapses it, "&lt;" means collapsed and a click reopens it. InSplitMove is held for
    ''' the whole change so the SplitterMoved handler ignores the resulting events.
    ''' </summary>
    Private Sub CmdHideShowPanel_Click(sender As Object, e As EventArgs) Handles CmdHideShowPanel.Click
        InSplitMove = True
        If CmdHideShowPanel.Text = ">" Then
            HideInformationPanel()
            FitReapply()
        Else
            RevealInformationPanel()
        End If
        InSplitMove = False
    End Sub

    ''' <summary>
    ''' Collapses the right panel to the button's width plus 1 pixel; for a container 800 wide and a
    ''' button 20 wide the splitter goes to 779. Nothing happens when the container is not wider
    ''' than the button plus 5.
    ''' </summary>
    Private Sub HideInformationPanel()
        If SpltImageViewer.Width - (CmdHideShowPanel.Width + 5) > 0 Then
            SpltImageViewer.SplitterDistance = SpltImageViewer.Width - (CmdHideShowPanel.Width + 1)
            CmdHideShowPanel.Text = "<"
            DisplayScrollBars()
            DisplayMainImageAndScrollBars()
        End If
    End Sub

    ''' <summary>
    ''' Restores the saved panel width; with the container 800 wide and 250 saved, the splitter
    ''' moves to 550. Nothing happens when the container is not wider than the saved width.
    ''' </summary>
    Private Sub RevealInformationPanel()
        If SpltImageViewer.Width - ImageSidePanelWidth > 0 Then
            SpltImageViewer.SplitterDistance = SpltImageViewer.Width - ImageSidePanelWidth
            CmdHideShowPanel.Text = ">"
            frmImageViewer_Resize(Nothing, Nothing)
            DisplayScrollBars()
            DisplayMainImageAndScrollBars()
        End If
    End Sub

    ''' <summary>
    ''' Shows the no-image placeholder. ImageDisplayed is set so the drawing code paints the
    ''' placeholder, and because ImageMode is not Image the zoom reset leaves the zoom controls
    ''' disabled.
    ''' </summary>
    Private Sub NoImage()
        ImageMode = EnumImageMode.NoImage

        DisableForNoImage()
        PicOriginal.Image = UpdateImageForCurrentDpi(My.Resources.ASResources.NoImage, Me)
        ImageDisplayed = True
        ComZoom.SelectedIndex = Zoom100Index
        frmImageViewer_Resize(Nothing, Nothing)
        Call DisplayImage()
    End Sub

    ''' <summary>
    ''' Same steps as NoImage with the not-viewable placeholder, used when loading raises an
    ''' exception.
    ''' </summary>
    Private Sub ImageNotViewable()
        ImageMode = EnumImageMode.NotViewableImage

        DisableForNoImage()
        PicOriginal.Image = UpdateImageForCurrentDpi(My.Resources.ASResources.ImageNotViewable, Me)
        ImageDisplayed = True
        ComZoom.SelectedIndex = Zoom100Index
        frmImageViewer_Resize(Nothing, Nothing)
        Call DisplayImage()

    End Sub

    ''' <summary>
    ''' Same steps as NoImage with the missing-file placeholder, used when no file is found at
    ''' either path.
    ''' </summary>
    Private Sub ImageDoesNotExist()
        ImageMode = EnumImageMode.NotExistingImage

        DisableForNoImage()
        PicOriginal.Image = UpdateImageForCurrentDpi(My.Resources.ASResources.NotExistingImage, Me)
        ImageDisplayed = True
        ComZoom.SelectedIndex = Zoom100Index
        frmImageViewer_Resize(Nothing, Nothing)
        Call DisplayImage()
    End Sub
    ''' <summary>
    ''' A pasted image skips the file check. Otherwise a path that does not exist is retried
    ''' relative to CurrentGEDCOMMediaParentPath joined with a backslash, so "media\a.jpg" under
    ''' "D:\Family" becomes "D:\Family\media\a.jpg". Any exception while loading shows the
    ''' not-viewable placeholder, and a missing file shows the missing-file placeholder.
    ''' </summary>
    Private Sub LoadImage(PicLocation As String, Optional ByRef PastedImage As Image = Nothing)
        Dim FileExists As Boolean

        FileExists = True

        If PastedImage Is Nothing And Not (FileIO.FileSystem.FileExists(PicLocation)) Then
            If FileIO.FileSystem.FileExists(CurrentGEDCOMMediaParentPath & "\" & PicLocation) Then
                FileExists = True
                PicLocation = CurrentGEDCOMMediaParentPath & "\" & PicLocation
            Else
                FileExists = False
            End If
        End If
        If FileExists Then
            Try
                ' The previous image is taken and disposed before being replaced so its resources
                ' are released rather than left to the box.
                Dim current As Image = PicOriginal.Image
                PicOriginal.Invalidate()
                If Not (current Is Nothing) Then
                    current.Dispose()
                End If
                If Not (PastedImage Is Nothing) Then
                    PicOriginal.Image = PastedImage
                Else
                    PicOriginal.ImageLocation = PicLocation
                End If
                'Hang on - lets look at the orientation info embedded in the image 
                If PastedImage Is Nothing Then PicOriginal.LoadWithOrientationCheck()
                ' The mode is set only after loading succeeded; a failure jumps to
                ' ImageNotViewable, which sets its own mode.
                ImageMode = EnumImageMode.Image

                ImageDisplayed = True
                ' Layout runs before drawing so the scroll bars already reflect the new image's
                ' size when DisplayImage reads them.
                frmImageViewer_Resize(Nothing, Nothing)
                EnableForDisplayImage()
                Call DisplayImage()
            Catch
                Call ImageNotViewable()
            End Try
        Else
            Call ImageDoesNotExist()
        End If
    End Sub

    ''' <summary>
    ''' Disables the same six controls that EnableForDisplayImage enables; the zoom menu items are
    ''' handled separately in ComZoom_SelectedIndexChanged.
    ''' </summary>
    Private Sub DisableForNoImage()
        ConMenPicMain.Enabled = False

        CmdZoomIn.Enabled = False
        CmdZoomOut.Enabled = False
        chkMagnifier.Enabled = False
        ComZoom.Enabled = False
        CmdFitToScreen.Enabled = False
        CmdFitToPictureWidth.Enabled = False
    End Sub

    Private Sub EnableForDisplayImage()
        ConMenPicMain.Enabled = True

        CmdZoomIn.Enabled = True
        CmdZoomOut.Enabled = True
        chkMagnifier.Enabled = True
        ComZoom.Enabled = True
        CmdFitToScreen.Enabled = True
        CmdFitToPictureWidth.Enabled = True
    End Sub

    ''' <summary>
    ''' Docks the bars to the bottom and right edges of the image panel using system sizes,
    ''' shortening each by the other's thickness only while the other is visible, so they never
    ''' overlap in the corner. Small steps move MagnifyTarget image pixels and large steps move 100.
    ''' </summary>
    Private Sub DisplayScrollBars()
        HScrollBar1.Height = SystemInformation.HorizontalScrollBarHeight
        VScrollBar1.Width = SystemInformation.VerticalScrollBarWidth
        HScrollBar1.Left = 0
        HScrollBar1.Top = SpltImageViewer.Panel1.Height - HScrollBar1.Height
        If VScrollBar1.Visible Then
            HScrollBar1.Width = SpltImageViewer.Panel1.Width - VScrollBar1.Width
        Else
            HScrollBar1.Width = SpltImageViewer.Panel1.Width
        End If

        VScrollBar1.Top = 0
        VScrollBar1.Left = SpltImageViewer.Panel1.Width - VScrollBar1.Width
        If HScrollBar1.Visible Then
            VScrollBar1.Height = SpltImageViewer.Panel1.Height - HScrollBar1.Height
        Else
            VScrollBar1.Height = SpltImageViewer.Panel1.Height
        End If

        VScrollBar1.SmallChange = MagnifyTarget
        HScrollBar1.SmallChange = MagnifyTarget

        VScrollBar1.LargeChange = 100
        HScrollBar1.LargeChange = 100

    End Sub

    ''' <summary>
    ''' The visible area in image pixels is the panel size divided by zoomvalue, so zoomvalue must
    ''' be nonzero. A bar is hidden and reset to 0 when the image fits; otherwise its Maximum is the
    ''' image size minus the visible span. DoNotScroll keeps the ValueChanged handlers from
    ''' repainting during these changes.
    ''' </summary>
    Private Sub DisplayMainImageAndScrollBars()
        'This routine is called when the image AND scrollbars are modified

        If ImageDisplayed Then

            DoNotScroll = True
            ' Example: a panel 800 wide at zoom 2.0 shows 400 image pixels, so an image 1000 wide
            ' gets a bar with Maximum 600 and one 300 wide hides it.
            If PicOriginal.Image.Width <= SpltImageViewer.Panel1.Width / zoomvalue Then
                HScrollBar1.Visible = False
                HScrollBar1.Value = 0
            Else
                HScrollBar1.Visible = True
                If ImageDisplayed Then HScrollBar1.Maximum = PicOriginal.Image.Width - SpltImageViewer.Panel1.Width / zoomvalue
            End If
            If PicOriginal.Image.Height <= SpltImageViewer.Panel1.Height / zoomvalue Then
                VScrollBar1.Visible = False
                VScrollBar1.Value = 0

            Else
                VScrollBar1.Visible = True
                If ImageDisplayed Then VScrollBar1.Maximum = PicOriginal.Image.Height - SpltImageViewer.Panel1.Height / zoomvalue
            End If
            DoNotScroll = False
        End If
    End Sub

    ''' <summary>
    ''' Repeats the resize handler's layout steps, except that txtFileName is not resized.
    ''' </summary>
    Private Sub NotUsedImageViewerResized(splittermoved As Boolean)

        If WindowState <> FormWindowState.Minimized Then
            ImageViewerState = WindowState
        Else
            If chkAlwaysOnTop.Checked Then chkAlwaysOnTop.Checked = False
        End If
        DisplayScrollBars()
        DisplayMainImageAndScrollBars()

        SetControlSizeToRight(PanNeworExistingImage, 0)
        SetControlSizeToRight(PanImageNeworOld, 0)
        SetControlSizeToRight(PanChooseFile, 8)
        SetControlSizeToRight(PanTitle, 8)
        SetControlSizeToRight(PanButtons, 8)
        SetControlSizeToRight(lstImages, 4)
        SetControlSizeToRight(LabExistingFilePath, 1)
        SetControlSizeToRight(LabNewFileName, 1)
        SetControlSizeToRight(TxtCustomTitle, 3)
        SetControlLocationRightAligned(cmdKeyFlatButtonwords, 3)
        SetControlSizeToRightBeforeOtherControl(txtKeywords, cmdKeyFlatButtonwords, 1)
        SetControlSizeToRight(TxtAdditionalInformation, 3)

    End Sub

    ''' <summary>
    ''' The source rectangle starts at the scroll-bar values and spans the panel size divided by
    ''' zoomvalue, and it is stretched onto the whole panel. When the rest of the image, scaled, is
    ''' narrower or shorter than the panel, both rectangles are cut to the image and the uncovered
    ''' strip is filled black. Any exception while drawing is caught and nothing further is done.
    ''' </summary>
    Private Sub DisplayImage()
        ' this routine draws the actual bitmap to a graphics object, optionally
        'zoomed in/out.
        Dim DispSection As Rectangle
        Dim RightHandMargin As Rectangle
        Dim ColourInSectionWidth As Boolean
        Dim BottomMargin As Rectangle
        Dim ColourInSectionHeight As Boolean

        ColourInSectionWidth = False
        ColourInSectionHeight = False

        If ImageDisplayed Then
            Try

                DispSection = New Rectangle(0, 0, SpltImageViewer.Panel1.Width, SpltImageViewer.Panel1.Height)
                'dispsection is the rectangle displayed from the bitmap.  However it is not always the full size of the graphics object.
                Dim SrcRectangle As New Rectangle(HScrollBar1.Value, VScrollBar1.Value, SpltImageViewer.Panel1.Width / zoomvalue, SpltImageViewer.Panel1.Height / zoomvalue)
                ' now decide if we need to fill the rest with black.
                'srcrectangle is the rectangle copied FROM the image which is to be displayed

                If ((PicOriginal.Image.Width - HScrollBar1.Value) * zoomvalue) < SpltImageViewer.Panel1.Width Then
                    'if part of the bitmap is not covered, then get the right hand margin rectangle left and right, 
                    'create the right hand margin rectangle, and flag the routine to color it in.
                    SrcRectangle.Width = (PicOriginal.Image.Width - HScrollBar1.Value)
                    ' Example: an image 500 wide at zoom 1.0, scrolled to 0, in a panel 800 wide
                    ' draws 500 pixels and fills a black margin from x 500 that is 300 wide.
                    DispSection.Width = (PicOriginal.Image.Width - HScrollBar1.Value) * zoomvalue
                    RightHandMargin = New Rectangle(DispSection.Width, 0, SpltImageViewer.Panel1.Width - DispSection.Width, SpltImageViewer.Panel1.Height)
                    ColourInSectionWidth = True
                End If
                If ((PicOriginal.Image.Height - VScrollBar1.Value) * zoomvalue) < SpltImageViewer.Panel1.Height Then
                    'if part of the bitmap is not covered, then get the bottom margin rectangle, 
                    'create the bottom margin rectangle, and flag the routine to color it in.
                    SrcRectangle.Height = (PicOriginal.Image.Height - VScrollBar1.Value)
                    DispSection.Height = (PicOriginal.Image.Height - VScrollBar1.Value) * zoomvalue
                    If ColourInSectionWidth Then
                        ' With a right margin already filled, the bottom margin stops at the drawn
                        ' width so the corner is not filled twice.
                        BottomMargin = New Rectangle(0, DispSection.Height, DispSection.Width, SpltImageViewer.Panel1.Height - DispSection.Height)
                    Else
                        BottomMargin = New Rectangle(0, DispSection.Height, SpltImageViewer.Panel1.Width, SpltImageViewer.Panel1.Height - DispSection.Height)
                    End If
                    ColourInSectionHeight = True
                End If

                'create the graphics paper from the image panel
                Using gph As Graphics = SpltImageViewer.Panel1.CreateGraphics()

                ' draw the piece section of PicOriginal.Image into the graphics object

                gph.DrawImage(PicOriginal.Image, DispSection, SrcRectangle, Drawing.GraphicsUnit.Pixel)

                If Not (RightHandMargin.IsEmpty) And ColourInSectionWidth Then
                    gph.FillRectangle(Brushes.Black, RightHandMargin)
                End If
                If Not (BottomMargin.IsEmpty) And ColourInSectionHeight Then
                    gph.FillRectangle(Brushes.Black, BottomMargin)
                End If
                End Using

                ' Cleared after every completed draw.
                prevMagnifier = False
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' In Image mode, zoom in is disabled at the last entry and zoom out at the first, for both the
    ''' buttons and the menu items; in other modes these are left as they are. zoomvalue is then
    ''' parsed from the entry, so " 150%" becomes 1.5 because Val skips the leading space. The
    ''' scroll bars are re-fitted before DisplayImage reads their values.
    ''' </summary>
    Private Sub ComZoom_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComZoom.SelectedIndexChanged
        If ImageMode = EnumImageMode.Image Then
            If ComZoom.SelectedIndex = 0 Then
                CmdZoomOut.Enabled = False
                CmdZoomIn.Enabled = True
                ZoomOutToolStripMenuItem.Enabled = False
                ZoomInToolStripMenuItem.Enabled = True
            ElseIf ComZoom.SelectedIndex = ComZoom.Items.Count - 1 Then 'index is zero based
                CmdZoomOut.Enabled = True
                CmdZoomIn.Enabled = False
                ZoomOutToolStripMenuItem.Enabled = True
                ZoomInToolStripMenuItem.Enabled = False
            Else
                CmdZoomOut.Enabled = True
                CmdZoomIn.Enabled = True
                ZoomOutToolStripMenuItem.Enabled = True
                ZoomInToolStripMenuItem.Enabled = True
            End If
        End If
        zoomvalue = Val(Strings.Left(ComZoom.SelectedItem, Len(ComZoom.SelectedItem) - 1)) / 100 'remove percent symbol and divide by 100

        Call DisplayScrollBars()
        Call DisplayMainImageAndScrollBars()

        Call DisplayImage()
    End Sub

    ''' <summary>
    ''' Moves one step along the zoom list and stops at its end; the change handler applies the
    ''' zoom. A manual zoom clears both fit flags.
    ''' </summary>
    Private Sub cmdZoomIn_Click(sender As Object, e As EventArgs) Handles ZoomInToolStripMenuItem.Click, CmdZoomIn.Click
        If ComZoom.SelectedIndex < ComZoom.Items.Count - 1 Then ComZoom.SelectedIndex += 1
        FitToWidthWasClicked = False
        FitToScreenWasClicked = False

    End Sub

    ''' <summary>
    ''' Moves one step back along the zoom list and stops at its start, clearing both fit flags like
    ''' zoom in.
    ''' </summary>
    Private Sub cmdZoomOut_Click(sender As Object, e As EventArgs) Handles ZoomOutToolStripMenuItem.Click, CmdZoomOut.Click
        If ComZoom.SelectedIndex > 0 Then ComZoom.SelectedIndex -= 1
        FitToWidthWasClicked = False
        FitToScreenWasClicked = False
    End Sub

    ''' <summary>
    ''' Repaints on user scrolling only; layout code raises DoNotScroll while it adjusts the bars.
    ''' </summary>
    Private Sub VScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles VScrollBar1.ValueChanged
        If Not (DoNotScroll) Then
            If DebuggingThisForm Then lstdebug.Items.Insert(0, "VScrollBar1_ValueChanged")
            Call DisplayImage()
        End If
    End Sub

    ''' <summary>
    ''' Same guard as the vertical bar, for horizontal scrolling.
    ''' </summary>
    Private Sub HScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar1.ValueChanged
        If Not (DoNotScroll) Then
            If DebuggingThisForm Then lstdebug.Items.Insert(0, "hScrollBar1_ValueChanged")
            Call DisplayImage()
        End If
    End Sub

    ''' <summary>
    ''' Serves both fit commands. dofittowidth is True for the fit-to-screen senders, where height
    ''' is also tested, and False for the fit-to-width senders, where only width counts. Starting
    ''' from the current entry, a zoom that is too big steps down, and one that fits steps up until
    ''' it becomes too big; after a too-big result, the first entry that fits ends the search.
    ''' Example: panel 800x600 and PicOriginal 1600x1200 from 100% step down to 50%, where 800/0.5
    ''' and 600/0.5 both match.
    ''' </summary>
    Private Sub CmdFitToScreen_Click(sender As Object, e As EventArgs) Handles FitToScreenToolStripMenuItem.Click, FitToPictureWidthToolStripMenuItem.Click, CmdFitToScreen.Click, CmdFitToPictureWidth.Click
        'Routine runs in continuous loop until 'cont' is set to false.
        'Initially, gotype is set to 0. If initial size makes it too big,
        'set gotype to 1. Successively reduce the zoom factor by one, until 
        'the graphic bitmap is not bigger than the form.
        '(Or, we get the ends of the list of zoom factors, and stop if so)

        Dim x As Double
        Dim cont As Boolean
        Dim gotype As Integer
        Dim i As Integer


        cont = True
        gotype = 0
        FitToScreenWasClicked = False
        FitToWidthWasClicked = False
        Dim dofittowidth As Boolean
        'Check for FitToWidth
        dofittowidth = True
        If sender Is FitToPictureWidthToolStripMenuItem Or sender Is CmdFitToPictureWidth Then
            dofittowidth = False
            FitToWidthWasClicked = True
            FitToScreenWasClicked = False
        Else
            FitToWidthWasClicked = False
            FitToScreenWasClicked = True
        End If
        ' Scrolling is reset so the fitted view starts at the image's top-left corner.
        HScrollBar1.Value = 0
        VScrollBar1.Value = 0
        i = ComZoom.SelectedIndex
        Do
            x = Val(Strings.Left(ComZoom.Items(i), Len(ComZoom.Items(i)) - 1)) / 100 'remove percent symbol and divide by 100
            If SpltImageViewer.Panel1.Width / x < PicOriginal.Width Or (dofittowidth And SpltImageViewer.Panel1.Height / x < PicOriginal.Height) Then 'Still too big...
                If gotype = 0 Then
                    gotype = 1 'Set long term too big.
                ElseIf gotype = 2 Then
                    gotype = 1 'Can't get right size - just pick whatever fits OK!
                End If
                ' At the smallest entry the search stops there even if it is still too big.
                If i > 0 Then
                    i = i - 1
                Else
                    cont = False
                End If
            ElseIf SpltImageViewer.Panel1.Width / x >= PicOriginal.Width Or Not (dofittowidth) Then 'is 'too small'
                If gotype = 0 Then
                    gotype = 2
                ElseIf gotype = 1 Then 'We've had too big...
                    cont = False
                    Exit Do
                End If
                ' At the largest entry the search stops there even if it still fits.
                If i < ComZoom.Items.Count - 1 Then
                    i = i + 1
                Else
                    cont = False
                End If
            Else
                cont = False
            End If
        Loop While cont
        ' Assigning the index fires ComZoom_SelectedIndexChanged, which applies the zoom and
        ' repaints.
        If Not (i = ComZoom.SelectedIndex) Then ComZoom.SelectedIndex = i
    End Sub

    ''' <summary>
    ''' The "(" key pages the vertical bar down by LargeChange, landing exactly on Maximum when a
    ''' full page would reach or pass it.
    ''' </summary>
    Private Sub frmImageViewer_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress


        If ImageMode = EnumImageMode.Image Then 'To avoid a zero zoomvalue...
            Select Case e.KeyChar
                Case "("
                    If VScrollBar1.Visible Then
                        If VScrollBar1.Value + VScrollBar1.LargeChange >= VScrollBar1.Maximum Then
                            If VScrollBar1.Value = VScrollBar1.Maximum Then
                                'Do nothing
                            Else
                                VScrollBar1.Value = VScrollBar1.Maximum
                            End If
                        Else
                            VScrollBar1.Value += VScrollBar1.LargeChange
                        End If
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys go to MoveScrollbar, with True for up and left. Home and End jump the vertical
    ''' bar to its minimum or maximum, or the horizontal bar when the modifier is exactly Ctrl, so
    ''' Ctrl+Shift takes the vertical branch. Keys are ignored while TxtCustomTitle has focus so
    ''' typing there is not captured.
    ''' </summary>
    Private Sub frmImageViewer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown


        If ImageMode = EnumImageMode.Image And Not (TxtCustomTitle.Focused) Then 'To avoid a zero zoomvalue...
            Select Case e.KeyCode
                Case Keys.Down
                    Call MoveScrollbar(VScrollBar1, False)
                Case Keys.Up
                    Call MoveScrollbar(VScrollBar1, True)
                Case Keys.Right
                    Call MoveScrollbar(HScrollBar1, False)
                Case Keys.Left
                    Call MoveScrollbar(HScrollBar1, True)
                Case Keys.Subtract, Keys.OemMinus
                    Call cmdZoomOut_Click(sender, e)
                Case Keys.Add, Keys.Oemplus
                    Call cmdZoomIn_Click(sender, e)
                Case Keys.Home
                    If e.Modifiers = Keys.Control Then
                        If HScrollBar1.Visible Then HScrollBar1.Value = HScrollBar1.Minimum
                    Else
                        If VScrollBar1.Visible Then VScrollBar1.Value = VScrollBar1.Minimum
                    End If
                Case Keys.End
                    If e.Modifiers = Keys.Control Then
                        If HScrollBar1.Visible Then HScrollBar1.Value = HScrollBar1.Maximum
                    Else
                        If VScrollBar1.Visible Then VScrollBar1.Value = VScrollBar1.Maximum
                    End If
            End Select
        End If
        ' Help opens on F1 in every image mode, outside the mode and focus check above.
        If e.KeyCode = Keys.F1 Then
            Call cmdHelp_Click(sender, Nothing)
        End If
    End Sub

End Class
