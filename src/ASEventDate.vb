''' <summary>
''' Provides a labelled single-date entry control. It validates and rewrites its text into a
''' readable date description when focus leaves it, flagging bad input with an error icon. Hosts
''' read DateValid and DateGedcomValue, which both treat blank text as acceptable but yield "" for
''' it. Each text change prompts frmMain to refresh its title decision and auto text, and focus
''' entry raises ControlGotFocus.
''' </summary>
Public Class ASEventDate
    Public Event ControlGotFocus(sender As Object)
    Private _AllowEmptyDate As Boolean = False

    Private Sub ASEventDate_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ASEventDate_Resize(Nothing, Nothing)
    End Sub

    Public Property DateText() As String
        Get
            Return txtEventDate.Text
        End Get
        Set(value As String)
            txtEventDate.Text = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return LabEventDate.Text
        End Get
        Set(value As String)
            LabEventDate.Text = value
        End Set
    End Property

    Public Property AllowEmptyDate() As Boolean
        Get
            Return _AllowEmptyDate
        End Get
        Set(value As Boolean)
            _AllowEmptyDate = value
        End Set
    End Property

    Public ReadOnly Property DateGedcomValue() As String
        Get
            If TryNormaliseToStandardGEDCOMDate(txtEventDate.Text, False) Then
                ' Returns "" when the text fails the date check, so callers cannot tell blank
                ' input from invalid input here.
                Return NormaliseToStandardGEDCOMDate(txtEventDate.Text)
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property DateValid() As Boolean
        Get
            If Not txtEventDate.Text.Trim = "" AndAlso Not TryNormaliseToStandardGEDCOMDate(txtEventDate.Text.Trim, False) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Sub Clear()
        txtEventDate.Text = ""
        ' The error icon is reset too, so a previously rejected date leaves no stale marker.
        ErrEntryDate.SetError(txtEventDate, "")
    End Sub

    Public Sub SetFocus()
        txtEventDate.Focus()
    End Sub

    Private Sub txtEventDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEventDate.LostFocus
        ' Invalid non-blank text keeps focus in the box with an error. Otherwise the text, blank
        ' included, is replaced by the description of its normalised value.
        If Not txtEventDate.Text.Trim = "" And Not TryNormaliseToStandardGEDCOMDate(txtEventDate.Text.Trim, False) Then
            ErrEntryDate.SetError(txtEventDate, "Invalid date")
            txtEventDate.Focus()
        Else
            ErrEntryDate.SetError(txtEventDate, "")
            txtEventDate.Text = ReturnDateDescriptionFromGEDCOMDate(NormaliseToStandardGEDCOMDate(txtEventDate.Text.Trim))
        End If
    End Sub

    Private Sub ASEventDate_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        ' Re-run on font changes as well as resizes, so the box keeps filling the width up to its
        ' right margin.
        SetControlSizeToRight(txtEventDate, 25)
    End Sub

    Private Sub txtEventDate_TextChanged(sender As Object, e As EventArgs) Handles txtEventDate.TextChanged
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub

    Public Function HasDate() As Boolean
        ' Raw length is used, so whitespace-only text counts as having a date.
        If Len(txtEventDate.Text) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub txtEventDate_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEventDate.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub
End Class
