''' <summary>
''' A single note text box that shows its Label as an in-box hint. The hint is cleared when the box
''' gains focus, put back when the box loses focus while blank, and restored by Clear. The hint is
''' never reported as note text. Text changes are passed to frmMain, and focus is reported to the
''' owner.
''' </summary>
Public Class ASNote
    Public Event ControlGotFocus(ByVal sender As Object)

    Private _IndividualID As Long = -1
    Private _Label As String = ""
    Private _Text As String = ""

    Public Property Label As String
        Get
            Return _Label
        End Get
        Set(value As String)
            ' The hint is written only while the box is empty or shows the previous hint. SelectAll
            ' leaves it highlighted, so the first keystroke replaces it.
            If txtNote.Text = "" Or txtNote.Text = _Label Then
                txtNote.Text = value
                txtNote.SelectAll()
            End If
            _Label = value
        End Set
    End Property
    Public ReadOnly Property Notetext As String
        Get
            ' Returns an empty string while the hint is showing or this control is hidden; e.g.
            ' Label "Note" with text "Note" gives "".
            If txtNote.Text <> _Label And Me.Visible Then
                Return txtNote.Text
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property HasBeenEdited As Boolean
        'This indicates that the user has entered data
        Get
            ' Only an exact match with the hint counts as untouched, so a blank box with a
            ' non-empty Label counts as edited.
            If txtNote.Text <> _Label Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Sub Clear()
        txtNote.Text = _Label
    End Sub
    Private Sub ASNote_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.DoubleBuffered = True
        ASNote_Resize(Nothing, Nothing)
    End Sub

    Public Sub ASNote_Resize(sender As Object, e As EventArgs) Handles Me.FontChanged, MyBase.Resize
        SetControlSizeToRight(txtNote, 5)
        SetControlSizeToRight(txtNote, 5)
    End Sub

    Private Sub txtNote_TextChanged(sender As Object, e As EventArgs) Handles txtNote.TextChanged
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub Control_GotFocus(sender As Object, e As EventArgs) Handles txtNote.GotFocus
        If txtNote.Text = _Label Then
            txtNote.Text = ""
        End If
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Private Sub txtNote_LostFocus(sender As Object, e As EventArgs) Handles txtNote.LostFocus
        ' Whitespace-only text is treated as empty and replaced by the hint.
        If txtNote.Text.Trim = "" Then
            txtNote.Text = _Label
        End If
    End Sub
End Class
