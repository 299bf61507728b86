''' <summary>
''' Tells the user that a newer version can be downloaded and offers links to its information and
''' download pages. ShowDialog fills the title and both link texts from the version string and
''' stores the two URLs before showing the form. The link handlers depend on those fields, so the
''' form must be opened through this ShowDialog. Each link opens its URL through OpenAddress, and
''' any exception is shown in a message box that includes the address.
''' </summary>
Public Class frmUpdates

    Private UpdateURL As String
    Private InfoURL As String

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Me.Close()

    End Sub

    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm

    End Sub

    Private Sub frmUpdates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call SetColours()
        Call SetFormFont(Me, ASFont, False)
        Call SetIcon(Me)

    End Sub

    ''' <summary>
    ''' Version is declared ByRef but is only read here.
    ''' </summary>
    Friend Shadows Function ShowDialog(ByRef Version As String, Info As String, Download As String) As DialogResult

        LabTitle.Text = "Ancestral Sources v" & Version & " is now available to download."
        lnkInfo.Text = "Information about Ancestral Sources v" & Version
        lnkDownload.Text = "Download Ancestral Sources v" & Version

        UpdateURL = Download
        InfoURL = Info

        'Finally load the form
        Return MyBase.ShowDialog()

    End Function

    Private Sub lnkInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkInfo.LinkClicked

        Try
            ' OpenAddress opens the URL in the default browser. A failure, including an empty URL,
            ' shows the address instead of throwing.
            OpenAddress(InfoURL)
        Catch
            ASMessageBox("An error occurred when trying to access the url: " & vbCrLf & InfoURL, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
        End Try

    End Sub

    Private Sub lnkDownload_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDownload.LinkClicked

        Try
            ' Works like the information link; if OpenAddress fails, the message shows the
            ' download URL instead.
            OpenAddress(UpdateURL)
        Catch
            ASMessageBox("An error occurred when trying to access the url: " & vbCrLf & UpdateURL, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
        End Try

    End Sub

    Private Sub frmUpdates_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' The form is centred on its Owner once it is visible, and the mouse is then moved to the
        ' default button if required.
        MoveFormToCentre(Me, Owner)

        MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub
End Class
