' Handles the mouse over the image panel and the loading of new or pasted images with their title
' options. A mouse move or press over the panel does one of two things. With the magnifier on, it
' composes a lens into an off-screen bitmap and draws that straight onto the panel. With it off,
' it pans the image by moving the scroll bars and redrawing. prevMagnifier and prevmagnifierpos
' are shared with ClearPreviousMagnifier, so the area under the last lens can be repainted from
' PicOriginal. Loading an image ends in DisplayPanTitle, which sets InDisplayRoutine so that its
' own radio changes do not mark the details as edited.
Imports System.ComponentModel

Partial Public Class frmImageViewer
    Inherits System.Windows.Forms.Form

    ' 0 = not set
    ' 1 = Filename
    ' 2 = Source Title
    ' 3 = Template
    ' 4 = Custom

    Private Sub SplitContainer1Panel1_MouseMove_MouseDown(sender As Object, e As MouseEventArgs)
        ' Nothing happens unless this form is the active form, so movement over an inactive viewer
        ' changes neither capture nor cursor.
        If ActiveForm Is Me Then
            If Me.ActiveControl IsNot Nothing Then
                ' Focus moves to the image panel unless the active control already carries that
                ' exact name string.
                If Me.ActiveControl.Name <> "SplitContainer1.Panel1" Then
                    SpltImageViewer.Panel1.Focus()
                End If
            End If

            If ImageMode = EnumImageMode.Image Then
                Dim diffx, diffy As Integer
                Dim newmagnifierpos As Rectangle

                ' The bounds are strict, so a pointer at 0 or at exactly the panel width or height
                ' counts as outside and falls to the branch that releases capture and repaints the
                ' old lens area.
                If e.Location.X > 0 And e.Location.X < SpltImageViewer.Panel1.Width And e.Location.Y > 0 And e.Location.Y < SpltImageViewer.Panel1.Height Then

                    ' Capturing keeps the panel receiving mouse events while the pointer is being
                    ' tracked.
                    SpltImageViewer.Panel1.Capture = True

                    If chkMagnifier.Checked Then
                        If e.Button = MouseButtons.Left Or e.Button = MouseButtons.None Then
                            ' Hides the cursor while the lens or target square stands in for it.
                            System.Windows.Forms.Cursor.Current = Nothing

                            If e.Button = MouseButtons.Left Then
                                ' With the left button down the lens is MagnifySize square, offset
                                ' 200 pixels up and left of the pointer. It is centred on the
                                ' pointer only when MagnifySize is 400.
                                newmagnifierpos = New Rectangle(e.Location.X - 200, e.Location.Y - 200, MagnifySize, MagnifySize)
                            Else
                                ' With no button down only a MagnifyTarget square is drawn, offset
                                ' 25 pixels, which centres it when MagnifyTarget is 50.
                                newmagnifierpos = New Rectangle(e.Location.X - 25, e.Location.Y - 25, MagnifyTarget, MagnifyTarget)
                            End If
                            ' define sizes, positions and temporary objects

                            If prevMagnifier = False Then
                                ' On the first lens, previous and new are the same, so the area to
                                ' redraw is just the new rectangle.
                                prevmagnifierpos = newmagnifierpos
                                prevMagnifier = True
                            End If

                            ' new rectangle total area where the images have to be drawn
                            diffx = MinValue(newmagnifierpos.X, prevmagnifierpos.X)
                            ' diffx and diffy are the top-left corner of the union of the old and
                            ' new lens rectangles. Negative values are clamped to the panel edge
                            ' just below, for example a new X of -150 and an old X of 30 give 0.
                            diffy = MinValue(newmagnifierpos.Y, prevmagnifierpos.Y)

                            If diffx < 0 Then diffx = 0
                            If diffy < 0 Then diffy = 0

                            ' The right edge of the union is clamped to the panel width and then
                            ' turned into a width. For example, a new lens at 100 and an old one
                            ' at 80, each 400 wide, give 500. A panel 450 wide cuts that to 450,
                            ' and subtracting diffx 80 leaves 370.
                            Dim w As Integer = MaxValue(newmagnifierpos.X + newmagnifierpos.Width, prevmagnifierpos.X + prevmagnifierpos.Width)

                            If w > SpltImageViewer.Panel1.Width Then w = SpltImageViewer.Panel1.Width
                            w = w - diffx

                            Dim H As Integer = MaxValue(newmagnifierpos.Y + newmagnifierpos.Height, prevmagnifierpos.Y + prevmagnifierpos.Height)

                            If H > SpltImageViewer.Panel1.Height Then H = SpltImageViewer.Panel1.Height
                            H = H - diffy

                            ' canvas and graphics for the total area
                            Dim buf As Bitmap
                            Dim g As Graphics
                            Dim buffrect As Rectangle  ' position in the drawn image
                            Dim srcrect As Rectangle   ' rect used for drawing in the temp canvas

                            ' now can set position and size too
                            buffrect = New Rectangle(0, 0, w, H)
                            ' Maps the union back to image pixels: the scroll values are image
                            ' offsets, and panel distances are divided by zoomvalue. At zoom 2
                            ' with HScrollBar1 at 100 and diffx 80, the source X is 140 and a
                            ' 370-wide area reads 185 image pixels.
                            srcrect = New Rectangle((HScrollBar1.Value + (diffx / zoomvalue)), VScrollBar1.Value + (diffy / zoomvalue), w / zoomvalue, H / zoomvalue)

                            ' The buffer covers both the old and new lens, so one blit both erases
                            ' the old lens with plain image and shows the new one.
                            buf = New Bitmap(w, H)    ' width, height
                            g = Graphics.FromImage(buf)

                            ' clear before drawing
                            g.Clear(Color.Black)

                            ' draw new Image on entire zoomed area

                            g.DrawImage(Me.PicOriginal.Image, buffrect, srcrect, GraphicsUnit.Pixel)

                            If e.Button = MouseButtons.Left Then

                                ' The lens position inside the buffer is relative to the union
                                ' origin (diffx, diffy), not to the panel.
                                buffrect.X = newmagnifierpos.X - diffx
                                buffrect.Y = newmagnifierpos.Y - diffy
                                buffrect.Width = newmagnifierpos.Width
                                buffrect.Height = newmagnifierpos.Height

                                ' The source is a third of the lens size, centred on the pointer's
                                ' image position, and it is stretched to the full lens, which
                                ' gives 3x magnification over the current zoom. Take a 400 lens at
                                ' zoom 1 with the pointer at X 300 and scroll 0: the source starts
                                ' near 233 and is about 133 wide.
                                srcrect = New Rectangle(HScrollBar1.Value + (e.Location.X / zoomvalue - (newmagnifierpos.Width / 2 / 3) / zoomvalue), VScrollBar1.Value + (e.Location.Y / zoomvalue - (newmagnifierpos.Height / 2 / 3) / zoomvalue), newmagnifierpos.Width / 3 / zoomvalue, newmagnifierpos.Height / 3 / zoomvalue)

                                g.DrawImage(Me.PicOriginal.Image, buffrect, srcrect, GraphicsUnit.Pixel)

                            Else
                                ' draw new ellipsis and its border

                                buffrect.X = newmagnifierpos.X - diffx
                                buffrect.Y = newmagnifierpos.Y - diffy
                                ' One pixel is taken off because GDI+ outlines cover width+1
                                ' pixels, and this keeps the ellipse and square inside the lens
                                ' rectangle.
                                buffrect.Width = newmagnifierpos.Width - 1
                                buffrect.Height = newmagnifierpos.Height - 1


                                g.DrawEllipse(System.Drawing.Pens.White, buffrect)
                                g.DrawRectangle(System.Drawing.Pens.Black, buffrect)

                            End If


                            g.Dispose()

                            'save the temp buffer
                            Dim OldBuf As Image = Me.PicDrawBuff.Image
                            Me.PicDrawBuff.Image = buf
                            If OldBuf IsNot Nothing Then OldBuf.Dispose()

                            Using pg As Graphics = SpltImageViewer.Panel1.CreateGraphics
                                ' Drawing is done with CreateGraphics straight onto the panel, so
                                ' it is not kept and any later repaint of the panel replaces it.
                                pg.DrawImageUnscaled(Me.PicDrawBuff.Image, diffx, diffy)
                            End Using
                            prevMagnifier = True
                            ' Stores this lens as the previous one for the next union and for
                            ' ClearPreviousMagnifier.
                            prevmagnifierpos = newmagnifierpos
                        End If

                    Else
                        ' With the magnifier off and the pointer over a visible scroll bar,
                        ' capture is released so the bar itself gets the mouse.
                        If VScrollBar1.Visible = True Then
                            If e.X >= VScrollBar1.Location.X Then
                                System.Windows.Forms.Cursor.Current = Cursors.Default
                                SpltImageViewer.Panel1.Capture = False
                                Exit Sub
                            End If
                        End If

                        If HScrollBar1.Visible = True Then
                            If e.Y >= HScrollBar1.Location.Y Then
                                System.Windows.Forms.Cursor.Current = Cursors.Default
                                SpltImageViewer.Panel1.Capture = False
                                Exit Sub
                            End If
                        End If

                        System.Windows.Forms.Cursor.Current = Cursors.SizeAll
                        ' define sizes, positions and temporary objects
                        If e.Button = MouseButtons.Left Then

                            If prevDrag = True Then


                                ' The drag distance is negated and scaled to image pixels, so the
                                ' image follows the pointer. Moving the pointer 40 right at zoom 2
                                ' gives -20, and HScrollBar1 goes from 100 to 80. Assigning to
                                ' Long rounds the Double.
                                Dim diffPosX As Long = ((e.X - prevDragpos.X) * -1) / zoomvalue
                                Dim diffPosY As Long = ((e.Y - prevDragpos.Y) * -1) / zoomvalue

                                Dim prevHScrollValue As Long = HScrollBar1.Value
                                Dim prevVScrollValue As Long = VScrollBar1.Value


                                ' DoNotScroll stays True only while the bar values are changed
                                ' here, and it is reset before the single DisplayImage call below.
                                DoNotScroll = True

                                If diffPosX <> 0 And HScrollBar1.Visible Then

                                    ' Clamps the new value to Minimum..Maximum, because
                                    ' ScrollBar.Value throws outside that range.
                                    If (HScrollBar1.Value + diffPosX) > HScrollBar1.Maximum Then
                                        HScrollBar1.Value = HScrollBar1.Maximum
                                    ElseIf (HScrollBar1.Value + diffPosX) < HScrollBar1.Minimum Then
                                        HScrollBar1.Value = HScrollBar1.Minimum
                                    Else
                                        HScrollBar1.Value += diffPosX
                                    End If

                                End If

                                If diffPosY <> 0 And VScrollBar1.Visible Then

                                    If (VScrollBar1.Value + diffPosY) > VScrollBar1.Maximum Then
                                        VScrollBar1.Value = VScrollBar1.Maximum
                                    ElseIf (VScrollBar1.Value + diffPosY) < VScrollBar1.Minimum Then
                                        VScrollBar1.Value = VScrollBar1.Minimum
                                    Else
                                        VScrollBar1.Value += diffPosY
                                    End If

                                End If

                                DoNotScroll = False
                                ' Redraws only when a bar actually moved, so a drag blocked at
                                ' both limits costs no redraw.
                                If prevHScrollValue <> HScrollBar1.Value Or prevVScrollValue <> VScrollBar1.Value Then
                                    If DebuggingThisForm Then
                                        lstdebug.Items.Insert(0, "MouseMove")
                                    End If
                                    DisplayImage()
                                End If
                            Else
                                ' The first left-button move of a drag only records the start
                                ' point. Panning starts on the next move.
                                prevDrag = True
                            End If

                            ' The position is recorded after every left-button move, so each delta
                            ' is measured from the last event, not from where the drag began.
                            prevDragpos = e.Location
                            Exit Sub

                        Else
                            ' Any move without the left button ends the drag, so the next press
                            ' starts fresh and does not jump.
                            prevDrag = False
                        End If

                    End If
                Else
                    ' Leaving the panel releases capture and repaints the image under the last
                    ' lens.
                    SpltImageViewer.Panel1.Capture = False
                    ClearPreviousMagnifier()
                    Exit Sub
                End If
            Else
                ' Outside Image mode the cursor is reset to the default.
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If
        End If


    End Sub

    ''' <summary>
    ''' Repaints the area of the last drawn lens from PicOriginal onto the panel, using the current
    ''' scroll and zoom. It does nothing if no lens has been drawn, and it leaves prevMagnifier as
    ''' it is.
    ''' </summary>
    Private Sub ClearPreviousMagnifier()
        If prevMagnifier Then
            Dim buffrect As Rectangle
            ' Same panel-to-image mapping as the move handler: with scroll 50, a lens X of 100 and
            ' zoom 2, the source X is 100 and a 400 lens reads 200 image pixels.
            buffrect = New Rectangle(HScrollBar1.Value + (prevmagnifierpos.X / zoomvalue), VScrollBar1.Value + (prevmagnifierpos.Y / zoomvalue), prevmagnifierpos.Width / zoomvalue, prevmagnifierpos.Height / zoomvalue)
            Dim g As Graphics
            g = Me.SpltImageViewer.Panel1.CreateGraphics

            g.DrawImage(Me.PicOriginal.Image, prevmagnifierpos, buffrect, GraphicsUnit.Pixel)

            g.Save()
            g.Dispose()
        End If
    End Sub

    Private Sub frmImageViewer_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        ' Only the plain wheel scrolls here, and a wheel with Ctrl held is left alone. A positive
        ' Delta passes True (Down), which lowers the vertical bar value by LargeChange.
        If (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
            MoveScrollbar(Me.VScrollBar1, IIf(e.Delta > 0, True, False))
        End If
    End Sub

    Private Sub SplitContainer1_Panel1_Click(sender As Object, e As EventArgs)
        ' Only for files that cannot be shown in the viewer: a click opens the file with the
        ' program Windows associates with it.
        If ImageMode = EnumImageMode.NotViewableImage Then
            Try
                Dim imgfile As String = CurrentImagePath
                Dim CanViewFile As Boolean = True
                ' A path that does not exist as given is tried again relative to the current
                ' GEDCOM media parent folder. If that fails too, nothing is opened and no message
                ' is shown.
                If Not FileIO.FileSystem.FileExists(CurrentImagePath) Then
                    If FileIO.FileSystem.FileExists(AncestralSourcesGlobals.CurrentGEDCOMMediaParentPath & "\" & imgfile) Then
                        CanViewFile = True
                        imgfile = AncestralSourcesGlobals.CurrentGEDCOMMediaParentPath & "\" & imgfile
                    Else
                        CanViewFile = False
                    End If
                End If

                If CanViewFile Then
                    With New Process
                        With .StartInfo
                            .FileName = imgfile
                            ' UseShellExecute lets the shell choose the program from the file type
                            ' instead of running the file as an executable.
                            .UseShellExecute = True
                        End With
                        .Start()
                    End With
                End If
            Catch
                ' Any failure starting the process is reported with Err.Description and then
                ' cleared.
                ASMessageBox("The file could not be viewed: " & Err.Description, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                Err.Clear()
            End Try
        End If

    End Sub

    Private Sub chkMagnifier_CheckedChanged(sender As Object, e As EventArgs) Handles chkMagnifier.CheckedChanged
        ' Keeps the menu item's check mark in step with the magnifier checkbox.
        MagnifyToolStripMenuItem.Checked = Me.chkMagnifier.Checked
    End Sub

    Private Sub MagnifyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MagnifyToolStripMenuItem.Click
        ' The menu toggles itself and then sets the checkbox. The checkbox's CheckedChanged writes
        ' back the same value, so the exchange stops after one round.
        MagnifyToolStripMenuItem.Checked = Not MagnifyToolStripMenuItem.Checked
        chkMagnifier.Checked = MagnifyToolStripMenuItem.Checked
    End Sub

    Private Sub ConMenPicMain_Opening(sender As Object, e As CancelEventArgs) Handles ConMenPicMain.Opening
        ' The lens is erased before the context menu appears, so it is not left painted on the
        ' panel under the menu.
        ClearPreviousMagnifier()
    End Sub

    Private Sub ActualSize100ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActualSize100ToolStripMenuItem.Click
        ' Choosing the 100% entry of the zoom combo by index leaves the zoom change to that
        ' combo's own handling.
        ComZoom.SelectedIndex = Zoom100Index
    End Sub

    ''' <summary>
    ''' Moves a visible bar by one LargeChange, clamped at its limits. Down means toward Minimum:
    ''' with Value 30, LargeChange 50 and Minimum 0, the value becomes 0. A bar already at the limit
    ''' is not set again, so no change events fire.
    ''' </summary>
    Private Sub MoveScrollbar(s As ScrollBar, Down As Boolean)
        If s.Visible Then
            If Down Then
                If s.Value - s.LargeChange <= s.Minimum Then
                    If s.Value <> s.Minimum Then
                        s.Value = s.Minimum
                        Exit Sub
                    End If
                Else
                    s.Value -= s.LargeChange
                    Exit Sub
                End If
            Else
                If s.Value + s.LargeChange >= s.Maximum Then
                    If s.Value <> s.Maximum Then
                        s.Value = s.Maximum
                        Exit Sub
                    End If
                Else
                    s.Value += s.LargeChange
                End If
            End If
        End If
    End Sub

    Private Sub CmdSelectFile_Click(sender As Object, e As EventArgs) Handles CmdSelectFile.Click
        ' The dialog opens in the folder from GetImagePath. LoadANewImage later passes the chosen
        ' file's parent folder to SaveImagePath.
        OpenFileDialog1.InitialDirectory = GetImagePath()
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Image Files|*.bmp;*.gif;*.jpg;*.jpeg;*.pcx;*.tif;*.png;*.tga;*.wmf|Bitmap Files (.bmp)|*.bmp|GIF Files (.gif)|*.gif|JPEG Files (.jpg,.jpeg)|*.jpg;*.jpeg|PCX Files (.pcx)|*.pcx|TIFF Files (.tif)|*.tif|PNG Files (*.png)|*.png|Targa TGA Files (*.tga)|*.tga|Placeable Metafiles (*.wmf)|*.wmf|All Files (*.*)|*.*"

        OpenFileDialog1.FilterIndex = 0
        OpenFileDialog1.ValidateNames = True
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True

        ' Cancelling the dialog leaves the current image and state untouched.
        If OpenFileDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        LoadANewImage(OpenFileDialog1.FileName)

    End Sub

    Private Sub LoadAPastedFile()

        Dim enumerator As System.Collections.Specialized.StringEnumerator = System.Windows.Forms.Clipboard.GetFileDropList.GetEnumerator
        While enumerator.MoveNext()


            Dim filename As String = enumerator.Current
        End While
    End Sub


    Private Sub LoadAPastedImage()


        Try
            LabNewFileName.Text = "Pasted Image"


            ' The old image is kept and disposed only after PicOriginal holds the clipboard image,
            ' so the picture box never shows a disposed image.
            Dim OldImage As Image = PicOriginal.Image
            PicOriginal.Invalidate()
            PicOriginal.Image = Clipboard.GetImage
            If OldImage IsNot Nothing Then OldImage.Dispose()

            ImageMode = EnumImageMode.Image
            ImageDisplayed = True

            ' The resize handler is called directly with Nothing arguments to redo the layout for
            ' the new image size.
            frmImageViewer_Resize(Nothing, Nothing)
            EnableForDisplayImage()
            DisplayImage()
            ' True marks the image as pasted, so title and rename defaults come from the "Paste"
            ' option keys and the filename title is hidden.
            DisplayPanTitle(True)
            DisplayPanButtons()
            EditedDetails = True
            cmdSaveImage.Enabled = True
            cmdSaveAndCloseImage.Enabled = True
            cmdCancel.Enabled = True

        Catch
            ' Any exception while taking the clipboard image switches the viewer to its
            ' not-viewable state.
            ImageNotViewable()
        End Try

    End Sub


    Private Sub LoadANewImage(ImagePath As String)

        CurrentImagePath = ImagePath
        LabNewFileName.Text = CurrentImagePath
        aToolTip.SetToolTip(LabNewFileName, CurrentImagePath)

        Dim filename As String = CurrentImagePath
        Dim dummy As Drawing.Image = Nothing
        ' LoadImage is given a dummy image variable, so only its effect on the form matters here.
        LoadImage(filename, dummy)


        SaveImagePath(FileIO.FileSystem.GetParentPath(CurrentImagePath))

        DisplayPanTitle(False)
        DisplayPanButtons()
        EditedDetails = True
        cmdSaveImage.Enabled = True
        cmdSaveAndCloseImage.Enabled = True
        cmdCancel.Enabled = True

    End Sub

    Private Sub DisplayPanTitle(PastedImage As Boolean)
        ' Records whether the current image was pasted, before the early exit below, so the flag
        ' is set even when no title options are shown.
        CurrentImageIsPasted = PastedImage

        Dim EffectiveSourceType As String = GetEffectiveSourceType()
        ' Without an effective source type, the title panel and its options are left untouched.
        If EffectiveSourceType = "" Then
            Exit Sub
        End If

        txtFileName.Visible = False
        lblFileName.Visible = False

        Dim DefaultSelectedTitle As Integer

        If Not PastedImage Then
            DefaultSelectedTitle = Opt.GetIntegerValue("ImageTitleOption", EffectiveSourceType)

            ' A value of -1 means the source type has no setting of its own, so the "00" option
            ' set is used as the default.
            If DefaultSelectedTitle = -1 Then DefaultSelectedTitle = Opt.GetIntegerValue("ImageTitleOption", "00")

            RadTitleFilename.Visible = True
            txtFileName.Visible = False
            lblFileName.Visible = False
        Else
            DefaultSelectedTitle = Opt.GetIntegerValue("ImageTitleOptionPaste", EffectiveSourceType)

            If DefaultSelectedTitle = -1 Then DefaultSelectedTitle = Opt.GetIntegerValue("ImageTitleOptionPaste", "00")

            RadTitleFilename.Visible = False

            Dim DefaultRenameOption As Integer
            DefaultRenameOption = Opt.GetIntegerValue("ImageRenamePaste", EffectiveSourceType)
            If DefaultRenameOption = -1 Then DefaultRenameOption = Opt.GetIntegerValue("ImageRenamePaste", "00")

            ' For pasted images, renaming is ticked only when the stored option equals 1.
            ChkRename.Checked = (DefaultRenameOption = 1)

        End If

        ' When templated sources are on with a title option above 1, the source-title choice is
        ' disabled. A stored choice of 2 falls back to 0, which the Select below treats as the
        ' template.
        If Opt.GetBooleanValue("TemplatedSources", "00") And Opt.GetIntegerValue("TemplatedSourcesTitleOption", "00") > 1 Then
            RadTitleSourceTitle.Enabled = False
            If DefaultSelectedTitle = 2 Then DefaultSelectedTitle = 0 ' Don't allow the Title option
        Else
            RadTitleSourceTitle.Enabled = True
        End If


        ' InDisplayRoutine stays True while the radios are set, so RadTitleAny_CheckedChanged does
        ' not mark the details as edited.
        InDisplayRoutine = True

        TxtCustomTitle.Enabled = False
        TxtAdditionalInformation.Text = ""
        TxtAdditionalInformation.Enabled = False
        cmdEditTemplateItems.Visible = False


        ' The codes follow the list at the top of the class: 1 filename, 2 source title, 3
        ' template, anything else custom. 0 (not set) is shown as the template.
        Select Case DefaultSelectedTitle
            Case 1
                RadTitleFilename.Checked = True
                ChkRename.Visible = False
            Case 2
                RadTitleSourceTitle.Checked = True
                ChkRename.Visible = True
            Case 0, 3
                RadTitleImageTemplate.Checked = True
                ChkRename.Visible = True
                If CurrentEntryType = "10" Then
                    cmdEditTemplateItems.Visible = True
                End If

                EnableDisableImageInfo()


            Case Else
                RadTitleCustom.Checked = True
                TxtCustomTitle.Enabled = True
                ChkRename.Visible = True
        End Select

        If Not PastedImage Then


            ' ImageRenameSet decides whether this source type's own ImageRename value or the "00"
            ' value applies.
            If Opt.GetBooleanValue("ImageRenameSet", EffectiveSourceType) Then
                ChkRename.Checked = Opt.GetBooleanValue("ImageRename", EffectiveSourceType)
            Else
                ChkRename.Checked = Opt.GetBooleanValue("ImageRename", "00")
            End If

            ChkRename.Enabled = True
        Else
            ' For pasted images the rename handler is called directly, so whatever depends on
            ' ChkRename is updated for the checked state set above.
            ChkRename_CheckedChanged(Nothing, Nothing)
        End If

        ' A stored "-" means the source type has no keywords of its own, and the "00" keywords are
        ' used.
        If Opt.GetStringValue("ImageKeywords", EffectiveSourceType) <> "-" Then
            txtKeywords.Text = Opt.GetStringValue("ImageKeywords", EffectiveSourceType)
        Else
            txtKeywords.Text = Opt.GetStringValue("ImageKeywords", "00")
        End If

        PanTitle.Enabled = True
        PanTitle.Visible = True

        DisplayPreviewTitleLabels()

        InDisplayRoutine = False

    End Sub

    Private Sub DisplayPreviewTitleLabels()

        ' The filename preview and its tooltip both come from the path shown in LabNewFileName,
        ' which is "Pasted Image" for clipboard images.
        LabPreviewFilename.Text = modFileRoutines.FileNameTitle(LabNewFileName.Text)
        aToolTip.SetToolTip(LabPreviewFilename, modFileRoutines.FileNameTitle(LabNewFileName.Text))


        ' The source-title preview is computed only while that option is enabled. Otherwise the
        ' label explains why it is not available.
        If RadTitleSourceTitle.Enabled = True Then
            aToolTip.SetToolTip(LabPreviewSourceTitle, GetImageTitleFromSourceTitle(CurrentEntryType))
            LabPreviewSourceTitle.Text = "Currently: " & GetImageTitleFromSourceTitle(CurrentEntryType)
        Else
            LabPreviewSourceTitle.Text = "Not available as Family Historian will generate source title"
        End If

        ' The template preview uses the trimmed additional-information text, which DisplayPanTitle
        ' clears before this is called.
        aToolTip.SetToolTip(LabPreviewImageTemplate, GetImageTitleFromTemplate(CurrentEntryType, TxtAdditionalInformation.Text.Trim))
        LabPreviewImageTemplate.Text = "Currently: " & GetImageTitleFromTemplate(CurrentEntryType, TxtAdditionalInformation.Text.Trim)

    End Sub

    Private Sub DisplayPanExistingImageDetails()
        PanExistingImageDetails.Enabled = True
    End Sub

    Private Sub DisplayPanButtons()
        PanButtons.Enabled = True
        ' Unlinking is offered only for an image that already exists, not for one being added.
        If AddingNewImage Then
            cmdUnlink.Enabled = False
        Else
            cmdUnlink.Enabled = True
        End If
        cmdSaveImage.Enabled = True
        cmdSaveAndCloseImage.Enabled = True
        cmdCancel.Enabled = True
    End Sub

    Private Sub RadTitleAny_CheckedChanged(sender As Object, e As EventArgs) Handles RadTitleFilename.CheckedChanged, RadTitleSourceTitle.CheckedChanged, RadTitleImageTemplate.CheckedChanged, RadTitleCustom.CheckedChanged
        ' Shared by the four title radios. Changes made while InDisplayRoutine is set still enable
        ' the buttons but do not set EditedDetails.
        If Not InDisplayRoutine Then EditedDetails = True

        cmdSaveImage.Enabled = True
        cmdSaveAndCloseImage.Enabled = True
        cmdCancel.Enabled = True

        If sender Is RadTitleCustom Then
            TxtCustomTitle.Enabled = True
        Else
            TxtCustomTitle.Enabled = False
        End If

        cmdEditTemplateItems.Visible = False

        ' sender sets CurrentTitleRadSelected to the matching code 1–4. Only the template option
        ' for entry type "10" shows the template-items button.
        If sender Is RadTitleFilename Then
            CurrentTitleRadSelected = 1
            ChkRename.Visible = False
        ElseIf sender Is RadTitleSourceTitle Then
            CurrentTitleRadSelected = 2
            ChkRename.Visible = True
        ElseIf sender Is RadTitleImageTemplate Then
            CurrentTitleRadSelected = 3
            ChkRename.Visible = True
            If CurrentEntryType = "10" Then
                cmdEditTemplateItems.Visible = True
            End If
        Else
            CurrentTitleRadSelected = 4
            ChkRename.Visible = True
        End If

        EnableDisableImageInfo()

    End Sub


End Class
