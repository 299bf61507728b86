' Text box that draws its own bitmap caret, coloured from BackColor and ForeColor, and, while
' AllowAccents is on, opens an accent picker when a character key is held until it repeats. The
' caret bitmap is rebuilt when the font or colours change, and while focused it becomes a GDI
' handle kept in caretHBitmap. OnKeyPress records each typed character and its position, OnKeyUp
' ends the hold, and a repeat of that character before release opens the picker.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class clsExtendedTextBox
    Inherits TextBox

    Private caretBitmap As Bitmap
    Private caretHBitmap As IntPtr = IntPtr.Zero

    <DllImport("user32.dll")>
    Private Shared Function CreateCaret(hWnd As IntPtr, hBitmap As IntPtr, nWidth As Integer,
nHeight As Integer) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function ShowCaret(hWnd As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function DestroyCaret() As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetCaretPos(ByRef lpPoint As Point) As Boolean
    End Function

    <DllImport("gdi32.dll")>
    Private Shared Function DeleteObject(hObject As IntPtr) As Boolean
    End Function

    Public Sub New()
        ChangeCursorColour()
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        ' The bitmap is rebuilt only when the height differs, because the caret is exactly as tall
        ' as the font.
        If Font.Height <> caretBitmap.Height Then
            caretBitmap.Dispose()
            ChangeCursorColour()
        End If
        MyBase.OnFontChanged(e)
    End Sub

    Protected Overrides Sub OnForeColorChanged(e As EventArgs)
        caretBitmap?.Dispose() ' Mono's TextBox sets ForeColor before this class's constructor has run
        ChangeCursorColour()
        MyBase.OnForeColorChanged(e)
    End Sub

    Protected Overrides Sub OnBackColorChanged(e As EventArgs)
        caretBitmap?.Dispose() ' Nothing while TextBox's own constructor sets BackColor
        ChangeCursorColour()
        MyBase.OnBackColorChanged(e)
    End Sub

    Private Sub ChangeCursorColour()
        ' Each channel is BackColor XOR ForeColor, so the caret shows ForeColor when XOR-drawn
        ' over the background: back 255,255,255 with fore 0,0,128 gives 255,255,127.
        caretBitmap = New Bitmap(1, Font.Height)
        Using g As Graphics = Graphics.FromImage(caretBitmap)
            g.Clear(Color.FromArgb(BackColor.R Xor ForeColor.R, BackColor.G Xor ForeColor.G, BackColor.B Xor ForeColor.B))
        End Using
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        ' The caret is created now and again after queued messages run; RecreateCustomCaret skips
        ' that second pass if focus or the handle has gone by then.
        CreateCustomCaret()
        If IsHandleCreated Then
            BeginInvoke(New MethodInvoker(AddressOf RecreateCustomCaret))
        End If
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e)
        DestroyCaret()
        ' Zeroing the field stops CreateCustomCaret from deleting this handle a second time.
        If caretHBitmap <> IntPtr.Zero Then
            DeleteObject(caretHBitmap)
            caretHBitmap = IntPtr.Zero
        End If
    End Sub

    Private Sub RecreateCustomCaret()
        If Not IsDisposed AndAlso IsHandleCreated AndAlso Focused Then
            DestroyCaret()
            CreateCustomCaret()
        End If
    End Sub

    Private Sub CreateCustomCaret()
        ' Size 0,0 makes CreateCaret take the bitmap's size, and the old handle is deleted only
        ' after the new caret has taken over.
        Dim oldHBitmap As IntPtr = caretHBitmap
        caretHBitmap = caretBitmap.GetHbitmap()
        CreateCaret(Handle, caretHBitmap, 0, 0)
        ShowCaret(Handle)
        If oldHBitmap <> IntPtr.Zero Then DeleteObject(oldHBitmap)
    End Sub

    Private _AllowAccents As Boolean = True

    Public Property AllowAccents As Boolean
        Get
            Return _AllowAccents
        End Get
        Set(ByVal value As Boolean)
            _AllowAccents = value
        End Set
    End Property


    Public Function GetCorrectCaretPos() As Point
        Dim nLocation As Point = Point.Empty
        ' A failed call also returns 0,0, which cannot be told apart from a caret at the origin.
        If GetCaretPos(nLocation) = True Then
            Return nLocation
        Else
            Return Point.Empty
        End If
    End Function

    ''' <summary>
    ''' Set by each character OnKeyPress lets through and cleared on any key release, so it is true
    ''' only while that key is held.
    ''' </summary>
    Dim textplacedown As Boolean = False
    Dim CurrentKeyDown As Char = Nothing
    Dim InsertPressed As Boolean = False
    Dim lastkeydownpos As Integer = Nothing
    ''' <summary>
    ''' Set while the picker runs; it suppresses key-down handling and TextChanged.
    ''' </summary>
    Dim IgnoreKeyDown As Boolean = False


    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        If _AllowAccents Then
            If IgnoreKeyDown Then
                e.SuppressKeyPress = True
                e.Handled = True
            End If
        End If


        MyBase.OnKeyDown(e)
    End Sub


    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        If _AllowAccents Then
            If (IgnoreKeyDown) Then
                MyBase.OnKeyUp(e)
                IgnoreKeyDown = False
                Exit Sub
            End If
            textplacedown = False
            ' The next repeat skips the picker only if the last released key was Insert.
            If e.KeyCode = Keys.Insert Then
                InsertPressed = True
            Else
                InsertPressed = False
            End If
        End If


        MyBase.OnKeyUp(e)
    End Sub


    'this capture very first letter
    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        If _AllowAccents Then
            ' The same character again with no release in between means auto-repeat, so the repeat
            ' is swallowed rather than typed.
            If InsertPressed = False And CurrentKeyDown <> "" And textplacedown = True And e.KeyChar = CurrentKeyDown Then

                IgnoreKeyDown = True
                e.Handled = True
                Dim originalText As String = Text
                Dim originalSelection As Integer = SelectionStart
                Try
                    If Opt.Accents.ContainsKey(e.KeyChar) Or Char.IsLetter(e.KeyChar) Then
                        Dim currentposition As Integer = SelectionStart
                        ' Example: in "ab" with the caret at 2, holding e types "abe" and stores
                        ' lastkeydownpos 2. The repeat sees SelectionStart 3 and shows "ab▲"
                        ' during the dialog. Afterwards it keeps the first 2 characters, adds the
                        ' choice, then the text from index 3.
                        Text = Text.Substring(0, lastkeydownpos) & "▲" & Text.Substring(lastkeydownpos + 1)
                        Dim dlg As frmAccentDialog = ShowDialogFormAccent(FindForm(), Me, e, currentposition, True)
                        Text = Text.Substring(0, currentposition - 1) & dlg.SelectedCharacter & Text.Substring(currentposition)
                        SelectionStart = currentposition
                        dlg.Dispose()
                        dlg = Nothing
                    End If
                Catch ex As Exception
                    System.Diagnostics.Debug.WriteLine(ex)
                    Text = originalText
                    SelectionStart = originalSelection
                    e.Handled = False
                End Try
                textplacedown = False
                IgnoreKeyDown = False
                lastkeydownpos = Nothing
            End If
            ' A swallowed repeat, including one that is neither a letter nor in Opt.Accents, is
            ' not recorded as the new pending key.
            If e.Handled = False Then
                textplacedown = True
                CurrentKeyDown = e.KeyChar
                lastkeydownpos = SelectionStart
            End If
        End If
        MyBase.OnKeyPress(e)
    End Sub

    'this needed for action done by autocrrect feature
    Protected Overrides Sub OnTextChanged(e As EventArgs)
        ' This hides the Text assignments made while the picker runs.
        If Not IgnoreKeyDown Then
            MyBase.OnTextChanged(e)
        End If
    End Sub

End Class
