' Modal dialog for entering an age as years, months and days, optionally marked as older (">") or
' younger ("<") than that age, and returning it as a compact text string. The caller passes an
' existing age string to ShowDialog, which prefills the boxes via ReturnAgeParts. OK rebuilds the
' string into ReturnedAge and clears Cancelled. The parent form is stored before the dialog opens
' so the Shown handler can centre on it.
Imports System.ComponentModel

Public Class frmAgePicker

    ''' <summary>
    ''' The caller reads these after the dialog closes. Cancelled stays True unless OK is clicked.
    ''' </summary>
    Public ReturnedAge As String = ""
    Public Cancelled As Boolean = True
    Private _AllowZeroMonth As Boolean = False
    Private _ParentForm As Form

    Private Sub frmAgePicker_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetFormFont(Me, ASFont, False)
        SetColours()
        SetIcon(Me)

    End Sub

    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    Public Shadows Function ShowDialog(ByRef ParentForm As Form, Datestring As String, Optional ByVal AllowRange As Boolean = False, Optional ByVal AllowZeroMonth As Boolean = False) As DialogResult

        _AllowZeroMonth = AllowZeroMonth

        If AllowRange = False Then
            RadExact.Visible = False
            RadOlder.Visible = False
            RadYounger.Visible = False
            RadExact.Checked = True
            ' Without the range options the panel ends at the day box, with a bottom margin equal
            ' to the label's top offset.
            PanMain.Height = txtdays.Bottom + LabTopAge.Top
        Else
            PanMain.Height = RadOlder.Bottom + LabTopAge.Top
        End If

        Dim r As Rectangle
        Dim Yth, Mth, Dth As Integer
        Dim IsOK As Boolean

        r = Me.RectangleToScreen(Me.ClientRectangle)

        ' Title bar height is the gap between the client area's screen top and the form's top, so
        ' the form height can include it.
        Dim titleHeight As Int32 = r.Top - Me.Top

        PanButtons.Top = PanMain.Bottom + PanMain.Top
        Me.Height = PanButtons.Bottom + PanMain.Top + titleHeight

        ReturnAgeParts(Datestring, Yth, Mth, Dth, IsOK, False)
        If IsOK = True Then
            txtyears.Text = Yth.ToString.Trim
            ' A zero month shows blank unless zero months are allowed, so "0m" only round-trips
            ' when AllowZeroMonth is set.
            txtmonths.Text = IIf(Mth = 0 And Not AllowZeroMonth, "", Mth.ToString.Trim)
            txtdays.Text = IIf(Dth = 0, "", Dth.ToString.Trim)
            If AllowRange = True Then
                If Datestring.StartsWith(">") Then
                    RadOlder.Checked = True
                ElseIf Datestring.StartsWith("<") Then
                    RadYounger.Checked = True
                End If
            End If
        End If

        _ParentForm = ParentForm
        Return MyBase.ShowDialog()

    End Function
    Private Sub txtboxes_KeyPress(sender As Object, e As Windows.Forms.KeyPressEventArgs) Handles txtdays.KeyPress, txtmonths.KeyPress, txtyears.KeyPress
        ' Only digits and control keys such as backspace get through; pasted text is left to the
        ' Validating handler.
        If Char.IsNumber(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then e.Handled = True
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Cancelled = True
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        If RadOlder.Checked = True Then
            ReturnedAge = ">"
        ElseIf RadYounger.Checked = True Then
            ReturnedAge = "<"
        Else
            ReturnedAge = ""
        End If

        ' Example: Older checked, years 5, months empty, days 3 gives ">5y 3d " before trimming.
        If txtyears.Text <> "" AndAlso Val(txtyears.Text) <> 0 Then ReturnedAge &= Val(txtyears.Text).ToString.Trim & "y "
        ' And binds tighter than Or, so a zero month is added only when _AllowZeroMonth is set.
        If txtmonths.Text <> "" AndAlso (Val(txtmonths.Text) <> 0 Or Val(txtmonths.Text) = 0 And _AllowZeroMonth) Then ReturnedAge &= Val(txtmonths.Text).ToString.Trim & "m "
        If txtdays.Text <> "" AndAlso Val(txtdays.Text) <> 0 Then ReturnedAge &= Val(txtdays.Text).ToString.Trim & "d "

        ReturnedAge = ReturnedAge.Trim
        ' A years-only age loses its unit, for example "7y " becomes "7". ">7y" becomes ">7".
        If ReturnedAge.EndsWith("y") Then ReturnedAge = ReturnedAge.TrimEnd(New Char() {"y"c})

        Cancelled = False
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub txtboxes_Validating(sender As Object, e As CancelEventArgs) Handles txtdays.Validating, txtmonths.Validating, txtyears.Validating

        Dim tb As TextBox = DirectCast(sender, TextBox)
        If tb.Text.Length > 0 Then

            If Not IsNumeric(tb.Text) Then
                tb.Text = ""
                ' Cancelling keeps focus in the cleared box.
                e.Cancel = True
                Exit Sub
            End If

        End If

    End Sub

    Private Sub frmAgePicker_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' _ParentForm was assigned in ShowDialog before the base dialog opened, so it is set here.
        MoveFormToCentre(Me, _ParentForm)
        MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub

End Class
