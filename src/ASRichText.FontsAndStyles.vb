' Hosts a rich text editor with a formatting toolbar, and handles fonts, styles, loading text and
' keeping the toolbar in step with the caret. Load sets a Tahoma 10 pt default font, fills the
' font and size combo boxes, and only then sets SelectionCheck, so that SelectionChanged can start
' mirroring the selection's formatting onto the buttons and combos. Style buttons go through
' ApplyFontOrStyleToSelection. That method edits a copy of the document in rtfHidden one character
' at a time and then copies the RTF back into rtfSource. IgnoreRTFUpdate is shared by Load,
' TextPlain and TextRTF, and stops programmatic loads from raising TextUpdated or stamping the
' edit time.
Partial Public Class ASRichText
    Inherits System.Windows.Forms.UserControl

#Region "Control Helpers"
    ''' <summary>
    ''' Sent to the box's window with a wParam of 1 to resume painting or 0 to suspend it.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = 11

    ''' <summary>
    ''' Sets the drawing mode of a control to enable or disable painting.
    ''' </summary>
    ''' <param name="control">The control to modify drawing modes on</param>
    ''' <param name="enabled">If the control should paint changes or not</param>
    Private Shared Sub SetRedraw(control As Control, enabled As Boolean)
        ' Reading Handle on a control without one would create the handle, so the message is
        ' skipped until the window exists.
        If control.IsHandleCreated Then
            SendMessage(control.Handle, WM_SETREDRAW, If(enabled, New IntPtr(1), IntPtr.Zero), IntPtr.Zero)
        End If
    End Sub
#End Region

#Region "Undo/Redo"
    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below can keep the undo and redo buttons in
    ''' step with the stack.
    ''' </summary>
    Private WithEvents UndoRedo As clsUndoRedo = New clsUndoRedo
#End Region

#Region "Control Properties"
    Private _DarkMode As Boolean = False
    Private FinishedLoading As Boolean = False
    Private PreviousRTFText As String = ""
    Private _FontListDisplayed As Boolean = False
    Private _RTFEditedTime As DateTime = Now
    Private ToolbarVisible As Boolean = True

    ''' <summary>
    ''' While True, TextChanged neither raises TextUpdated nor updates _RTFEditedTime. Load,
    ''' TextPlain and TextRTF set it around their own writes and clear it afterwards.
    ''' </summary>
    Public IgnoreRTFUpdate As Boolean = False

    ''' <summary>
    ''' The last Rtf seen by TextChanged, used to tell a real content change from an event that left
    ''' the RTF the same.
    ''' </summary>
    Private PreviousRTF As String = ""
    ''' <summary>
    ''' Gates rtfSource_SelectionChanged. It stays False until Load has filled the combos, and is
    ''' turned off while ApplyFontOrStyleToSelection moves the selection about.
    ''' </summary>
    Public SelectionCheck As Boolean = False
    ''' <summary>
    ''' The alignment button that is currently checked, so that SelectionChanged can uncheck it when
    ''' the alignment differs. Load assigns it again once the toolbar is built.
    ''' </summary>
    Private CurrentAlign As ToolStripButton = tsbLeftAlign

    Private _MouseRightDownStart As Boolean = False
    Private _MouseDownStart As Boolean = False
    Private _RTFMouseDown As String = ""
    Private _SelectStartMouseDown As Integer = 0
    Private _SelectLengthMouseDown As Integer = 0
    Private _CurrentCharIndex As Integer = 0
#End Region

#Region "New and Load"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        menRTFcontext.Renderer = New clsToolStripRender

    End Sub

    Private PreviewHandled As Boolean = False
    Private PreviousToolBarScalingApplied As Integer = DeviceDpiOf(Me)
    Private BeforeDPIChangeRTF As String = ""

    ''' <summary>
    ''' The order matters here: DefaultFontVal must exist before DisplayFontSizeList runs, and
    ''' SelectionCheck is turned on only after both combos are filled.
    ''' </summary>
    Private Sub ASRichText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AddDpiHandler(Me, "Panel1_DpiChangedAfterParent", "DpiChangedAfterParent", Panel1)
        AddDpiHandler(Me, "ASRichText_DpiChangedAfterParent", "DpiChangedAfterParent", Me)
        AddDpiHandler(Me, "ASRichText_DpiChangedBeforeParent", "DpiChangedBeforeParent", Me)
        IgnoreRTFUpdate = True
        Dim MyRender As New MyRenderer

        ToolStrip1.Renderer = MyRender
        UpdateToolbarSize(ToolStrip1)
        ToolStrip1.PerformLayout()
        ToolStrip1.Parent.PerformLayout()

        CurrentAlign = tsbLeftAlign

        DefaultFontVal = New Font("Tahoma", 10, GraphicsUnit.Point)
        rtfSource.Font = DefaultFontVal
        rtfHidden.Font = DefaultFontVal
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Font

        'Display the font list
        If _FontListDisplayed = False And ToolbarVisible Then
            DisplayFontList()
        End If

        DisplayFontSizeList()

        SelectionCheck = True
        RaiseEvent Loaded()

        FinishedLoading = True
        IgnoreRTFUpdate = False
        If AncestralSourcesGlobals.ASFont IsNot Nothing Then
            UpdateContextMenuStripColourFont(menRTFcontext, ParentForm.Font, False)
        End If
        ' Called with Nothing arguments to run the resize layout once, now that the toolbar has
        ' its final size.
        Call ASRichText_Resize(Nothing, Nothing)
    End Sub


#End Region

#Region "DarkMode"

    ''' <summary>
    ''' Hiding the toolbar also hides both combos. Panel1 is placed one pixel below the toolbar when
    ''' it is visible, and at the top when it is not.
    ''' </summary>
    Public Property ShowToolbar As Boolean
        Get
            Return ToolbarVisible
        End Get
        Set(value As Boolean)
            ToolbarVisible = value
            ToolStrip1.Visible = value
            cmbFontList.Visible = value
            cmbFontSize.Visible = value
            If ToolbarVisible = True Then
                Panel1.Top = ToolStrip1.Bottom + 1
                Panel1.Height = Me.Height - Panel1.Top
            Else
                Panel1.Top = 0
            End If
            Panel1.Left = 0
            ' Fills the font list lazily, the first time the toolbar is shown after a Load that
            ' skipped it.
            If ToolbarVisible = True And _FontListDisplayed = False Then
                Call DisplayFontList()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the editing box's colours change; the toolbar and the hidden box keep theirs.
    ''' </summary>
    Public Property DarkMode() As Boolean
        Get
            Return _DarkMode
        End Get
        Set(value As Boolean)
            _DarkMode = value
            If _DarkMode = True Then
                rtfSource.BackColor = Color.FromArgb(0, 0, 0)
                rtfSource.ForeColor = Color.FromArgb(255, 255, 255)
            Else
                rtfSource.BackColor = Color.FromArgb(255, 255, 255)
                rtfSource.ForeColor = Color.FromArgb(0, 0, 0)
            End If
        End Set
    End Property
