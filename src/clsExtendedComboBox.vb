' Extends the standard combo box with owner-drawn items, a custom-painted border and drop-down
' button, a caret coloured to contrast with the text, optional type-ahead completion from the item
' list, and an accent dialog that opens when a character key is held. Painting runs through
' WndProc, which works in two steps on one device context. First, the native control paints only
' the inner text area under a clip region. Then the button, the arrow and the borders are drawn on
' top, sized by ButtonWidth, which is refreshed from the window DPI. The caret bitmap is rebuilt
' when the font, fore colour or edit child window changes, and it is installed on focus.
' OnKeyPress records the last typed character and caret position; OnKeyUp uses them to decide
' whether to complete, and the next OnKeyPress uses them to detect a held key.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class clsExtendedComboBox
    Inherits ComboBox
    ''' <summary>
    ''' When True, OnKeyDown and OnKeyUp run the type-ahead logic, reading the backing field
    ''' _AutoComplete directly.
    ''' </summary>
    Public Property AutoComplete As Boolean = False


    ''' CONSTRUCTOR
    Public Sub New()
        ' It is important to set these two properties or CB_GETBUTTONRECT does not work
        DrawMode = DrawMode.OwnerDrawFixed
        ' Built-in completion is switched off so that it cannot compete with the type-ahead done
        ' in OnKeyUp.
        AutoCompleteMode = AutoCompleteMode.None
        AutoCompleteSource = AutoCompleteSource.None
        ' Resize, enable and colour property changes each call Invalidate, so double buffering
        ' keeps those repaints from flickering.
        Me.DoubleBuffered = True
        ' Builds the first caret bitmap so that caretBitmap is never Nothing when OnFontChanged,
        ' OnForeColorChanged or CreateCustomCaret dispose it.
        ChangeCursorColour()
    End Sub

    ' Mono makes a window made before the control has a parent a top-level one and moves it into
    ' the parent only if it is visible when the parent is shown, so there no window is made here.
    Private ButtonWidth As Integer = If(RunningOnMono, 0, GetSystemMetricsForDpi(SM_CXVSCROLL, GetDpiForWindow(Me.Handle)))

    'Set the theme dpi settings
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        ' Reads the vertical scroll bar width for this window's DPI and uses it as the painted
        ' button width; a larger DPI widens the button, and the text area in WndProc shrinks by
        ' the same amount.
        ButtonWidth = GetSystemMetricsForDpi(SM_CXVSCROLL, GetDpiForWindow(Me.Handle))
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        ' The brush cached by WndProc for the disabled state is freed here and reset to zero, so a
        ' recreated handle builds a new brush rather than reusing a deleted one.
        If disabledBrush <> IntPtr.Zero Then
            DeleteObject(disabledBrush)
            disabledBrush = IntPtr.Zero
        End If
        MyBase.OnHandleDestroyed(e)
    End Sub

    'Monitor display changes from the OS for dpi changes
    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
        MyBase.OnDpiChangedAfterParent(e)
        ' Recomputed after the base call so the painted button keeps matching the DPI of the
        ' monitor the window is now on.
        ButtonWidth = GetSystemMetricsForDpi(SM_CXVSCROLL, GetDpiForWindow(Me.Handle))
    End Sub

    ''' CARET HANDLING
    Private caretBitmap As Bitmap

    ''' <summary>
    ''' GDI handle of the bitmap currently used as the caret shape, kept so it can be deleted once a
    ''' replacement caret has been created.
    ''' </summary>
    Private caretHBitmap As IntPtr = IntPtr.Zero

    ''' <summary>
    ''' Handle of the combo box's child Edit window, which is the window that owns the caret.
    ''' </summary>
    Private textBoxHandle As IntPtr

    Private PrevTextBoxHandle As IntPtr = System.IntPtr.Zero

    ''' <summary>
    ''' Set True by CreateCustomCaret when the Edit child handle differs from the last one seen, so
    ''' that OnTextChanged creates the caret again after the edit window is replaced.
    ''' </summary>
    Private HandleJustChanged As Boolean = False

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        ' The caret is one pixel wide and as tall as the font, so it is rebuilt only when the
        ' height changes; going from a 15 to an 18 pixel font rebuilds it, but a new face of the
        ' same height does not.
        If Me.Font.Height <> caretBitmap.Height Then
            caretBitmap.Dispose()
            ChangeCursorColour()
        End If
        MyBase.OnFontChanged(e)
    End Sub

    Protected Overrides Sub OnForeColorChanged(e As EventArgs)
        ' Without a colour scheme the caret colour is derived from ForeColor, so the bitmap is
        ' rebuilt on every fore colour change.
        caretBitmap.Dispose()
        ChangeCursorColour()
        MyBase.OnForeColorChanged(e)
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        ' The caret is destroyed on focus loss, so it has to be created again every time focus
        ' returns.
        CreateCustomCaret()
        MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e)
        DestroyCaret()
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        ' Right after the Edit child handle has changed, the caret is also recreated on text
        ' changes so it keeps the custom shape while focused.
        If Focused And HandleJustChanged Then CreateCustomCaret()
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        ' Repaints so WndProc draws the arrow and border for the new enabled state.
        Invalidate()
    End Sub

    ''' <summary>
    ''' Fills a bitmap one pixel wide and one font tall with the XOR of the background and text
    ''' colours. A bitmap caret is XORed onto the screen, so over the background it shows the text
    ''' colour. For example, white (255,255,255) XOR black (0,0,0) gives white, which turns a white
    ''' background black.
    ''' </summary>
    Private Sub ChangeCursorColour()
        caretBitmap = New Bitmap(1, Font.Height)
        Using g As Graphics = Graphics.FromImage(caretBitmap)
            ' When a colour scheme is active, its list colours take precedence over the control's
            ' own BackColor and ForeColor.
            If ColourSchemeCurrent IsNot Nothing Then
                g.Clear(Color.FromArgb(ColourSchemeCurrent.ColourTextList.R Xor ColourSchemeCurrent.ColourTextListText.R,
                               ColourSchemeCurrent.ColourTextList.G Xor ColourSchemeCurrent.ColourTextListText.G,
                               ColourSchemeCurrent.ColourTextList.B Xor ColourSchemeCurrent.ColourTextListText.B))
            Else
                g.Clear(Color.FromArgb(Me.BackColor.R Xor Me.ForeColor.R,
                                       Me.BackColor.G Xor Me.ForeColor.G,
                                       Me.BackColor.B Xor Me.ForeColor.B))
            End If
        End Using
    End Sub

    Private Sub CreateCustomCaret()
        ' A DropDownList combo has no editable text box, so no caret is made for it.
        If Focused And Not DropDownStyle = ComboBoxStyle.DropDownList Then
            ' Finds the first child window of class Edit, which is the text box part of the combo.
            textBoxHandle = FindWindowEx(Handle, IntPtr.Zero, "Edit", Nothing)
            If PrevTextBoxHandle <> textBoxHandle Then
                caretBitmap.Dispose()
                ChangeCursorColour()
                PrevTextBoxHandle = textBoxHandle
                HandleJustChanged = True
            Else
                HandleJustChanged = False
            End If
            Dim newCaretHBitmap As IntPtr = caretBitmap.GetHbitmap()
            ' When a bitmap handle is passed, the width and height arguments are ignored and the
            ' caret takes the bitmap's own size, so 0, 0 is enough here.
            CreateCaret(textBoxHandle, newCaretHBitmap, 0, 0)
            ' The new caret has replaced the old one, so the old caret bitmap handle is no longer used.
            If caretHBitmap <> IntPtr.Zero Then DeleteObject(caretHBitmap)
            caretHBitmap = newCaretHBitmap
            ' A newly created caret stays hidden until ShowCaret is called.
            ShowCaret(textBoxHandle)
        End If
    End Sub

    ''' <summary>
    ''' Returns the caret position in the client coordinates of the window that owns the caret,
    ''' which is the Edit child; when the call fails, the result is the default Point, (0,0).
    ''' </summary>
    Public Function GetCorrectCaretPos() As Point
        Dim result As Point = Point.Empty
        If GetCaretPos(result) Then
            Return result
        Else
            Return Nothing
        End If
    End Function

    Const CB_GETBUTTONRECT As Integer = &H1734          ' New Windows > Vista message

    ' Extended RECT structure that contains the four corners
    <StructLayout(LayoutKind.Sequential)>
    Public Structure RECT
        ''' <summary>
        ''' Fields are marshalled in order, so they must stay left, top, right, bottom to match the
        ''' native RECT.
        ''' </summary>
        Public L As Integer, T As Integer, R As Integer, B As Integer
    End Structure

    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)>
    Private Shared Function SendMessage(hWnd As IntPtr, msg As Int32, wParam As IntPtr, ByRef lParam As RECT) As Int32
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetDpiForWindow(ByVal hWnd As IntPtr) As UInteger
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetSystemMetricsForDpi(ByVal nIndex As Integer, ByVal dpi As UInteger) As Integer
    End Function

    ''' <summary>
    ''' Metric index for the width of a vertical scroll bar, used as the width of the drop-down
    ''' button.
    ''' </summary>
    Const SM_CXVSCROLL As Integer = 2

    ''' 1 - ENTRY POINT FOR DRAWITEM

    <StructLayout(LayoutKind.Sequential)>
    Public Structure PAINTSTRUCT
        ''' <summary>
        ''' Mirrors the native PAINTSTRUCT: the device context, the erase flag and the paint
        ''' rectangle, then two flags and 32 reserved bytes that BeginPaint may write into. No field
        ''' can be removed or reordered.
        ''' </summary>
        Public hdc As IntPtr
        Public fErase As Boolean
        Public rcPaint_left As Integer
        Public rcPaint_top As Integer
        Public rcPaint_right As Integer
        Public rcPaint_bottom As Integer
        Public fRestore As Boolean
        Public fIncUpdate As Boolean
        Public reserved1 As Integer
        Public reserved2 As Integer
        Public reserved3 As Integer
        Public reserved4 As Integer
        Public reserved5 As Integer
        Public reserved6 As Integer
        Public reserved7 As Integer
        Public reserved8 As Integer
    End Structure

    Const WM_PAINT As Integer = &HF

    <DllImport("user32.dll")>
    Private Shared Function BeginPaint(hWnd As IntPtr, <[In], Out> ByRef lpPaint As PAINTSTRUCT) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Private Shared Function EndPaint(hWnd As IntPtr, ByRef lpPaint As PAINTSTRUCT) As Boolean
    End Function

    <DllImportAttribute("gdi32.dll")>
    Public Shared Function SelectClipRgn(ByVal hDC As System.IntPtr, ByVal hRgn As System.IntPtr) As Integer
    End Function

    <DllImportAttribute("user32.dll")>
    Public Shared Function GetUpdateRgn(ByVal hwnd As System.IntPtr, ByVal hrgn As System.IntPtr, ByVal fErase As Boolean) As Integer
    End Function

    <DllImportAttribute("gdi32.dll")>
    Friend Shared Function DeleteObject(ByVal hObject As System.IntPtr) As Boolean
    End Function

    <DllImportAttribute("gdi32.dll")>
    Private Shared Function CreateRectRgn(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As System.IntPtr
    End Function

    Public Enum RegionFlags
        [ERROR] = 0
        NULLREGION = 1
        SIMPLEREGION = 2
        COMPLEXREGION = 3
    End Enum

    Const WM_MOUSEFIRST As Integer = &H200
    Const WM_MOUSELEAVE As Integer = &H2A3

    Const WM_CTLCOLORSTATIC As Integer = &H138

    ''' <summary>
    ''' Native brush returned for WM_CTLCOLORSTATIC while the control is disabled; it is cached with
    ''' the colour it was made from, so it is recreated only when BackColor changes.
    ''' </summary>
    Private disabledBrush As IntPtr = IntPtr.Zero
    Private disabledBrushColour As Integer = 0

    <DefaultValue(GetType(Color), "Gray")>
    Public Property BorderColor As Color
        Get
            Return _borderColor
        End Get
        Set(value As Color)
            ' Repaints only on an actual change, so setting the same colour twice causes no
            ' redraw.
            If _borderColor <> value Then
                _borderColor = value
                Invalidate()
            End If
        End Set
    End Property

    <DefaultValue(GetType(Color), "LightGray")>
    Public Property ButtonColor As Color
        Get
            Return _buttonColor
        End Get
        Set(value As Color)
            If _buttonColor <> value Then
                _buttonColor = value
                Invalidate()
            End If
        End Set
    End Property

    Private _borderColor As Color = Color.Gray
    Private _buttonColor As Color = Color.LightGray

    ''' <summary>
    ''' Draws each item, since DrawMode is OwnerDrawFixed. When disabled, items use gray text on
    ''' BackColor; the selected item uses the system highlight colours; all others use ForeColor on
    ''' BackColor.
    ''' </summary>
    Private Sub clsExtendedComboBox_DrawItem(sender As Object, e As DrawItemEventArgs) Handles MyBase.DrawItem
        Dim combo As ComboBox = CType(sender, ComboBox)
        Dim fgBrush As Brush
        Dim bgBrush As Brush
        If Not Enabled Then
            fgBrush = New SolidBrush(SystemColors.GrayText)
            bgBrush = New SolidBrush(BackColor)
        Else
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                fgBrush = New SolidBrush(SystemColors.HighlightText)
                bgBrush = New SolidBrush(SystemColors.Highlight)
            Else
                fgBrush = New SolidBrush(ForeColor)
                bgBrush = New SolidBrush(BackColor)
            End If
        End If
        e.DrawBackground()
        ' An index of -1 means there is no item to draw, so only the default background and the
        ' focus rectangle are painted.
        If e.Index <> -1 Then
            e.Graphics.FillRectangle(bgBrush, e.Bounds)
            ' GenericTypographic drops the default padding, so the text starts right at the left
            ' edge of the bounds.
            e.Graphics.DrawString(combo.Items(e.Index).ToString(), e.Font, fgBrush, e.Bounds, StringFormat.GenericTypographic)
        End If

        e.DrawFocusRectangle()
        ' Both brushes are created on every call, so they are disposed here on each path.
        fgBrush.Dispose()
        bgBrush.Dispose()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)

        ' Mouse move and mouse leave are answered with 1 and stop here; neither the native control
        ' nor the base class sees them, so no mouse move processing runs for them.
        If m.Msg = WM_MOUSEFIRST OrElse m.Msg = WM_MOUSELEAVE Then
            m.Result = CType(1, IntPtr)
            Return
        End If

        ' A disabled edit child asks its parent for colours with this message. Setting the DC
        ' colours and returning a brush makes it paint gray text on BackColor rather than the
        ' system disabled colours.
        If m.Msg = WM_CTLCOLORSTATIC AndAlso Not Enabled Then
            SetBkColor(m.WParam, ColorTranslator.ToWin32(BackColor))
            SetTextColor(m.WParam, ColorTranslator.ToWin32(SystemColors.GrayText))
            Dim brushColour As Integer = ColorTranslator.ToWin32(BackColor)
            ' The brush is recreated only when it is missing or BackColor no longer matches; the
            ' old one is deleted first so that handles do not pile up.
            If disabledBrush = IntPtr.Zero OrElse disabledBrushColour <> brushColour Then
                If disabledBrush <> IntPtr.Zero Then DeleteObject(disabledBrush)
                disabledBrush = CreateSolidBrush(brushColour)
                disabledBrushColour = brushColour
            End If
            Dim result As IntPtr = disabledBrush
            m.Result = result
            Return
        End If

        ' Mono hands no Windows device context to a paint message, so there the base control paints.
        If m.Msg = WM_PAINT AndAlso Me.DropDownStyle <> ComboBoxStyle.Simple AndAlso Not RunningOnMono Then

            ' Layout example for a 120x21 client area with a 17 pixel button: rectbutton is
            ' 0,0,119x20, the outer border. rectText is 1,1,100x18, and rectFox is 2,2,98x16, the
            ' only area the native control may paint. rectClear is 102,1,17x19, the button.
            Dim rect = Me.ClientRectangle
            Dim btnWidth = ButtonWidth
            Dim rectbutton = New Rectangle(rect.Location, New Size(rect.Width - 1, rect.Height - 1))
            Dim rectText = New Rectangle(rectbutton.X + 1, rectbutton.Y + 1, rectbutton.Width - btnWidth - 2, rectbutton.Height - 2)
            Dim rectFox = New Rectangle(rectText.X + 1, rectText.Y + 1, rectText.Width - 2, rectText.Height - 2)
            Dim rectClear = New Rectangle(rectText.X + rectText.width + 1, rectText.Y, btnWidth, rectText.Height + 1)
            If Me.RightToLeft = RightToLeft.Yes Then
                ' For right-to-left layout each rectangle is mirrored about the client width. In
                ' the example, rectText moves from X 1 to 120-101 = 19. The button moves to X
                ' 120-119 = 1 and is widened by 2.
                rectText.X = rect.Width - rectText.Right
                rectFox.X = rect.Width - rectFox.Right
                rectClear.X = rect.Width - rectClear.Right
                rectClear.Width += 2
            End If


            Dim backColour As Color = If(Me.Enabled, Me.BackColor, Me.BackColor)
            Dim borderColour As Color = If(Me.Enabled, _borderColor, _borderColor)
            ' When focused and the active colour scheme asks for it, the outer border is drawn in
            ' the system highlight colour.
            If Focused And Not ColourSchemeCurrent Is Nothing Then
                If ColourSchemeCurrent.ComboBorderHighlight Then
                    borderColour = SystemColors.Highlight
                End If
            End If

            Dim fillColour As Color = If(Me.Enabled, Me.BackColor, Me.BackColor)
            Dim foreColour As Color = If(Me.Enabled, Me.ForeColor, Me.BackColor)
            ' Centre of the button; for rectClear 102,1,17x19 it is (110,10) after the halves are
            ' converted to Integer.
            Dim buttonCenter As Point = New Point(rectClear.Left + rectClear.Width / 2, rectClear.Top + rectClear.Height / 2)

            ' A small downward triangle; for centre (110,10) its points are (107,8), (114,8) and
            ' (110,12).
            Dim arrowPoints As Point() = {New Point(buttonCenter.X - 3, buttonCenter.Y - 2),
                         New Point(buttonCenter.X + 4, buttonCenter.Y - 2),
                         New Point(buttonCenter.X, buttonCenter.Y + 2)}

            Dim ps = New PAINTSTRUCT
            Dim start As Boolean = False

            ' prepare DC for painting, exclude BorderRegion and ChildClipRegion from clipping region
            Dim hdc As IntPtr

            ' A paint message may already carry a device context in WParam. Only when it does not
            ' is BeginPaint called, and only then is EndPaint needed, which start records. The DC
            ' is stored in WParam so DefWndProc paints on the same one.
            If m.WParam = IntPtr.Zero Then
                hdc = BeginPaint(Handle, ps)
                m.WParam = hdc
                start = True
            Else
                hdc = m.WParam
            End If

            ' Clipping to rectFox lets the native control paint only the inner text area, so its
            ' own border and button never show. SelectClipRgn keeps a copy of the region, so the
            ' region can be deleted right away.
            Dim hRgn = CreateRectRgn(rectFox.Left, rectFox.Top, rectFox.Right, rectFox.Bottom)
            SelectClipRgn(hdc, hRgn)
            DefWndProc(m)
            DeleteObject(hRgn)

            ' The clip is widened to the whole client area before the button, arrow and borders
            ' are drawn on top.
            hRgn = CreateRectRgn(rect.Left, rect.Top, rect.Right, rect.Bottom)
            SelectClipRgn(hdc, hRgn)
            Using g = Graphics.FromHdc(hdc)
                Using bgColor = New SolidBrush(fillColour)
                    g.FillRectangle(bgColor, rectClear)
                End Using
                Using arrowColor = New SolidBrush(foreColour)
                    g.FillPolygon(arrowColor, arrowPoints)
                End Using
                ' Both inner rectangles are drawn in the back colour, covering any native lines
                ' between the text area and the outer border.
                Using borderDark = New Pen(backColour)
                    g.DrawRectangle(borderDark, rectText)
                    g.DrawRectangle(borderDark, rectFox)
                End Using
                Using borderLight = New Pen(borderColour)
                    g.DrawRectangle(borderLight, rectbutton)
                End Using
            End Using

            ' EndPaint must be paired only with a BeginPaint made in this call, never with a DC
            ' that arrived in WParam.
            If start Then EndPaint(Handle, ps)
            DeleteObject(hRgn)
        Else
            ' Otherwise, allow WndProc to handle it.
            MyBase.WndProc(m)
        End If
    End Sub
    Private Sub clsExtendedComboBox_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' The painted layout depends on the client size, so the whole control is repainted on
        ' every resize.
        Invalidate()
    End Sub


    <Runtime.InteropServices.DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function FindWindowEx(ByVal hWndParent As IntPtr, ByVal hWndChildAfter As IntPtr, ByVal lpszClass As String, ByVal lpszWindow As String) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function CreateCaret(ByVal hWnd As IntPtr, ByVal hBitmap As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function ShowCaret(ByVal hWnd As IntPtr) As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function DestroyCaret() As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function SetCaretPos(ByVal x As Integer, ByVal y As Integer) As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function GetCaretPos(ByRef lpPoint As Point) As Boolean
    End Function

    <DllImportAttribute("gdi32.dll")>
    Friend Shared Function CreateSolidBrush(ByVal color As Integer) As System.IntPtr
    End Function

    <DllImportAttribute("gdi32.dll")>
    Friend Shared Function SetBkColor(ByVal hdc As IntPtr, ByVal color As Integer) As Integer
    End Function

    <DllImportAttribute("gdi32.dll")>
    Friend Shared Function SetTextColor(ByVal hdc As IntPtr, ByVal color As Integer) As Integer
    End Function

    ''' <summary>
    ''' Set when a character is typed and cleared on key up, so a second key press with no key up in
    ''' between means the key is being held down.
    ''' </summary>
    Private textplacedown As Boolean = False
    ''' <summary>
    ''' Last character typed, compared with the next key press to detect auto-repeat.
    ''' </summary>
    Private CurrentKeyDown As Char = Nothing
    ''' <summary>
    ''' True when the last released key was Insert; while it is set, a held key does not open the
    ''' accent dialog.
    ''' </summary>
    Private InsertPressed As Boolean = False
    ''' <summary>
    ''' Selection start when the last character was typed; OnKeyUp completes only if the caret is
    ''' one past it, and the accent marker replaces the character at this index.
    ''' </summary>
    Private lastkeydownpos As Integer = 0
    ''' <summary>
    ''' Set while the accent dialog handles a held key; key downs are swallowed until the next key
    ''' up clears it.
    ''' </summary>
    Private IgnoreKeyDown As Boolean = False
    Private IgnoreKeyUpHandler As Boolean = False

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        If IgnoreKeyDown Then
            e.SuppressKeyPress = True
            e.Handled = True
        Else
            If _AutoComplete Then
                IgnoreKeyUpHandler = False
                ' With a completion selected, typing its first selected character moves the
                ' selection instead of replacing it. For example, with Text "apple" and "pple"
                ' selected, typing p suppresses the key and sets SelectionStart to 5-4+1 = 2 and
                ' SelectionLength to 3, leaving "ple" selected.
                If SelectionLength >= 1 Then
                    ' Backspace, Shift, Tab, the arrow keys, Delete and Control or Alt
                    ' combinations are left to the control and skip the key up completion.
                    If e.KeyCode <> Keys.Back And e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.Tab And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Delete And e.Modifiers <> Keys.Control And e.Modifiers <> Keys.ControlKey And e.Modifiers <> Keys.Alt Then
                        Dim keycharacter As Char = GetKeyCharFromKeyCode(e) 'converts keycode from e to a character value
                        If SelectedText.ToString.Substring(0, 1) = keycharacter Then
                            Dim selectionLen As Integer = SelectionLength
                            e.SuppressKeyPress = True
                            SelectionStart = Len(Text) - selectionLen + 1
                            SelectionLength = selectionLen - 1
                            IgnoreKeyUpHandler = True
                        End If
                    Else
                        IgnoreKeyUpHandler = True
                    End If
                End If
            End If
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        If IgnoreKeyDown Then
            MyBase.OnKeyUp(e)
            IgnoreKeyDown = False
            Exit Sub
        End If
        textplacedown = False
        InsertPressed = (e.KeyCode = Keys.Insert)
        If _AutoComplete Then
            ' Completion runs only when the caret is exactly one past where the last character was
            ' typed and nothing follows the selection, that is, when typing at the end. Setting
            ' lastkeydownpos to -2 afterwards means a later key up without a new key press cannot
            ' match, because SelectionStart is never -1.
            If lastkeydownpos + 1 <> SelectionStart Or SelectionStart + SelectionLength < Text.ToString.Length Then
                MyBase.OnKeyUp(e)
                Exit Sub
            Else
                lastkeydownpos = -2
            End If
            Dim keylen As String = Text

            Dim start As Integer = SelectionStart
            If e.KeyCode <> Keys.Back And e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.Tab And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Delete And e.Modifiers <> Keys.Control And e.Modifiers <> Keys.ControlKey And e.Modifiers <> Keys.Alt Then
                ' Takes the first item that starts with the typed text, ignoring case, appends the
                ' rest of that item and selects the appended part. For example, typed "ap" with
                ' item "Apple" gives Text "apple" with selection 2, length 3. The loop stops at
                ' the first item that sorts after the text, so Items are expected to be sorted.
                For Each k As String In Items
                    If k.ToLower.StartsWith(keylen.ToLower) Then
                        Text = Text & k.Substring(keylen.Length)
                        SelectionStart = start
                        SelectionLength = Len(k) - start
                        Exit For

                    ElseIf k.ToLower > keylen.ToLower Then
                        Exit For
                    End If
                Next
            End If
        End If
        MyBase.OnKeyUp(e)
    End Sub


    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        ' A press counts as a held key when a character was typed since the last key up, Insert
        ' was not the last key released, and the same character repeats.
        If InsertPressed = False And CurrentKeyDown <> "" And textplacedown = True Then
            If e.KeyChar = CurrentKeyDown Then 'if key was held down then show accents dialog.
                IgnoreKeyDown = True
                e.Handled = True  'stop the character being typed
                Dim myDialog As frmAccentDialog = Nothing
                Dim textBeforeMarker As String = Nothing
                Try
                    ' Only letters, or characters that have an accents entry, open the dialog;
                    ' other repeats are swallowed.
                    If Opt.Accents.ContainsKey(e.KeyChar) Or Char.IsLetter(e.KeyChar) Then
                        Dim SelectionStartTemp As Integer = SelectionStart
                        SelectedText = ""
                        textBeforeMarker = Text
                        ' The held character at lastkeydownpos is swapped for a visible marker
                        ' while the dialog is open; for example, "cafe" with lastkeydownpos 3
                        ' shows "caf▲".
                        Text = Text.Substring(0, lastkeydownpos) & "▲" & Text.Substring(lastkeydownpos + 1)
                        ' Afterwards, the character just before SelectionStartTemp is replaced by
                        ' the chosen one; with SelectionStartTemp 4, choosing é turns "caf▲" into
                        ' "café".
                        myDialog = ShowDialogFormAccent(Me.FindForm(), Me, e, SelectionStartTemp, True)

                        'assign selected character to text position
                        Text = Text.Substring(0, SelectionStartTemp - 1) & myDialog.SelectedCharacter & Text.Substring(SelectionStartTemp)
                        textBeforeMarker = Nothing
                        SelectionStart = SelectionStartTemp
                        myDialog.Dispose()
                        myDialog = Nothing
                    End If
                Catch ex As Exception
                    System.Diagnostics.Debug.WriteLine(ex.ToString())
                    ' On any failure, the text saved before the marker was inserted is restored,
                    ' and the dialog is disposed if it was created.
                    If textBeforeMarker IsNot Nothing Then Text = textBeforeMarker
                    If myDialog IsNot Nothing Then myDialog.Dispose()
                End Try
                ' Resets the held-key state so that the next press starts fresh.
                textplacedown = False
                IgnoreKeyDown = False
                lastkeydownpos = 0
            End If
        End If

        ' Each press that reaches the control records its character and caret position for the
        ' held-key and completion checks.
        If e.Handled = False Then
            textplacedown = True
            CurrentKeyDown = e.KeyChar
            lastkeydownpos = SelectionStart
        End If

        MyBase.OnKeyPress(e)
    End Sub

End Class
