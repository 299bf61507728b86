Option Strict On
Option Explicit On

''' <summary>
''' Edits a web link's address and optional display text. When there is no separate display text,
''' the case of the address's first letter is flipped so the caller can tell the two apart.
''' </summary>
Public Class frmRTFWebLink
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes every control visible and records it, then hides them again, before the colours, font
    ''' and icon are applied.
    ''' </summary>
    Private Sub frmRTFWebLink_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
    End Sub

    Public ReadOnly Property URLString() As String
        Get
            Dim ExtendedString As String = txtURL.Text.Trim
            If ExtendedString.Length >= 2 Then
                If TxtDisplayName.Text.Trim = "" Or TxtDisplayName.Text.Trim = ExtendedString Then
                    If ExtendedString.Substring(0, 1).ToUpper <> ExtendedString.Substring(0, 1) Then
                        Return ExtendedString.Substring(0, 1).ToUpper & ExtendedString.Substring(1)
                    Else
                        Return ExtendedString.Substring(0, 1).ToLower & ExtendedString.Substring(1)
                    End If
                Else
                    Return ExtendedString
                End If
            Else
                Return ExtendedString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the trimmed address, so a link with no display text yields a pair that differs
    ''' only in its first letter.
    ''' </summary>
    Public ReadOnly Property TextString() As String
        Get
            'If the display name text is empty, then tet would be nothing but link text,
            'if it has something, it would be display text
            If TxtDisplayName.Text.Trim = "" Then
                Return txtURL.Text.Trim
            Else
                Return TxtDisplayName.Text.Trim
            End If
        End Get
    End Property

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        panMain.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    Public Shadows Function ShowDialog(ByVal URLString As String, ByVal TextString As String) As DialogResult
        If URLString.ToLower = TextString.ToLower And URLString.Length > 3 AndAlso (URLString.Substring(0, 1) <> TextString.Substring(0, 1) And URLString.Substring(1) = TextString.Substring(1)) Then
            URLString = TextString
            TextString = ""
        End If

        txtURL.Text = URLString
        TxtDisplayName.Text = TextString

        Return MyBase.ShowDialog()
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Keeps the dialog open until the trimmed address is longer than three characters.
        If txtURL.Text.Trim.Length <= 3 Then
            ASMessageBox("You must enter a URL first", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Return
        End If

        ' Setting DialogResult makes the ShowDialog call return OK to the caller.
        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel is returned, so the caller should ignore URLString and TextString.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmRTFWebLink_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Each time the form is activated, the caret goes to the end of the display text, so
        ' typing adds to it.
        TxtDisplayName.SelectionStart = TxtDisplayName.Text.Length
        TxtDisplayName.Focus()
    End Sub

    Private Sub cmdChoose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChoose.Click
        ' Only trimmed addresses longer than five characters are opened. Any exception from
        ' OpenAddress is caught and dropped, so the dialog stays open.
        If txtURL.Text.Trim.Length > 5 Then
            Try
                OpenAddress(txtURL.Text.Trim)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub TxtDisplayName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDisplayName.TextChanged

    End Sub
    Private Sub frmRTFWebLink_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Centring runs once the form is shown, using the Owner that was passed to the dialog.
        MoveFormToCentre(Me, MyBase.Owner)
        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub

End Class
