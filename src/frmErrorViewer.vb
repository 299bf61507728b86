' Shows an error message in a modal dialog whose prompt depends on debug mode, and lets the user
' copy the text, close the dialog, or end the whole program. The form size is restored when the
' dialog is shown and saved when it closes.
Imports AncestralSources
Public Class frmErrorViewer

    Private Sub frmErrorViewer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Opt.SaveFormSize(Me, False, True)

    End Sub


    ''' <summary>
    ''' Fills the text and prompt before calling the base ShowDialog, so both are already set when
    ''' Load and Shown run.
    ''' </summary>
    Public Overloads Function ShowDialog(ErrorMessage As String, Optional DebugMode As Boolean = False) As DialogResult

        txtErrorText.Text = ErrorMessage

        If DebugMode Then
            lblTopMessage.Text = "If directed to do so by the AS Developer, copy the details below and send to support@helpdesk.example"
        Else
            lblTopMessage.Text = "An error occurred. Please copy the error details below and send to support@helpdesk.example"
        End If

        Return MyBase.ShowDialog
    End Function


    Private Sub frmErrorViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetColours()

        SetIcon(Me)

        SetFormFont(Me, ASFont, False)

    End Sub

    Private Sub SetColours()

        BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        Me.Close()

    End Sub

    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click

        ' Clipboard.SetText throws if the text is empty, so an empty error message makes this
        ' button raise an exception.
        Clipboard.SetText(txtErrorText.Text)

    End Sub

    ''' <summary>
    ''' End halts the program at once, so FormClosed does not run and the form size is not saved.
    ''' </summary>
    Private Sub cmdExitAS_Click(sender As Object, e As EventArgs) Handles cmdExitAS.Click

        End

    End Sub

    Private Sub frmErrorViewer_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Opt.LoadFormSize(Me, False)

        MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub

End Class
