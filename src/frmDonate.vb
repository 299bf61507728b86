''' <summary>
''' Asks for support of the program. Nothing is paid here: the link opens the donation page in
''' the browser. After a number of saves the dialog is shown with the save count.
''' </summary>
Public Class frmDonate
    Private Const DonateURL As String = "https://donate.example/ancestral-sources"

    ''' <summary>
    ''' Shown automatically after SaveCount saves; the count is added to the message.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal SaveCount As Integer) As DialogResult
        LabSaves.Text = "You have now saved " & SaveCount.ToString & " entries with Ancestral Sources."
        LabSaves.Visible = True
        Return MyBase.ShowDialog()
    End Function

    Private Sub frmDonate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub lnkDonate_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkDonate.LinkClicked
        Try
            OpenAddress(DonateURL)
        Catch
            ' Any failure to start the browser is shown as a message instead of being thrown.
            ASMessageBox("An error occurred when trying to access the url: " & vbNewLine & DonateURL, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmDonate_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MoveFormToCentre(Me, frmMain)
        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub
End Class
