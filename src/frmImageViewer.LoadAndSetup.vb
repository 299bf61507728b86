' Prepares the image viewer form when it loads or is reloaded, and handles touch panning and
' zooming, activation, deactivation and closing. Load records control visibility, applies icon,
' colours and font, attaches mouse, click, paint and drag-drop handlers to the left split panel,
' and creates a touch window that calls back into MoveImageFromTouch and ZoomImageFromTouch. Load
' and Reload then follow the same sequence: build missing thumbnails in source-convert mode, lay
' out the panels through SetUpScreen, and open an image chosen by ImageFormSelectionType, which is
' reset to -1 afterwards. Closing is cancelled while CheckEditComplete reports False.
Partial Public Class frmImageViewer
    Inherits System.Windows.Forms.Form

    Private Sub frmImageViewer_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' Releases any mouse capture so the image panel stops receiving mouse events once the form
        ' loses focus.
        SpltImageViewer.Panel1.Capture = False
    End Sub

    ''' <summary>
    ''' Pans the image by a touch drag delta, scaled by zoomvalue; for example a 40 pixel drag to
    ''' the right at zoom 2 lowers the horizontal scroll value by 20, clamped to the bar's Minimum
    ''' and Maximum. Does nothing outside Image mode.
    ''' </summary>
    Private Sub MoveImageFromTouch(change As Point)
        If ImageMode = EnumImageMode.Image Then
            Dim originalx As Integer = HScrollBar1.Value
            Dim originaly As Integer = VScrollBar1.Value

            ' DoNotScroll is held True only while both scroll values are assigned.
            DoNotScroll = True
            HScrollBar1.Value = Math.Max(HScrollBar1.Minimum, Math.Min(HScrollBar1.Maximum, HScrollBar1.Value - CInt(change.X / zoomvalue)))
            VScrollBar1.Value = Math.Max(VScrollBar1.Minimum, Math.Min(VScrollBar1.Maximum, VScrollBar1.Value - CInt(change.Y / zoomvalue)))
            DoNotScroll = False
            ' Redraws only when a value actually moved, so a drag that is already at a clamp limit
            ' causes no repaint.
            If originalx <> HScrollBar1.Value Or originaly <> VScrollBar1.Value Then
                DisplayImage()
            End If

        End If
    End Sub

    Private Sub frmImageViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A False result cancels the close and also skips saving the form size.
        If CheckEditComplete(True) = False Then
            e.Cancel = True
            Exit Sub
        End If

        Opt.SaveFormSize(Me, False, True)

    End Sub

    Private Sub frmImageViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Records which controls are visible and then hides them again.
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        ' InFormLoad stays True during setup and is cleared before the Display routines run.
        Me.InFormLoad = True

        SetIcon(Me)

        SetColours()

        SetFormFont(Me, ASFont, False)

        ' One handler serves both MouseMove and MouseDown on the image panel.
        AddHandler SpltImageViewer.Panel1.MouseMove, AddressOf SplitContainer1Panel1_MouseMove_MouseDown
        AddHandler SpltImageViewer.Panel1.MouseDown, AddressOf SplitContainer1Panel1_MouseMove_MouseDown

        ImageTouchWindow = New ImageTouchWindow(SpltImageViewer.Panel1, AddressOf MoveImageFromTouch, AddressOf ZoomImageFromTouch)


        AddHandler SpltImageViewer.Panel1.Click, AddressOf SplitContainer1_Panel1_Click
        AddHandler SpltImageViewer.Panel1.Paint, AddressOf SpltContainer_Panel1_Paint

        Me.InFormLoad = False
        Me.FormLoadFinished = True
        DisplayZoomPanel()
        DisplayScrollBars()
        DisplayThumbnailViewer()

        ' IsReload starts True; source-convert mode sets it False, which makes SetUpScreen hide
        ' the add and unlink buttons and the information panel.
        Dim IsReload As Boolean = True
        If InSourceConvertForm Then
            IsReload = False
            ' For each image with no thumbnail, the file name is looked up from its object ID,
            ' loaded as the current image and its thumbnail stored at the same index, so the
            ' current image changes as a side effect before selection below.
            For I = 0 To ASImages.ImageCount - 1
                Dim imageDetails As clsImages.ImageDetails = ASImages.GetImageDetails(I)
                If imageDetails.ImageThumbnail Is Nothing Then
                    Dim Filename As String = ""
                    Dim SBlookup As String = ""
                    Dim link As String = ""
                    GL.GetObjectBasicInformation(imageDetails.ObjectID, Filename, SBlookup, link)
                    LoadImage(Filename, Nothing)
                    ASImages.UpdateImageThumbNail(GetThumbnailFromCurrentImage(), I)
                End If
            Next

        End If

        SetUpScreen(IsReload)

        ' Restores the saved always-on-top choice, which AlwaysOnTopSet then applies.
        If Opt.GetBooleanValue("ImageViewerAlwaysOnTop", "00") = True Then
            chkAlwaysOnTop.Checked = True
        Else
            chkAlwaysOnTop.Checked = False
        End If

        AlwaysOnTopSet()


        If DebuggingThisForm = True Then
            lstdebug.Items.Clear()
            lstdebug.Visible = True
        Else
            lstdebug.Visible = False
        End If


        ' Selection type 1 or 2 opens the matching image only if its picture box is visible; any
        ' other case, including a hidden box, falls through to the add-image path.
        If ImageFormSelectionType = 1 And PicImage1.Visible = True Then
            Call PicImage1or2_Click(PicImage1, Nothing)
        ElseIf ImageFormSelectionType = 2 And PicImage2.Visible = True Then
            Call PicImage1or2_Click(PicImage2, Nothing)
        Else
            cmdAddImage_Click(Me, Nothing)
        End If

        InDisplayRoutine = False

        ' Resetting to -1 means a later Reload without a new selection goes to the add-image path.
        ImageFormSelectionType = -1

        ' Drag-drop handlers are attached only after the initial image has been chosen.
        AddHandler SpltImageViewer.Panel1.DragDrop, AddressOf SpltImageViewer_DragDrop
        AddHandler SpltImageViewer.Panel1.DragEnter, AddressOf SpltImageViewer_DragEnter


    End Sub

    ''' <summary>
    ''' Steps the zoom combo one entry up or down, doing nothing at either end of the list, and
    ''' clears both fit flags so the chosen zoom is not overridden.
    ''' </summary>
    Private Sub ZoomImageFromTouch(zoomIn As Boolean)
        Dim c As clsExtendedComboBox
        If ImageMode = EnumImageMode.Image Then
            If zoomIn AndAlso ComZoom.SelectedIndex < ComZoom.Items.Count - 1 Then
                c = ComZoom
                c.SelectedIndex += 1
            ElseIf Not zoomIn AndAlso ComZoom.SelectedIndex > 0 Then
                c = ComZoom
                c.SelectedIndex -= 1
            End If

            FitToWidthWasClicked = False
            FitToScreenWasClicked = False
        End If
    End Sub

    ''' <summary>
    ''' Repeats Load's thumbnail, layout and selection steps without re-attaching handlers or
    ''' creating another touch window, which would duplicate event handling.
    ''' </summary>
    Public Sub Reload()
        Dim IsReload As Boolean = True

        DisplayThumbnailViewer()
        If InSourceConvertForm Then
            IsReload = False
            For I = 0 To ASImages.ImageCount - 1
                Dim imageDetails As clsImages.ImageDetails = ASImages.GetImageDetails(I)
                If imageDetails.ImageThumbnail Is Nothing Then
                    Dim Filename As String = ""
                    Dim SBlookup As String = ""
                    Dim link As String = ""
                    GL.GetObjectBasicInformation(imageDetails.ObjectID, Filename, SBlookup, link)
                    LoadImage(Filename, Nothing)
                    ASImages.UpdateImageThumbNail(GetThumbnailFromCurrentImage(), I)
                End If
            Next

        End If

        SetUpScreen(IsReload)


        If ImageFormSelectionType = 1 And PicImage1.Visible = True Then
            Call PicImage1or2_Click(PicImage1, Nothing)
        ElseIf ImageFormSelectionType = 2 And PicImage2.Visible = True Then
            Call PicImage1or2_Click(PicImage2, Nothing)
        Else
            cmdAddImage_Click(Me, Nothing)
        End If
        InDisplayRoutine = False

        ImageFormSelectionType = -1

    End Sub

    ''' <summary>
    ''' Reports the checkbox state; the property has no declared type, so callers receive an Object.
    ''' </summary>
    Public ReadOnly Property AlwaysOnTop()
        Get
            Return chkAlwaysOnTop.Checked
        End Get
    End Property

    Public Sub AlwaysOnTopSet()
        If chkAlwaysOnTop.Checked = True Then
            Me.TopMost = True
        Else
            Me.TopMost = False
        End If
        ' The choice is saved to the options only while the checkbox is enabled.
        If chkAlwaysOnTop.Enabled = True Then
            Opt.SetBooleanValue("ImageViewerAlwaysOnTop", Me.TopMost, "00", True, True)
        End If


    End Sub

    Public Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm

        PanImageNeworOld.BackColor = ColourSchemeCurrent.ColourPanel
        PanChooseFile.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanNeworExistingImage.BackColor = ColourSchemeCurrent.ColourPanel
        PanButtons.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanTitle.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanChooseExistingImage.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanExistingImageDetails.BackColor = ColourSchemeCurrent.ColourSubPanel

        PanTools.BackColor = ColourSchemeCurrent.ColourForm
        ' The image area stays black whatever the colour scheme.
        SpltImageViewer.Panel1.BackColor = Color.Black

        PanThumbnails.BackColor = ColourSchemeCurrent.ColourPanel
        PanZoom.BackColor = ColourSchemeCurrent.ColourPanel


    End Sub

    Private Sub SetUpScreen(MainFormCall As Boolean)

        'move things around into their starting positions
        PanChooseExistingImage.Parent = PanImageNeworOld
        PanExistingImageDetails.Parent = PanImageNeworOld

        PanExistingImageDetails.Anchor = AnchorStyles.Left + AnchorStyles.Right + AnchorStyles.Top
        PanChooseExistingImage.Anchor = AnchorStyles.Left + AnchorStyles.Right + AnchorStyles.Top

        PanChooseExistingImage.Left = PanChooseFile.Left
        PanExistingImageDetails.Left = PanChooseFile.Left

        PanChooseExistingImage.Width = PanChooseFile.Width
        PanExistingImageDetails.Width = PanChooseFile.Width

        PanChooseExistingImage.Top = PanChooseFile.Top
        ' Aligns the bottom of the details panel with the bottom of PanTitle; e.g. title top 10,
        ' height 300 and details height 80 give a top of 230, and the choose panel then fills from
        ' PanChooseFile.Top down to 228.
        PanExistingImageDetails.Top = PanTitle.Top + PanTitle.Height - PanExistingImageDetails.Height

        PanChooseExistingImage.Height = PanExistingImageDetails.Top - PanChooseExistingImage.Top - 2

        ' Leaves ImageSidePanelWidth for the second panel, skipped when the split container is too
        ' narrow to give the first panel more than one pixel.
        If SpltImageViewer.Width - ImageSidePanelWidth > 1 Then SpltImageViewer.SplitterDistance = SpltImageViewer.Width - ImageSidePanelWidth


        If MainFormCall = False Then
            cmdAddImage.Visible = False
            cmdUnlink.Visible = False
            HideInformationPanel()
        Else
            cmdAddImage.Visible = True
            cmdUnlink.Visible = True
        End If
    End Sub

    Private Sub frmImageViewer_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

        If Me.FormLoading = True Then
            ' While the form is still loading, forces a layout pass through the resize handler.
            frmImageViewer_Resize(Nothing, Nothing)
        End If

        ' Rechecked on each activation so the paste button tracks the clipboard for images or file
        ' lists.
        cmdPasteImage.Visible = Clipboard.ContainsImage() Or Clipboard.ContainsFileDropList()

    End Sub
End Class
