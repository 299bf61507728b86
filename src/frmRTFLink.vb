' A modal dialog shows a link's address read-only and lets the user edit its display text. Callers
' use the two-argument ShowDialog, then read the trimmed TextString once the dialog returns OK.
' The OK button will not close the dialog while the trimmed text is empty.
Option Strict On
Option Explicit On

Public Class frmRTFLink
    Inherits System.Windows.Forms.Form

    Private Sub frmRTFLink_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
    End Sub

    Public ReadOnly Property TextString() As String
        Get
            Return TxtDisplayName.Text.Trim
        End Get
    End Property

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        panMain.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    ''' <summary>
    ''' Shadows hides the base ShowDialog, so the label and text box are filled before the modal
    ''' loop starts.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal URLString As String, ByVal TextString As String) As DialogResult
        lblLink.Text = URLString
        TxtDisplayName.Text = TextString
        Return MyBase.ShowDialog()
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Whitespace-only input is rejected too: "  " trims to length 0, matching what TextString
        ' would return.
        If TxtDisplayName.Text.Trim.Length = 0 Then
            ASMessageBox("You must enter a display name before saving", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Return
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Callers should discard TextString on a Cancel result.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmRTFLink_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The caret is put after any existing text on every activation, not only the first.
        TxtDisplayName.SelectionStart = TxtDisplayName.Text.Length
        TxtDisplayName.Focus()
    End Sub

    Private Sub TxtDisplayName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDisplayName.TextChanged
    End Sub

    Private Sub frmRTFLink_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, MyBase.Owner)
        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub
End Class
