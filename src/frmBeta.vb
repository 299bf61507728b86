''' <summary>
''' Lets the user switch one beta feature on or off, stored as the boolean option
''' "BetaWillProbateSourceSupport". On load it applies the current colour scheme, font and icon,
''' then sets the checkbox from the stored value. When shown, it is centred over its owner. OK
''' compares the checkbox with the stored value and, only when they differ, warns that a restart is
''' needed and saves the new value before closing.
''' </summary>
Public Class frmBeta

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim booReset As Boolean = False

        ' Only a mismatch with the stored value sets the flag, so pressing OK without a change
        ' shows no message and writes nothing.
        If Opt.GetBooleanValue("BetaWillProbateSourceSupport", "00") <> chkFeature1.Checked Then
            booReset = True
        End If

        If booReset Then
            ASMessageBox("You have changed the beta features. You will need to restart Ancestral Sources for the changes to fully take effect.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Opt.SetBooleanValue("BetaWillProbateSourceSupport", chkFeature1.Checked, "00", True, True)
        End If

        Me.Close()

    End Sub

    Private Sub SetColours()
        ' Purpose : Sets the colours for this form

        Me.BackColor = ColourSchemeCurrent.ColourForm

    End Sub

    Private Sub frmUpdates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Purpose : Tidyup on entry

        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        DisplayCurrentOptions()
    End Sub

    Friend Overloads Function ShowDialog(ByRef Version As String, ByVal Info As String, ByVal Download As String) As System.Windows.Forms.DialogResult

        Return MyBase.ShowDialog()

    End Function

    Private Sub DisplayCurrentOptions()
        chkFeature1.Checked = Opt.GetBooleanValue("BetaWillProbateSourceSupport", "00")
    End Sub

    Private Sub frmBeta_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, Me.Owner)
        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub

    Private Sub lnkInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkInfo.LinkClicked
        Try
            OpenAddress("https://www.fhug.org.uk/forum/viewforum.php?f=34")
        Catch
            ASMessageBox("An error occurred when trying to access the url: " & vbNewLine & _
                         "https://www.fhug.org.uk/forum/viewforum.php?f=34", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        End Try
    End Sub

End Class
