''' <summary>
''' Holds a date text box and a cause text box, checks and rewrites the date through the GEDCOM date
''' helpers, and exposes the entry as display text, a normalised GEDCOM value and several status
''' flags. Leaving the date box validates it. Invalid text sets an error and asks for focus back;
''' otherwise the text is replaced by the description of its normalised form. Edits in either box
''' notify frmMain, and focus entering either box raises ControlGotFocus with this control as
''' sender.
''' </summary>
Public Class ASDeathDateCause
    Public Event ControlGotFocus(ByVal sender As Object)

    Private Sub ASDeathDateCause_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ASDeathDateCause_Resize(Nothing, Nothing)
    End Sub
    Public ReadOnly Property HasBeenEdited As Boolean
        'This indicates that the user has entered data
        Get
            ' Either box holding any text, even spaces, counts as edited.
            If txtCause.Text = "" And txtEventDate.Text = "" Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Property DateText As String
        Get
            Return txtEventDate.Text
        End Get
        Set(value As String)
            txtEventDate.Text = value
        End Set
    End Property

    Public Property AllowEmptyDate As Boolean = False
    Public ReadOnly Property DateGedcomValue As String
        Get
            ' The untrimmed text is tested and normalised; text that fails gives an empty string
            ' rather than an error.
            If TryNormaliseToStandardGEDCOMDate(txtEventDate.Text, False) Then
                Return NormaliseToStandardGEDCOMDate(txtEventDate.Text)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property HasDate As Boolean
        Get
            ' Spaces alone count as a date here, unlike DateValid and the focus check, which trim
            ' first.
            If Len(txtEventDate.Text) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Sub SetFocus()
        txtEventDate.Focus()
    End Sub
    Private Sub txtEventDate_LostFocus(sender As Object, e As EventArgs) Handles txtEventDate.LostFocus
        ' Blank or whitespace-only text passes; any other text that fails the parse gets the error
        ' icon and a focus request back to the box.
        If txtEventDate.Text.Trim <> "" And Not TryNormaliseToStandardGEDCOMDate(txtEventDate.Text.Trim, False) Then
            ErrEntryDate.SetError(txtEventDate, "Invalid date")
            txtEventDate.Focus()
        Else
            ErrEntryDate.SetError(txtEventDate, "")
            ' Blank text also reaches this branch and goes through the same normalise-and-describe
            ' pair.
            txtEventDate.Text = ReturnDateDescriptionFromGEDCOMDate(NormaliseToStandardGEDCOMDate(txtEventDate.Text.Trim))
        End If
    End Sub

    Public Sub ASDeathDateCause_Resize(sender As Object, e As EventArgs) Handles Me.FontChanged, MyBase.Resize
        SetControlLocationToRightOfOtherControl(txtEventDate, LabEventDate, 3)
        SetControlSizeToRight(txtEventDate, 15)
        SetControlLocationToRightOfOtherControl(txtCause, LabCause, 3)
        SetControlSizeToRight(txtCause, 3)
    End Sub
    Private Sub txtEventDate_TextChanged(sender As Object, e As EventArgs) Handles txtEventDate.TextChanged
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub
    Private Sub txtCause_TextChanged(sender As Object, e As EventArgs) Handles txtCause.TextChanged
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub
    Private Sub txtEventDate_GotFocus(sender As Object, e As EventArgs) Handles txtEventDate.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub
    Private Sub txtCause_GotFocus(sender As Object, e As EventArgs) Handles txtCause.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Public ReadOnly Property DateValid As Boolean
        'indicates that the dateentered is either empty or is a valid date
        Get
            ' AndAlso skips the parse for blank text, so an empty or whitespace-only entry is
            ' reported valid.
            If txtEventDate.Text.Trim <> "" AndAlso Not TryNormaliseToStandardGEDCOMDate(txtEventDate.Text.Trim, False) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
End Class
