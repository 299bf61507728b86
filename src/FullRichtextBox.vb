' Rich text box that hosts the newer rich edit window class when it can, exposes both scroll bars
' as settable positions, can switch repainting off and on, and opens an accent picker when a
' letter key is held down. Held-key detection is state shared by OnKeyPress and OnKeyUp. A
' passed-through key press arms it. A repeated press of the same character with no key-up in
' between opens the dialog. A key-up disarms it.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing

Friend Class FullRichtextBox
    Inherits System.Windows.Forms.RichTextBox

    Const WM_USER As Integer = &H400
    Const EM_SETEVENTMASK As Integer = WM_USER + 69
    Const WM_SETREDRAW As Integer = 11
    Dim OldEventMask As IntPtr

    Const SB_VERT As Integer = 1
    Const WM_VSCROLL As Integer = &H115
    Const SB_HORZ = 0
    Const WM_HSCROLL = &H114
    Const SB_THUMBPOSITION = 4

    Public Declare Auto Function GetScrollPos Lib "user32.dll" Alias "GetScrollPos" (ByVal hWnd As IntPtr, ByVal nBar As Integer) As Integer
    Private Declare Function SetScrollPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Integer, ByVal nPos As Integer, ByVal bRedraw As Boolean) As Integer
    Private Declare Function PostMessageA Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
    Private Declare Auto Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    Public Property VScrollPos() As Integer
        Get
            Return GetScrollPos(Me.Handle, SB_VERT)
        End Get
        Set(ByVal value As Integer)
            ' SetScrollPos only moves the bar. The posted WM_VSCROLL, with SB_THUMBPOSITION in the
            ' low word and the position in the high word, makes the text scroll. For 120 the
            ' wParam is 4 Or 7864320 = 7864324. The message is posted, so the content moves only
            ' once the message loop handles it.
            SetScrollPos(Me.Handle, SB_VERT, value, True)
            PostMessageA(Me.Handle, WM_VSCROLL, SB_THUMBPOSITION Or (value << 16), 0)
        End Set
    End Property

    Public Property HScrollPos() As Integer
        Get
            Return GetScrollPos(Me.Handle, SB_HORZ)
        End Get
        Set(ByVal value As Integer)
            ' Same scheme as VScrollPos, applied to the horizontal bar.
            SetScrollPos(Me.Handle, SB_HORZ, value, True)
            PostMessageA(Me.Handle, WM_HSCROLL, SB_THUMBPOSITION Or (value << 16), 0)
        End Set
    End Property

    Public Sub StopRepaint()
        ' wParam 0 turns drawing off. Each call needs a matching StartRepaint, or the control
        ' stays unpainted.
        SendMessage(Me.Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Public Sub StartRepaint()
        SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        ' Invalidate is needed because changes made while redraw was off were never painted.
        Me.Invalidate()
    End Sub

    Public MouseList As New List(Of String)
    Const WM_SETCURSOR As Integer = &H20
    Dim textplacedown As Boolean = False
    Dim CurrentKeyDown As Char = ChrW(0)
    Dim InsertPressed As Boolean = False
    Dim lastkeydownpos As Integer = 0
    Dim IgnoreKeyDown As Boolean = False

    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_SETCURSOR Then
            MyBase.WndProc(m)
            ' For WM_SETCURSOR the default window procedure also runs. A Result of 1 tells Windows
            ' the cursor has been set, so it stops further processing.
            DefWndProc(m)
            m.Result = New IntPtr(1)
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Const ES_NOOLEDRAGDROP As Integer = &H80000
            Dim ver As Integer = 0
            ' Loading msftedit.dll before the window is created registers the RICHEDIT50W class.
            ' If the load fails, the base class name is kept.
            Dim cp As CreateParams = MyBase.CreateParams
            If ver = 0 Then
                If LoadLibrary("msftedit.dll") <> IntPtr.Zero Then
                    cp.ClassName = "RICHEDIT50W"
                End If
            Else
                If LoadLibrary("riched20.dll") <> IntPtr.Zero Then
                    cp.ClassName = "RichEdit20W"
                End If
            End If
            Return cp
        End Get
    End Property

    Public Function GetCorrectCaretPos() As Point
        Dim aPoint As Point = Point.Empty
        ' GetCaretPos fills client coordinates. On failure Point.Empty comes back, which looks the
        ' same as a caret at 0,0.
        If GetCaretPos(aPoint) Then
            Return aPoint
        Else
            Return Point.Empty
        End If
    End Function

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' IgnoreKeyDown is set only while OnKeyPress runs the accent dialog, so key-downs arriving
        ' then are swallowed.
        If IgnoreKeyDown = True Then
            e.SuppressKeyPress = True
            e.Handled = True
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' While ignoring, a key-up only clears the flag and leaves the held-key state alone.
        If IgnoreKeyDown = True Then
            MyBase.OnKeyUp(e)
            IgnoreKeyDown = False
            Exit Sub
        End If
        ' Any other key-up disarms the check, so only auto-repeated presses with no key-up between
        ' them reach the dialog. A released Insert key blocks the next trigger.
        textplacedown = False
        InsertPressed = (e.KeyCode = Keys.Insert)
        MyBase.OnKeyUp(e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        'Check here to avoid starting the process in the same character that started the accent dialog
        If InsertPressed = False And CurrentKeyDown <> "" And textplacedown = True And e.KeyChar = CurrentKeyDown Then
            IgnoreKeyDown = True
            e.Handled = True
            Try
                If Opt.Accents.ContainsKey(e.KeyChar) Or Char.IsLetter(e.KeyChar) Then
                    Dim sStar As Integer = Me.SelectionStart
                    ' Example: typing a at position 5 leaves the caret at 6, so sStar is 6.
                    ' Stepping back to 5 and selecting one character selects that a, which is
                    ' replaced by the marker. The caret lands at 6, so stepping back again selects
                    ' the marker itself.
                    Me.SelectionStart -= 1
                    SelectionLength = 1
                    SelectedText = "▲" 'Triangular symbol putted to get real position the user write, independently it is in standard or custom mode.
                    Me.SelectionStart -= 1
                    SelectionLength = 1
                    Dim dlg As frmAccentDialog = ShowDialogFormAccent(Me.FindForm, Me, e, sStar, True)
                    ' With Handled cleared, the chosen character is typed over the selected
                    ' marker, replacing it. For a key that is neither a letter nor in Opt.Accents,
                    ' Handled stays True and the repeat is swallowed.
                    e.KeyChar = dlg.SelectedCharacter
                    e.Handled = False
                    dlg.Dispose()
                    dlg = Nothing
                End If
            Catch ex As Exception
                ' Let the base handler put the typed character back over the selected marker.
                If SelectedText = "▲" Then e.Handled = False
            End Try
            textplacedown = False
            IgnoreKeyDown = False
            lastkeydownpos = 0
        End If
        ' A character that gets through arms the held-key check and records it with the caret
        ' position.
        If e.Handled = False Then
            textplacedown = True
            CurrentKeyDown = e.KeyChar
            lastkeydownpos = Me.SelectionStart
        End If

        MyBase.OnKeyPress(e)
    End Sub

    <DllImport("user32.dll")> _
    Private Shared Function GetCaretPos(ByRef lpPoint As System.Drawing.Point) As Boolean
    End Function

    <DllImport("kernel32.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function LoadLibrary(ByVal lpFileName As String) As IntPtr
    End Function


End Class