#End Region

#Region "Control functions"

    ''' <summary>
    ''' A read-only box loses its context menu, so its edit commands can't be reached with the
    ''' mouse.
    ''' </summary>
    Public Property ReadOnlyText As Boolean
        Get
            Return rtfSource.ReadOnly
        End Get
        Set(value As Boolean)

            rtfSource.ReadOnly = value
            If value = False Then
                rtfSource.ContextMenuStrip = menRTFcontext
            Else
                rtfSource.ContextMenuStrip = Nothing
            End If
        End Set
    End Property

    Public ReadOnly Property RawText() As String
        Get
            Return rtfSource.Text
        End Get
    End Property


    ''' <summary>
    ''' These four handlers copy the undo and redo stack state onto the toolbar buttons whenever
    ''' clsUndoRedo raises the matching event.
    ''' </summary>
    Private Sub UndoEnableDisableStatusChanged() Handles UndoRedo.UndoEnableDisableStatusChanged
        tsbUndo.Enabled = UndoRedo.CanUndo
    End Sub

    Private Sub UndoToolTipChange() Handles UndoRedo.UndoToolTipChange
        tsbUndo.ToolTipText = UndoRedo.UndoNextDescription
    End Sub

    Private Sub RedoEnableDisableStatusChanged() Handles UndoRedo.RedoEnableDisableStatusChanged
        tsbRedo.Enabled = UndoRedo.CanRedo
    End Sub

    Private Sub RedoToolTipChange() Handles UndoRedo.RedoToolTipChange
        tsbRedo.ToolTipText = UndoRedo.RedoNextDescription
    End Sub

    Public Sub ControlActivated()
        Call CheckClipboardPasteEnable()
    End Sub

    ''' <summary>
    ''' Scales the box's point size by the window's DPI over 96, and uses 96 when there is no handle
    ''' yet. Example: a 10 pt font at 144 DPI gives 10 × 144 / 96 = 15.
    ''' </summary>
    Public Shared Function GetScaledFontSize(ctrl As RichTextBox) As Single
        Return ctrl.Font.SizeInPoints * If(ctrl.IsHandleCreated, GetDpiForWindow(ctrl.Handle), 96) / 96F
    End Function

    ''' <summary>
    ''' The inverse of GetScaledFontSize: a target of 15 at 144 DPI gives a 15 × 96 / 144 = 10 pt
    ''' font. Family and style are kept.
    ''' </summary>
    Public Shared Sub EnforceFontSize(ctrl As RichTextBox, targetSizePt As Single)
        ctrl.Font = New Font(ctrl.Font.FontFamily, targetSizePt * 96.0F / If(ctrl.IsHandleCreated, GetDpiForWindow(ctrl.Handle), 96), ctrl.Font.Style)
    End Sub

