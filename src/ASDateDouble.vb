''' <summary>
''' Pairs two labelled text boxes for entering dates, lets callers show, label and fill each one,
''' and checks them with the GEDCOM date normalising routines. On leaving a box, text that is not
''' blank and cannot be normalised gets an error marker and keeps focus. Otherwise the text is
''' rewritten as the description of its normalised form. Every text change asks frmMain to refresh
''' its source title decision and auto text. Resize lays out both rows, and changing either row's
''' visibility lays them out again.
''' </summary>
Public Class ASDateDouble

    Public Event ControlGotFocus(sender As Object)

    Public Property Date1Visible() As Boolean
        Get
            Return LabDate1.Visible
        End Get
        Set(value As Boolean)
            LabDate1.Visible = value
            txtDate1.Visible = value
            ' Re-running the layout lets the second row take the first row's position when the
            ' first is hidden.
            ASDateDouble_Resize(Nothing, Nothing)
        End Set
    End Property

    Public Property Date2Visible() As Boolean
        Get
            Return labDate2.Visible
        End Get
        Set(value As Boolean)
            labDate2.Visible = value
            txtDate2.Visible = value
            ASDateDouble_Resize(Nothing, Nothing)
        End Set
    End Property

    Public Property Date1Label() As String
        Get
            Return LabDate1.Text
        End Get
        Set(value As String)
            LabDate1.Text = value
        End Set
    End Property

    Public Property Date1Text() As String
        Get
            Return txtDate1.Text
        End Get
        Set(value As String)
            txtDate1.Text = value
        End Set
    End Property

    Public Property AllowEmptyDate1() As Boolean = True

    Public Property Date2Label() As String
        Get
            Return labDate2.Text
        End Get
        Set(value As String)
            labDate2.Text = value
        End Set
    End Property

    Public Property Date2Text() As String
        Get
            Return txtDate2.Text
        End Get
        Set(value As String)
            txtDate2.Text = value
        End Set
    End Property

    Public Property AllowEmptyDate2() As Boolean = True

    Public ReadOnly Property Date1GedcomValue() As String
        Get
            ' Returns an empty string both for blank text and for text that cannot be normalised,
            ' so use Date1Valid to tell these cases apart.
            If TryNormaliseToStandardGEDCOMDate(txtDate1.Text, False) Then
                Return NormaliseToStandardGEDCOMDate(txtDate1.Text)
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property Date2GedcomValue() As String
        Get
            If TryNormaliseToStandardGEDCOMDate(txtDate2.Text, False) Then
                Return NormaliseToStandardGEDCOMDate(txtDate2.Text)
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property Date1Valid() As Boolean
        Get
            ' Blank or whitespace-only text counts as valid, so only text that is not blank and
            ' fails normalisation is reported as invalid.
            Date1Valid = True
            If txtDate1.Text.Trim() <> "" Then
                If Not TryNormaliseToStandardGEDCOMDate(txtDate1.Text.Trim(), False) Then
                    Date1Valid = False
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Date2Valid() As Boolean
        Get
            Date2Valid = True
            If txtDate2.Text.Trim() <> "" Then
                If Not TryNormaliseToStandardGEDCOMDate(txtDate2.Text.Trim(), False) Then
                    Date2Valid = False
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HasDate1() As Boolean
        Get
            ' Any character counts, whitespace included, so "  " makes HasDate1 True even though
            ' Date1Valid treats it as blank.
            If Len(txtDate1.Text) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property HasDate2() As Boolean
        Get
            If Len(txtDate2.Text) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private Sub ASDateDouble_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ASDateDouble_Resize(Nothing, Nothing)
    End Sub

    Sub ASDateDouble_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Each text box is placed 3 pixels to the right of its label, then sized by
        ' SetControlSizeToRight with a value of 15.
        SetControlLocationToRightOfOtherControl(txtDate1, LabDate1, 3)
        SetControlSizeToRight(txtDate1, 15)

        SetControlLocationToRightOfOtherControl(txtDate2, labDate2, 3)
        SetControlSizeToRight(txtDate2, 15)

        ' When the first row is visible, the second row is positioned from the first row's tops.
        ' When it is hidden, the second row copies those tops directly, so no gap is left above
        ' it.
        If LabDate1.Visible Then
            SetControlLocationBottomAligned(txtDate2, txtDate1.Top)
            SetControlLocationBottomAligned(labDate2, LabDate1.Top)
        Else
            labDate2.Top = LabDate1.Top
            txtDate2.Top = txtDate1.Top
        End If

    End Sub

    Private Sub txtDate_TextChanged(sender As Object, e As EventArgs) Handles txtDate1.TextChanged, txtDate2.TextChanged
        ' This runs on every keystroke in either box, so these main form updates happen while the
        ' user is still typing.
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub txtDate_GotFocus(sender As Object, e As EventArgs) Handles txtDate1.GotFocus, txtDate2.GotFocus
        ' The composite control is passed as the sender, not the text box that received focus.
        RaiseEvent ControlGotFocus(Me)
    End Sub

    Private Sub txtDate1_LostFocus(sender As Object, e As EventArgs) Handles txtDate1.LostFocus
        ' VB's And does not short-circuit, so the parse is attempted even for blank text. A blank
        ' box never takes this branch, and an invalid one holds focus until it is corrected or
        ' cleared.
        If txtDate1.Text.Trim() <> "" And Not TryNormaliseToStandardGEDCOMDate(txtDate1.Text.Trim(), False) Then
            ErrEntryDate1.SetError(txtDate1, "Invalid date")
            txtDate1.Focus()
        Else
            ErrEntryDate1.SetError(txtDate1, "")
            ' Blank text also reaches this line, so both helpers are called with an empty string.
            txtDate1.Text = ReturnDateDescriptionFromGEDCOMDate(NormaliseToStandardGEDCOMDate(txtDate1.Text.Trim()))
        End If
    End Sub

    Private Sub txtDate2_LostFocus(sender As Object, e As EventArgs) Handles txtDate2.LostFocus
        ' Mirrors the date 1 handler, using ErrEntryDate2 for the error marker.
        If txtDate2.Text.Trim() <> "" And Not TryNormaliseToStandardGEDCOMDate(txtDate2.Text.Trim(), False) Then
            ErrEntryDate2.SetError(txtDate2, "Invalid date")
            txtDate2.Focus()
        Else
            ErrEntryDate2.SetError(txtDate2, "")
            txtDate2.Text = ReturnDateDescriptionFromGEDCOMDate(NormaliseToStandardGEDCOMDate(txtDate2.Text.Trim()))
        End If
    End Sub


End Class
