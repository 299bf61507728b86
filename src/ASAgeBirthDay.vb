''' <summary>
''' Provides a user control for entering a person's age and, optionally, a date of birth. It tidies
''' each field when focus leaves it and exposes the results in GEDCOM-ready form through AgeGedcom
''' and DateGedcomValue. The age box filters keystrokes and checks its text with ValidateAge. It can
''' also be filled from the frmAgePicker dialog via the link or Alt+A. Every text change asks
''' frmMain to refresh its title decision and auto text. Focus entering either box, or the picker
''' opening, raises ControlGotFocus so a host can track the active control.
''' </summary>
Public Class ASAgeBirthDay
    Private _IndividualDescription As String = "Individual"
    Private _AllowRange As Boolean = False
    ''' <summary>
    ''' Re-entry guards. Calling Focus or changing Text inside a LostFocus handler can raise
    ''' LostFocus again, and these flags stop that from recursing.
    ''' </summary>
    Private _InAgeLostFocus As Boolean = False
    Private _InDateLostFocus As Boolean = False

    Public Event ControlGotFocus(sender As Object)
    Private _ShowDateOfBirth As Boolean = True

    Public Property AllowRange() As Boolean
        Get
            Return _AllowRange
        End Get
        Set(value As Boolean)
            _AllowRange = value
        End Set
    End Property

    ''' <summary>
    ''' The picker strips the default "y" for display, so it is restored here when the text ends in
    ''' a digit: "7" becomes "7y" and "&gt;7" becomes "&gt;7y". "1y 6m" is returned unchanged, and
    ''' empty text stays "".
    ''' </summary>
    Public ReadOnly Property AgeGedcom() As Object
        Get
            Dim strTemp As String
            strTemp = txtAge.Text.Trim.ToLower
            If strTemp <> "" Then
                If Char.IsDigit(CChar(strTemp.Substring(strTemp.Length - 1, 1))) Then
                    strTemp = strTemp & "y"
                End If
            End If
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Setting this also rewrites the label, so "Mother" shows as "Mother Age:".
    ''' </summary>
    Public Property IndividualDescription() As String
        Get
            Return _IndividualDescription
        End Get
        Set(value As String)
            _IndividualDescription = value
            SetLabAge()
        End Set
    End Property

    Public Property BirthDateVisible() As Boolean
        Get
            Return _ShowDateOfBirth
        End Get
        Set(value As Boolean)
            _ShowDateOfBirth = value
            labDob.Visible = value
            txtDOB.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' The raw text is tested, so a box holding only spaces still counts as edited.
    ''' </summary>
    Public ReadOnly Property HasBeenEdited() As Boolean
        Get
            If txtAge.Text = "" And txtDOB.Text = "" Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Private Sub SetLabAge()
        LabAge.Text = _IndividualDescription & " Age:"
    End Sub

    Private Sub txtDOB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDOB.LostFocus
        ' Blank input is cleared before the re-entry guard, so whitespace-only text is always
        ' emptied and its error removed.
        If txtDOB.Text.Trim = "" Then
            txtDOB.Text = ""
            ErrEntryDate.SetError(txtDOB, "")
            Return
        End If

        If _InDateLostFocus Then
            Return
        End If

        _InDateLostFocus = True

        ' An invalid date keeps the error icon and returns focus to the box. A valid one is
        ' replaced by the description form of its normalised value.
        If Not txtDOB.Text.Trim = "" And Not TryNormaliseToStandardGEDCOMDate(txtDOB.Text, False) Then
            ErrEntryDate.SetError(txtDOB, "Invalid date")
            txtDOB.Focus()
        Else
            ErrEntryDate.SetError(txtDOB, "")
            txtDOB.Text = ReturnDateDescriptionFromGEDCOMDate(NormaliseToStandardGEDCOMDate(txtDOB.Text.Trim))
        End If

        _InDateLostFocus = False


    End Sub

    Private Sub txtAge_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAge.LostFocus
        If _InAgeLostFocus Then
            Return
        End If

        _InAgeLostFocus = True
        ' Empty text skips validation entirely, so a blank age is always accepted.
        If Len(txtAge.Text) > 0 Then
            txtAge.Text = txtAge.Text.ToLower.Trim
            Dim blnRequireQualifier As Boolean = False
            ' A qualifier is required only when the entry type is "02" and the RequireAgeQualifier
            ' option is set for it.
            If CurrentEntryType = "02" And Opt.GetBooleanValue("RequireAgeQualifier", "02") Then blnRequireQualifier = True
            If Not ValidateAge(txtAge.Text, blnRequireQualifier) Then
                If AllowRange Then
                    ASMessageBox("Age can only be made up of numbers, optionally " &
                        "followed by y, m or d for years, months or days. e.g. 7 or 1y 6m 3d. Ages can also begin with > or < to represent older than or younger than. e.g. >7",
                        "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                Else
                    ASMessageBox("Age can only be made up of numbers, optionally " &
                      "followed by y, m or d for years, months or days. e.g. 7 or 1y 6m 3d",
                      "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                End If

                ' Focus goes back to the age box so the user must correct it. The guard flag
                ' absorbs the LostFocus this can trigger.
                txtAge.Focus()
            Else
                ' A trailing "y" is dropped when no qualifier is required, so "7y" shows as "7".
                ' "1y 6m" keeps its text because it ends in "m".
                If Strings.Right(txtAge.Text, 1) = "y" Then
                    'years is the default so do not show in textbox
                    If CurrentEntryType <> "02" OrElse Not Opt.GetBooleanValue("RequireAgeQualifier", "02") Then
                        txtAge.Text = Strings.Left(txtAge.Text, Len(txtAge.Text) - 1)
                    End If
                End If
            End If
        End If
        _InAgeLostFocus = False
    End Sub

    Private Sub txtAge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAge.KeyDown
        ' Any key outside the allowed set is swallowed. The allowed set is digits, keypad digits,
        ' Y, M, D, Backspace, Space, Left, Right, Delete, Ctrl+Z, Ctrl+A, Alt+A, F2 and Shift.
        If (e.KeyCode < Keys.D0 Or e.KeyCode > Keys.D9) And (e.KeyCode < Keys.NumPad0 Or e.KeyCode > Keys.NumPad9) And (e.KeyCode <> Keys.Y) And (e.KeyCode <> Keys.M) And
                                    (e.KeyCode <> Keys.D) And (e.KeyCode <> Keys.Back) And (e.KeyCode <> Keys.Space) And (e.KeyCode <> Keys.Right) And
                                    (e.KeyCode <> Keys.Left) And (e.KeyCode <> Keys.Delete) And (((e.KeyCode <> Keys.Z) And (e.KeyCode <> Keys.A)) Or e.Modifiers <> Keys.Control) And
                                    ((e.KeyCode <> Keys.A) Or (e.Modifiers <> Keys.Alt)) And e.KeyCode <> Keys.F2 And e.KeyCode <> Keys.ShiftKey Then
            ' With AllowRange, Shift+period and Shift+comma pass through, which on a US layout
            ' produce > and <.
            If Not AllowRange Or (AllowRange And Not (e.Modifiers = Keys.Shift And ((e.KeyCode = Keys.OemPeriod) Or (e.KeyCode = Keys.Oemcomma)))) Then
                e.SuppressKeyPress = True
            End If
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Alt Then
            lnkAge_LinkClicked(txtAge, Nothing)
        ElseIf e.KeyCode = Keys.F2 Then
            'cursor to end of text
            txtAge.SelectionStart = txtAge.Text.Length
            txtAge.SelectionLength = 0
        End If
    End Sub

    Public Sub Clear()
        txtAge.Text = ""
        txtDOB.Text = ""
    End Sub

    Private Sub txtDOB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDOB.TextChanged
        ' This runs on every keystroke, so frmMain's title and auto text track the box live.
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub txtAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAge.TextChanged
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub ASAgeBirthDay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Label text and layout are set once here because no Resize may occur before the control
        ' first shows.
        SetLabAge()
        ASAgeBirthDay_Resize(Nothing, Nothing)
    End Sub

    Public ReadOnly Property DateGedcomValue() As String
        Get
            ' Returns "" whenever the date check fails, including for blank text.
            If TryNormaliseToStandardGEDCOMDate(txtDOB.Text, False) Then
                Return NormaliseToStandardGEDCOMDate(txtDOB.Text.Trim)
            Else
                Return ""
            End If
        End Get
    End Property

    Public Sub ASAgeBirthDay_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        ' Order matters. lnkAge is placed at the right edge before txtAge is stretched up to it,
        ' and each box is positioned after its label before it is sized.
        SetControlLocationRightAligned(lnkAge, 2)
        SetControlLocationToRightOfOtherControl(txtAge, LabAge, 4)
        SetControlLocationToRightOfOtherControl(txtDOB, labDob, 2)
        SetControlSizeToRight(txtDOB, 20)
        SetControlSizeToRightBeforeOtherControl(txtAge, lnkAge, 2)
    End Sub

    Private Sub lnkAge_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAge.LinkClicked
        ' Raised first so the host treats the control as active while the modal picker is open.
        RaiseEvent ControlGotFocus(Me)

        Dim frmTemp As New frmAgePicker
        ChangeStartUpPositionIfNecessary(frmTemp, ParentForm)
        ' The picker is seeded with the current age and the range setting. Its result is only
        ' copied back when it was not cancelled.
        frmTemp.ShowDialog(ParentForm, txtAge.Text, AllowRange, False)

        If Not frmTemp.Cancelled Then
            txtAge.Text = frmTemp.ReturnedAge
        End If
        ' Forms shown with ShowDialog are not disposed on close, so this releases the picker.
        frmTemp.Dispose()
    End Sub

    Public Function HasAgeOrDOB() As Boolean
        If Len(txtAge.Text) > 0 Or Len(txtDOB.Text) > 0 Then
            HasAgeOrDOB = True
        Else
            HasAgeOrDOB = False
        End If
    End Function

    Public Function HasAge() As Boolean
        If Len(txtAge.Text) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function HasDOB() As Boolean
        If Len(txtDOB.Text) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub txtAge_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAge.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Private Sub txtDOB_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDOB.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Public ReadOnly Property DateValid() As Boolean
        Get
            ' Blank text counts as valid. Only non-blank text that fails the check makes this
            ' False.
            If Not txtDOB.Text.Trim = "" AndAlso Not TryNormaliseToStandardGEDCOMDate(txtDOB.Text.Trim, False) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
End Class
