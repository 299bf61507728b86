Imports System.ComponentModel
Imports System.Runtime.InteropServices


Partial Public Class frmImageViewer
    Inherits System.Windows.Forms.Form

    Dim ImageDisplayed As Boolean = False
    Dim zoomvalue As Single = 1.0F
    Dim prevMagnifier As Boolean = False
    Dim prevDrag As Boolean = False
    Dim IgnorePaint As Boolean = False
    Dim Zoom100Index As Integer = 19
    Dim DoNotScroll As Boolean = False
    Dim FormLoading As Boolean = True
    Public ImageSidePanelWidth As Integer = ImageSidePanelStandardWidth
    Dim CurrentImagePath As String = ""                 ' Record the current path we are working on on this form
    Dim CurrentTitleRadSelected As Integer = -1         ' The current item in the image title list that is selected
    Dim AddingNewImage As Boolean = True                ' When adding a new image to the existing list, set this to true if the form was closed this way and to false otherwise 
    Public EditedDetails As Boolean = False             ' Set to true when data is being edited in the form - this is to prevent multiple save messages when changing images
    ' The next variable is used to ignore calls to TXTkeywords_Textchanged, when moving to a new image
    Dim InDisplayRoutine As Boolean = True
    Dim CurrentImageIsPasted As Boolean = False         ' True when we have pasted an image (do not allow title amendments in this case)
    Dim FitToScreenWasClicked As Boolean = False        ' True if we clicked on fit to Screen while the form was running
    Dim FitToWidthWasClicked As Boolean = False         ' True if we clicked on fit to screen width while the form was running

    Dim ImageMode As EnumImageMode = EnumImageMode.NoImage

    Dim DebuggingThisForm As Boolean = False            ' Add extra code if we are debugging
    Dim InFormLoad As Boolean = False                   ' True if we are loading the form
    Dim FormLoadFinished As Boolean = False
    ' True when code is running to process a split position change
    Dim InSplitMove As Boolean = False

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp("120", HelpNavigator.Topic, True)
    End Sub

    Private Sub SpltContainer_Panel1_Paint(sender As Object, e As PaintEventArgs)
        If DebuggingThisForm Then
            lstdebug.Items.Insert(0, "PicMainPaint")
        End If
        ' IgnorePaint lets code suppress redrawing while it changes the layout.
        If Not IgnorePaint Then
            DisplayImage()
        End If
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    Private Sub cmdUnlink_Click_1(sender As Object, e As EventArgs)
    End Sub

    Private Sub ChkRename_CheckedChanged(sender As Object, e As EventArgs) Handles ChkRename.CheckedChanged
        cmdCancel.Enabled = True
        cmdSaveImage.Enabled = True
        cmdSaveAndCloseImage.Enabled = True
        ' Loading an image sets InDisplayRoutine, so changes made by code do not count as user
        ' edits.
        If Not InDisplayRoutine Then
            EditedDetails = True
        End If
        If CurrentImageIsPasted Then
            ' Switch to a custom title before hiding the filename option, so a hidden option is
            ' never left selected.
            If ChkRename.Checked Then
                If RadTitleFilename.Checked Then
                    RadTitleCustom.Checked = True
                End If
                RadTitleFilename.Visible = False
                txtFileName.Visible = False
                lblFileName.Visible = False
            Else
                RadTitleFilename.Visible = True
                txtFileName.Visible = True
                lblFileName.Visible = True
            End If
        End If
    End Sub

    Private Sub chkAlwaysOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysOnTop.CheckedChanged
        AlwaysOnTopSet()
    End Sub

    Private Sub cmdEditTemplateItems_Click(sender As Object, e As EventArgs) Handles cmdEditTemplateItems.Click
        ImageViewerOnTopCheckBefore()
        Dim TemplateForm As New frmImageTitleTemplateEdit
        ChangeStartUpPositionIfNecessary(TemplateForm, ImageForm)
        TemplateForm.ShowDialog(Opt.GetStringValue("ImageTemplate", GetEffectiveSourceType()))
        TemplateForm.Dispose()
        ImageViewerOnTopCheckAfter()
        ' Title previews are redrawn after the template dialog closes, so they use the current
        ' template.
        DisplayPreviewTitleLabels()
    End Sub

    Private Sub cmdKeyFlatButtonwords_Click(sender As Object, e As EventArgs) Handles cmdKeyFlatButtonwords.Click
        ImageViewerOnTopCheckBefore()
        Dim KeywordsForm As New frmImageKeywords
        ChangeStartUpPositionIfNecessary(KeywordsForm, ImageForm)
        If KeywordsForm.ShowDialog(txtKeywords.Text) = DialogResult.OK Then
            ' Keywords are replaced only when the dialog returns OK. Setting the text fires
            ' TextChanged, which marks the details as edited.
            txtKeywords.Text = KeywordsForm.ReturnedKeywordString
        End If
        KeywordsForm.Dispose()
        ImageViewerOnTopCheckAfter()
    End Sub

    Private Sub txtKeywords_TextChanged(sender As Object, e As EventArgs) Handles txtKeywords.TextChanged
        ' Only user typing marks the details as edited and enables saving. Text set while an image
        ' is being displayed is ignored.
        If Not InDisplayRoutine Then
            EditedDetails = True
            cmdSaveImage.Enabled = True
            cmdSaveAndCloseImage.Enabled = True
            cmdCancel.Enabled = True
        End If
    End Sub

    Private Sub ScrollBars_VisibleChanged(sender As Object, e As EventArgs) Handles VScrollBar1.VisibleChanged, HScrollBar1.VisibleChanged
        DisplayScrollBars()
    End Sub

    Private Sub chkExistingFilter_CheckedChanged(sender As Object, e As EventArgs) Handles chkExistingFilter.CheckedChanged
        If chkExistingFilter.Checked Then
            txtFilter.Focus()
        Else
            ' Clearing the text also fires txtFilter_TextChanged, which rebuilds the list as well.
            txtFilter.Text = ""
        End If
        DisplayExistingImageList()
    End Sub

    Private Sub txtFilter_Click(sender As Object, e As EventArgs) Handles txtFilter.Click
        ' Clicking the filter box turns the filter on, and that moves focus to the box.
        If Not chkExistingFilter.Checked Then
            chkExistingFilter.Checked = True
        End If
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        DisplayExistingImageList()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub SpltImageViewer_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs)
        ' See if an image has been dropped on the form
        If ImageMode = EnumImageMode.NoImage AndAlso e.Data.GetDataPresent(DataFormats.FileDrop, False) = True Then
            ' FileDrop data is an array of paths. Only the first dropped file is loaded.
            LoadANewImage(e.Data.GetData(DataFormats.FileDrop)(0))    ' Load the image here
        End If
    End Sub

    Private Sub SpltImageViewer_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs)
        ' See if an image has been dropped on the form
        If ImageMode = EnumImageMode.NoImage Then                   ' This doesn't work if the form is already loaded.
            ' When an image is already shown the effect stays None, so the drop is refused.
            e.Effect = DragDropEffects.All                          ' Have to get the image from data.getdata(dataformats.filedrop), when the effects are applied 
        End If
    End Sub

    Private Sub SpltImageViewer_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SpltImageViewer.MouseWheel
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            ' Each wheel event moves the zoom list by one step whatever the size of Delta. The
            ' index is held within the list.
            Dim sign As Integer = Math.Sign(e.Delta)
            ' Wheel zoom only happens while Ctrl is held. Without Ctrl the wheel does nothing
            ' here.
            If sign < 0 AndAlso (ComZoom.SelectedIndex > 0) Then
                ComZoom.SelectedIndex -= 1
            ElseIf sign > 0 AndAlso (ComZoom.SelectedIndex < ComZoom.Items.Count - 1) Then
                ComZoom.SelectedIndex += 1
            End If
        End If
    End Sub


    ' ****************************************************************************************************************************************
    '
    '                              Initialisation, display and other common modules
    '
    ' ****************************************************************************************************************************************

    ' When we are asked to close the form
    Private Sub frmImageViewer_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' The image location is stored before the form closes.
        RememberImageLocation()
    End Sub

    Private Sub PanChooseExistingImage_SizeChanged(sender As Object, e As EventArgs) Handles PanChooseExistingImage.SizeChanged
        ' Relocate the components on the panel of existing listbox images
        lstImages.Width = PanChooseExistingImage.Width - lstImages.Left - 2
        lstImages.Height = PanChooseExistingImage.Height - lstImages.Top - 2
    End Sub

    Private Sub cmdPasteImage_Click(sender As Object, e As EventArgs) Handles cmdPasteImage.Click
        ' Paste an image from the clipboard
        If Clipboard.ContainsImage Then
            LoadAPastedImage()
        ElseIf Clipboard.ContainsFileDropList AndAlso Clipboard.GetFileDropList.Count = 1 Then
            ' It is possible that we have copied from the file manager and copied only one image
            LoadANewImage(Clipboard.GetFileDropList.Item(0))
        End If
    End Sub

    Private Sub frmImageViewer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Set the Image sizes from the last time they were recorded
        Opt.LoadFormSize(Me, False)

        If Not InSourceConvertForm Then
            ' Skipped when shown from the source convert form, to avoid flicker.
            RevealInformationPanel()            ' Do not do this if we are shown from sourceConvert - avoids annoying screen flicker
        End If
    End Sub


    Private Sub ComZoom_Click(sender As Object, e As EventArgs) Handles ComZoom.Click
        ' If we click here or use the mousewheel then we have ended fittoscreenwidth or fittoscreen
        FitToWidthWasClicked = False
        FitToScreenWasClicked = False
    End Sub

    Public Enum EnumImageMode
        ''' <summary>
        ''' Values start at 1, so an unset zero value matches no mode.
        ''' </summary>
        NoImage = 1              ' No image yet loaded
        Image = 2                ' Image loaded
        NotViewableImage = 3     ' Not viewable image
        NotExistingImage = 4     ' Image does not exist
    End Enum


End Class


Friend Class ImageTouchWindow
    Inherits NativeWindow

    Private Const WM_TOUCH As Integer = &H240
    Private Const TOUCHEVENTF_MOVE As Integer = &H1
    Private Const TOUCHEVENTF_DOWN As Integer = &H2
    Private Const TOUCHEVENTF_UP As Integer = &H4

    Private ReadOnly moveTouch As Action(Of Point)
    Private ReadOnly zoomTouch As Action(Of Boolean)

    ''' <summary>
    ''' Field order and types must match the native TOUCHINPUT structure, because GetTouchInputInfo
    ''' fills the array using the size passed in cbSize.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Private Structure TOUCHINPUT
        Public x As Integer
        Public y As Integer
        Public hSource As IntPtr
        Public dwID As Integer
        Public dwFlags As Integer
        Public dwMask As Integer
        Public dwTime As Integer
        Public dwExtraInfo As IntPtr
        Public cxContact As Integer
        Public cyContact As Integer
    End Structure

    <DllImport("user32.dll")>
    Private Shared Function RegisterTouchWindow(ByVal hWnd As IntPtr, ByVal ulFlags As UInteger) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function UnregisterTouchWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetTouchInputInfo(ByVal hTouchInput As IntPtr, ByVal cInputs As Integer,
            <Out> pInputs As TOUCHINPUT(), ByVal cbSize As Integer) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function CloseTouchInputHandle(ByVal hTouchInput As IntPtr) As Boolean
    End Function

    Private touchId As Integer = -1
    Private secondTouchId As Integer = -1
    Private previousPoint As Point
    Private secondPoint As Point
    Private pinchDistance As Double

    Public Sub New(control As Control, moveTouch As Action(Of Point), zoomTouch As Action(Of Boolean))
        Me.moveTouch = moveTouch
        Me.zoomTouch = zoomTouch

        ' Subclasses the control's window so WM_TOUCH reaches WndProc below.
        AssignHandle(control.Handle)
        ' With flags 0 the window gets raw WM_TOUCH messages instead of the default gesture
        ' messages.
        RegisterTouchWindow(control.Handle, 0)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' WM_TOUCH is handled here and never passed to the base procedure, so the touch input
        ' handle must be closed on every path below.
        If m.Msg = ImageTouchWindow.WM_TOUCH Then
            ' Handle the message here.
            Dim numInputs As Integer = CInt(m.WParam.ToInt64 And &HFFFFL)

            If numInputs = 0 Then
                CloseTouchInputHandle(m.LParam)
                Return
            End If

            Dim inputs(numInputs - 1) As TOUCHINPUT

            If numInputs > 0 Then
                If GetTouchInputInfo(m.LParam, numInputs, inputs, Marshal.SizeOf(GetType(TOUCHINPUT))) Then
                    For Each i As TOUCHINPUT In inputs
                        ' TOUCHINPUT coordinates are in hundredths of a screen pixel, so 12345
                        ' becomes 123. They are screen coordinates, but only differences are
                        ' passed on, so the offset does not matter.
                        Dim p As Point = New Point(i.x \ 100, i.y \ 100)

                        If (i.dwFlags And ImageTouchWindow.TOUCHEVENTF_DOWN) <> 0 Then
                            ' The first finger down pans. A second, different finger starts a
                            ' pinch, and later fingers are ignored.
                            If touchId = -1 Then
                                touchId = i.dwID
                                previousPoint = p
                            ElseIf secondTouchId = -1 AndAlso i.dwID <> touchId Then
                                secondTouchId = i.dwID
                                secondPoint = p
                                ' The starting gap between the two fingers is the baseline for
                                ' CheckPinch.
                                pinchDistance = Distance(previousPoint, secondPoint)
                            End If
                        ElseIf i.dwID = touchId AndAlso (i.dwFlags And ImageTouchWindow.TOUCHEVENTF_MOVE) <> 0 Then
                            ' With one finger the image pans by the movement since the last event.
                            ' With two fingers, moves are only measured for zoom.
                            If secondTouchId = -1 Then
                                moveTouch.Invoke(New Point(p.X - previousPoint.X, p.Y - previousPoint.Y))
                            Else
                                previousPoint = p
                                CheckPinch()
                            End If

                            previousPoint = p
                        ElseIf i.dwID = secondTouchId AndAlso (i.dwFlags And ImageTouchWindow.TOUCHEVENTF_MOVE) <> 0 Then
                            secondPoint = p
                            CheckPinch()
                        ElseIf i.dwID = touchId AndAlso (i.dwFlags And ImageTouchWindow.TOUCHEVENTF_UP) <> 0 Then
                            ' When the first finger lifts during a pinch, the second becomes the
                            ' panning finger from its last position, so the image does not jump.
                            If secondTouchId <> -1 Then
                                touchId = secondTouchId
                                previousPoint = secondPoint
                                secondTouchId = -1
                            Else
                                touchId = -1
                            End If
                        ElseIf i.dwID = secondTouchId AndAlso (i.dwFlags And ImageTouchWindow.TOUCHEVENTF_UP) <> 0 Then
                            secondTouchId = -1
                            ' Zero tells CheckPinch to take a fresh baseline on the next pinch.
                            pinchDistance = 0
                        End If
                    Next
                End If
            End If

            CloseTouchInputHandle(m.LParam)
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' Zoom fires only after the finger gap changes by 15%, and then the baseline moves to the new
    ''' gap. From a gap of 200, zoom in at 230 or more and out at 170 or less. The next step then
    ''' needs another 15% from that value.
    ''' </summary>
    Private Sub CheckPinch()
        Dim currentDistance As Double = Distance(previousPoint, secondPoint)

        If pinchDistance <= 0 Then
            pinchDistance = currentDistance
        ElseIf currentDistance >= pinchDistance * 1.15 Then
            zoomTouch.Invoke(True)
            pinchDistance = currentDistance
        ElseIf currentDistance <= pinchDistance * 0.85 Then
            zoomTouch.Invoke(False)
            pinchDistance = currentDistance
        End If
    End Sub

    Private Shared Function Distance(first As Point, second As Point) As Double
        ' Straight-line distance in pixels between the two touch points.
        Return Math.Sqrt((second.X - first.X) ^ 2 + (second.Y - first.Y) ^ 2)
    End Function

    Protected Overrides Sub OnHandleChange()
        MyBase.OnHandleChange()
        ' Touch registration belongs to a window handle, so a recreated handle has to be
        ' registered again or touch stops.
        If Handle <> IntPtr.Zero Then
            RegisterTouchWindow(Handle, 0)
        End If
    End Sub
End Class