#Region "Font"

    Public Property FontRTF As Font
        Get
            Return DefaultFontVal
        End Get
        Set(value As Font)
            Dim DefaultFontChanged As Boolean = False
            ' This is a reference comparison, so assigning a new Font object equal to the current
            ' one still rebuilds the size list, while assigning the same object does not.
            If value IsNot DefaultFontVal Then
                DefaultFontChanged = True
            End If
            DefaultFontVal = value
            rtfSource.Font = DefaultFontVal
            rtfHidden.Font = DefaultFontVal
            If DefaultFontChanged = True Then

                DisplayFontSizeList()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns an empty string when no default font is set. Otherwise it passes the box's RTF, the
    ''' default font and FontHashTable to clsRTFtoGedcomHandler and returns GedcomText after the
    ''' call.
    ''' </summary>
    Public Function GetGedcomText() As String
        Dim GedcomText As String = ""
        If DefaultFontVal IsNot Nothing Then
            Dim FHConv As New clsRTFtoGedcomHandler(DefaultFontVal, Me, FontHashTable)
            With rtfSource
                FHConv.ConvertRTFtoFHFormat(.Rtf, GedcomText)
            End With
        End If
        Return GedcomText
    End Function

    Public Property TextPlain() As String
        Get
            Return GetGedcomText()
        End Get
        Set(ByVal value As String)
            IgnoreRTFUpdate = True
            SetRedraw(rtfSource, False)
            Try
                Dim FHConv As New clsGedcomtoRTFHandler(DefaultFontVal, rtfSource)
                FHConv.ConvertGedcomToRichText(value)
            Finally
                IgnoreRTFUpdate = False
                SetRedraw(rtfSource, True)
                rtfSource.Invalidate()
            End Try
        End Set
    End Property

    Public Property TextRTF() As String
        Get
            Return rtfSource.Rtf
        End Get
        Set(ByVal value As String)
            IgnoreRTFUpdate = True
            Try
                rtfSource.Rtf = value
            Finally
                IgnoreRTFUpdate = False
            End Try
        End Set
    End Property

#End Region


#End Region

#Region "RtfBox"

    ''' <summary>
    ''' Raises TextUpdated only for changes made outside programmatic loads that actually alter the
    ''' RTF.
    ''' </summary>
    Private Sub rtfSource_TextChanged(sender As Object, e As EventArgs) Handles rtfSource.TextChanged
        If IgnoreRTFUpdate = False Then
            If rtfSource.Rtf <> PreviousRTF Then
                RaiseEvent TextUpdated()
            End If
            _RTFEditedTime = Now
        End If
        ' Kept outside the If so that suppressed loads also become the baseline for the next
        ' comparison.
        PreviousRTF = rtfSource.Rtf
    End Sub

    ''' <summary>
    '''  This function is rewritten as the existing richtextbox function does not apply the font changes correctly for unicode encoding
    ''' </summary>
    ''' <param name="NewFontName">The new font name</param>
    Private Sub ApplyFontOrStyleToSelection(Optional NewFontName As String = "", Optional ThisStyle As FontStyle = FontStyle.Regular,
                                            Optional StyleOn As Boolean = False, Optional NewFontSize As Single = -1)

        ' Applies exactly one change, in the priority font name, then style, then size. A
        ' ThisStyle of Regular (0) means no style change, and a NewFontSize of -1 means no size
        ' change.
        SelectionCheck = False
        Dim SelStartPoint As Integer = rtfSource.SelectionStart
        ' Mono's RichTextBox writes each character changed on its own as a separate run and reads
        ' one-character runs back without their formatting, so there the whole selection is
        ' changed at once below.
        If rtfSource.SelectedText.Length > 0 And Not RunningOnMono Then
            ' StartRTF holds the selected plain text, which the loop below matches piece by piece
            ' against what one-character selections in rtfHidden return.
            Dim StartRTF As String = rtfSource.SelectedText
            Dim RTFHolder As String = rtfSource.Rtf
            rtfHidden.Rtf = rtfSource.Rtf
            Dim CurrentIndex As Integer = SelStartPoint
            Dim CurrentRTFHolderTextIndex As Integer = 0
            ' The "-1" sentinel ensures that the first pass can't satisfy the
            ' empty-previous-character test.
            Dim PreviousCharCheck As String = "-1"
            Dim SkipIncreasingCurrentIndex As Boolean = False
            Do
                rtfHidden.Select(CurrentIndex, 1)
                Dim SelectedCharacterHiddenText As String = rtfHidden.SelectedText
                ' Stops once the piece just read would run past the end of the selected text. For
                ' example, with a 3-character selection that has all been matched, any non-empty
                ' piece ends the loop.
                If CurrentRTFHolderTextIndex + SelectedCharacterHiddenText.Length > StartRTF.Length Then
                    Exit Do
                End If
                If SelectedCharacterHiddenText <> "" Then
                    ' Takes as many characters of the selected text as the hidden box returned, so
                    ' pieces longer than one character are compared whole.
                    Dim CorrespondingCharToCheck As String = StartRTF.Substring(CurrentRTFHolderTextIndex, SelectedCharacterHiddenText.Length)
                    Dim ChangeFont As Boolean = False

                    SkipIncreasingCurrentIndex = False
                    ' An exact match is formatted and moves the comparison position on by the
                    ' piece's length.
                    If SelectedCharacterHiddenText = CorrespondingCharToCheck Then
                        ChangeFont = True
                        CurrentRTFHolderTextIndex += SelectedCharacterHiddenText.Length
                    Else
                        ' The box's piece can differ from the selected text at line ends. A piece
                        ' containing a line feed counts as that one character and is formatted;
                        ' any other piece is passed over unformatted, although the comparison
                        ' still moves on by one.
                        If CorrespondingCharToCheck = vbLf Then
                            If SelectedCharacterHiddenText = "" And PreviousCharCheck = "" Then
                                CurrentRTFHolderTextIndex += 1
                            ElseIf SelectedCharacterHiddenText.Contains(vbLf) Then
                                CurrentRTFHolderTextIndex += 1
                                ChangeFont = True
                            Else
                                'For some reason enter's can add more when selected and the selection doesnt match what is in the RTF file
                                CurrentRTFHolderTextIndex += 1
                            End If
                        ElseIf CorrespondingCharToCheck = vbTab Then
                            If SelectedCharacterHiddenText.Contains(vbTab) Then
                                CurrentRTFHolderTextIndex += 1
                                ChangeFont = True
                            Else
                                'For some reason tabs can add more when selected and the selection doesnt match what is in the RTF file
                                If SelectedCharacterHiddenText.Length > 1 Then
                                    CurrentRTFHolderTextIndex += 1
                                    ChangeFont = True
                                Else
                                    CurrentRTFHolderTextIndex += 1
                                End If
                            End If
                        ElseIf SelectedCharacterHiddenText <> "" And Not SelectedCharacterHiddenText.Contains(vbLf) Then
                            ChangeFont = True
                        End If

                    End If

                    ' Formatting is applied to the one-character selection in rtfHidden, where
                    ' SelectionFont is never the mixed-font Nothing that a multi-font selection
                    ' returns.
                    If ChangeFont = True Then
                        If NewFontName <> "" Then
                            ApplyFontToSelection(rtfHidden, NewFontName)
                        ElseIf ThisStyle <> 0 Then
                            ApplyStyleToSelection(rtfHidden, ThisStyle, StyleOn)
                        ElseIf NewFontSize > -1 Then
                            ApplyFontSizeToSelection(rtfHidden, NewFontSize)
                        End If
                    End If
                End If
                If SkipIncreasingCurrentIndex = False Then
                    CurrentIndex += 1
                End If
                PreviousCharCheck = SelectedCharacterHiddenText
            Loop While CurrentRTFHolderTextIndex < StartRTF.Length
            rtfSource.SelectAll()

            ' This assignment raises TextChanged without suppression, so the restyle is reported
            ' through TextUpdated.
            rtfSource.Rtf = rtfHidden.Rtf
            ' Reselects the characters the loop walked. Example: selecting "ab" at 5 matches index
            ' 5, then 6, leaving CurrentIndex at 7, so Select(5, 2). Line-end or tab pieces can
            ' make this length differ from the original selection.
            rtfSource.Select(SelStartPoint, CurrentIndex - SelStartPoint)

        Else
            If NewFontName <> "" Then
                ApplyFontToSelection(rtfSource, NewFontName)
            ElseIf ThisStyle <> 0 Then
                ApplyStyleToSelection(rtfSource, ThisStyle, StyleOn)
            ElseIf NewFontSize > -1 Then
                ApplyFontSizeToSelection(rtfSource, NewFontSize)
            End If

        End If
        SelectionCheck = True
    End Sub


    Private Sub ApplyFontToSelection(ByRef RTFControl As RichTextBox, ByVal NewFontName As String)
        ' A selection spanning several fonts gives a SelectionFont of Nothing, and then nothing is
        ' changed. This is why the caller formats character by character.
        If RTFControl.SelectionFont IsNot Nothing Then
            Dim currentfont As Font = RTFControl.SelectionFont
            RTFControl.SelectionFont = New Font(NewFontName, currentfont.Size, currentfont.Style)
        End If
    End Sub

    Private Sub ApplyStyleToSelection(ByRef RTFControl As RichTextBox, ByVal ThisStyle As FontStyle, ByVal StyleOn As Boolean)
        If RTFControl.SelectionFont IsNot Nothing Then
            Dim currentfont As Font = RTFControl.SelectionFont
            ' ORs the style in or masks it out. Example: Bold turned on with Italic gives Bold Or
            ' Italic, and Bold Or Italic turned off for Italic leaves Bold.
            Dim NewStyle As FontStyle = CInt(IIf(StyleOn, currentfont.Style Or ThisStyle, currentfont.Style And Not (ThisStyle)))
            RTFControl.SelectionFont = New Font(currentfont.FontFamily, currentfont.Size, NewStyle)
        End If
    End Sub

    Private Sub ApplyFontSizeToSelection(ByRef RTFControl As RichTextBox, ByVal NewFontSize As Single)
        If RTFControl.SelectionFont IsNot Nothing Then
            Dim currentfont As Font = RTFControl.SelectionFont
            ' Only the size is replaced; the name and style are kept, and the size is in points.
            RTFControl.SelectionFont = New Font(currentfont.Name, NewFontSize, currentfont.Style)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the selection's formatting onto the toolbar. When the selection mixes fonts, the
    ''' style buttons and font combos keep their previous state.
    ''' </summary>
    Private Sub rtfSource_SelectionChanged(sender As Object, e As EventArgs) Handles rtfSource.SelectionChanged
        If SelectionCheck = True Then
            If rtfSource.SelectionFont IsNot Nothing Then
                Dim currentfont As Font = rtfSource.SelectionFont
                If (currentfont.Style And FontStyle.Bold) > 0 Then
                    tsbBold.CheckState = CheckState.Checked
                Else
                    tsbBold.CheckState = CheckState.Unchecked
                End If

                If (currentfont.Style And FontStyle.Italic) > 0 Then
                    tsbItalics.CheckState = CheckState.Checked
                Else
                    tsbItalics.CheckState = CheckState.Unchecked
                End If

                If (currentfont.Style And FontStyle.Underline) > 0 Then
                    tsbUnderline.CheckState = CheckState.Checked
                Else
                    tsbUnderline.CheckState = CheckState.Unchecked
                End If

                If (currentfont.Style And FontStyle.Strikeout) > 0 Then
                    tsbStrikeThrough.CheckState = CheckState.Checked
                Else
                    tsbStrikeThrough.CheckState = CheckState.Unchecked
                End If

                If cmbFontList.Items.Contains(currentfont.Name) Then
                    ' The default font is shown as index 0, the "Automatic" entry that
                    ' DisplayFontList adds first. Fonts missing from the list leave the combo
                    ' unchanged.
                    If currentfont.Name = DefaultFontVal.Name Then
                        cmbFontList.SelectedIndex = 0
                    Else
                        cmbFontList.SelectedItem = currentfont.Name()
                    End If

                End If

                ' Rounds before comparing, so 10.4 pt shows as "10 (default)" when the default is
                ' 10. That text has the same form as the entry DisplayFontSizeList builds.
                If Math.Round(currentfont.Size) = DefaultFontVal.Size Then
                    cmbFontSize.Text = DefaultFontVal.Size.ToString & " (default)"
                Else
                    cmbFontSize.Text = CStr(Math.Round(currentfont.Size))
                End If
            End If

            ' Any alignment other than left, right or centre is shown on tsbJustify.
            Dim SelectButton As ToolStripButton = Nothing
            If rtfSource.SelectionAlignment = HorizontalAlignment.Left Then
                If CurrentAlign IsNot tsbLeftAlign Then
                    SelectButton = tsbLeftAlign
                End If
            ElseIf rtfSource.SelectionAlignment = HorizontalAlignment.Right Then
                If CurrentAlign IsNot tsbRightAlign Then
                    SelectButton = tsbRightAlign
                End If
            ElseIf rtfSource.SelectionAlignment = HorizontalAlignment.Center Then
                If CurrentAlign IsNot tsbCentreAlign Then
                    SelectButton = tsbCentreAlign
                End If
            Else
                If CurrentAlign IsNot tsbJustify Then
                    SelectButton = tsbJustify
                End If
            End If
            ' The buttons are swapped only when the alignment changed, so the checked button stays
            ' the single one marked.
            If SelectButton IsNot Nothing Then
                CurrentAlign.Checked = False
                CurrentAlign = SelectButton
                CurrentAlign.Checked = True
            End If

            tsbBullet.Checked = rtfSource.SelectionBullet

            ' Copy and cut are enabled only when some text is selected.
            If rtfSource.SelectedText = "" Then
                tsbCopy.Enabled = False
                tsbCut.Enabled = False
            Else
                tsbCopy.Enabled = True
                tsbCut.Enabled = True
            End If

        End If
    End Sub

    Private Sub tsbStyle_Click(sender As Object, e As EventArgs) Handles tsbUnderline.Click, tsbItalics.Click, tsbStrikeThrough.Click, tsbBold.Click
        Dim StyleChange As FontStyle = FontStyle.Regular
        ' Maps the clicked button by its Name to one style flag. The button's Checked state
        ' decides whether that style is turned on or off.
        Select Case CType(sender, ToolStripButton).Name
            Case "tsbUnderline" : StyleChange = FontStyle.Underline
            Case "tsbBold" : StyleChange = FontStyle.Bold
            Case "tsbItalics" : StyleChange = FontStyle.Italic
            Case "tsbStrikeThrough" : StyleChange = FontStyle.Strikeout
        End Select
        Dim bOn As Boolean = CType(sender, ToolStripButton).Checked
        ' An undo snapshot is taken only when text is selected. A style change at the caret
        ' affects just the typing font.
        If rtfSource.SelectionLength > 0 Then
            UndoRedo.Push(rtfSource, "Style Change")
        End If
        ApplyFontOrStyleToSelection(, StyleChange, bOn)
    End Sub

    ''' <summary>
    ''' Inserts the default size in order among the standard sizes. Example: a default of 10 gives
    ''' "8", "9", "10 (default)", "11", and so on. A default of 10.5 puts "10.5 (default)" between
    ''' "10" and "11".
    ''' </summary>
    Private Sub DisplayFontSizeList()
        Dim FontSize As New List(Of Integer)
        FontSize.AddRange(New Integer() {8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 28, 36, 48, 72})

        Dim FoundDefaultInList As Boolean = False
        Dim SelectionString As String = ""
        cmbFontSize.Items.Clear()
        'Decide whether to add default value in order. Default font value could be anywhere from this list
        'or inbetween. If inbetween then also add standard font sizes above default
        For Each fs As Integer In FontSize
            If FoundDefaultInList = False Then
                If fs = DefaultFontVal.SizeInPoints Then
                    SelectionString = fs.ToString & " (default)"
                    cmbFontSize.Items.Add(SelectionString)
                    FoundDefaultInList = True

                ElseIf fs > DefaultFontVal.SizeInPoints Then
                    SelectionString = DefaultFontVal.SizeInPoints.ToString & " (default)"
                    cmbFontSize.Items.Add(SelectionString)
                    FoundDefaultInList = True
                    cmbFontSize.Items.Add(fs.ToString())
                Else
                    cmbFontSize.Items.Add(fs.ToString())
                End If
            Else
                cmbFontSize.Items.Add(fs.ToString())
            End If
        Next
        ' If the default is above 72, SelectionString stays empty and no entry is marked default.
        cmbFontSize.SelectedItem = SelectionString
    End Sub


    ''' <summary>
    ''' Draws each font name in its own face, at the combo's size. Fonts whose Panose family type is
    ''' pictorial or PAN_ANY are drawn in the combo's font instead, so that their names stay
    ''' readable.
    ''' </summary>
    Private Sub ComboBoxFont_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbFontList.DrawItem
        If e.Index <> -1 Then
            Dim combo As ComboBox = CType(sender, ComboBox)
            Using brush As New SolidBrush(e.ForeColor)
                Dim cmbFont As Font = e.Font
                ' itemFont is disposed when the Using block ends, so cmbFont must not be used
                ' after the item is drawn.
                Using itemFont As New Font(combo.Items(e.Index).ToString, cmbFont.Size)
                    cmbFont = itemFont
                    Dim FontType As ModFontInformation.PanoseFontFamilyTypes = ModFontInformation.PanoseFontFamilyType(e.Graphics, cmbFont)
                    If FontType = ModFontInformation.PanoseFontFamilyTypes.PAN_FAMILY_PICTORIAL Or FontType = ModFontInformation.PanoseFontFamilyTypes.PAN_ANY Then
                        cmbFont = e.Font
                    End If
                    e.DrawBackground()
                    e.Graphics.DrawString(combo.Items(e.Index).ToString, cmbFont, brush, e.Bounds)
                    e.DrawFocusRectangle()
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Lists the installed font families after the "Automatic" entry, which stands for the default
    ''' font.
    ''' </summary>
    Private Sub DisplayFontList()
        ' Initialize collection
        Dim RTFFontFamilies() As FontFamily
        Dim pfc As New System.Drawing.Text.InstalledFontCollection
        RTFFontFamilies = pfc.Families
        cmbFontList.Items.Clear()
        cmbFontList.Items.Add("Automatic")
        ' Get collection of all families
        For Each rtfFontFamily As FontFamily In RTFFontFamilies
            Try
                ' A family whose regular 12-point font can't be created throws here and is left
                ' out of the list; the exception is swallowed.
                Using TestingFont As New Font(rtfFontFamily, 12, GraphicsUnit.Point)
                    cmbFontList.Items.Add(rtfFontFamily.Name)
                End Using
            Catch ex As Exception

            End Try
        Next

        cmbFontList.SelectedIndex = 0
        ' Records that the list has been filled, so that Load and ShowToolbar do not rebuild it.
        _FontListDisplayed = True


    End Sub

#End Region

End Class
