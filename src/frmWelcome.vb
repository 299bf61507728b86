''' <summary>
''' Shows a startup welcome window with the application version, a setting for whether it appears at
''' startup, and links to help topics and a forum page. Load appends the version and applies the
''' current colour scheme and font. Shown then centres the window on the screen that holds frmMain.
''' Clicking the close link or most of the window's content closes it.
''' </summary>
Public Class frmWelcome

    Private Sub lnkClose_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCloseTitleFont.LinkClicked

        Me.Close()

    End Sub


    Private Sub frmWelcome_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim AppVersion As String

        AppVersion = GetApplicationProductVersion()

        ' Appends the version to the label's designer text rather than replacing it.
        LabVersionTitleFont.Text = LabVersionTitleFont.Text & " " & AppVersion

        Me.BackColor = ColourSchemeCurrent.ColourForm
        SetFormFont(Me, ASFont, False)

        SetControlLocationRightAligned(chkAlwaysShowTitleFont, 20)

    End Sub

    Private Sub chkAlwaysShow_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysShowTitleFont.CheckedChanged
        ' Saves the setting on every toggle, so the choice persists without any further save step.
        Opt.SetBooleanValue("Show Startup", chkAlwaysShowTitleFont.Checked, "00", True, True)
    End Sub

    Private Sub lnkGettingStarted_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkGettingStartedTitleFont.LinkClicked

        ShowHelp("10", HelpNavigator.Topic, True)

    End Sub

    Private Sub lnkWhatsNew_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWhatsNewTitleFont.LinkClicked

        ShowHelp("2", HelpNavigator.Topic, True)

    End Sub

    Private Sub lnkForum_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkForumTitleFont.LinkClicked

        OpenAddress("http://www.fhug.org.uk/forum/viewforum.php?f=34")

    End Sub

    ''' <summary>
    ''' One handler serves the panel, picture and labels, so a click on any of them dismisses the
    ''' window.
    ''' </summary>
    Private Sub Panel1_Click(sender As Object, e As EventArgs) Handles Panel1.Click,
                                                                       PictureBox1.Click,
                                                                       Label1.Click,
                                                                       Label4.Click,
                                                                       lblWelcomeTitleFont.Click,
                                                                       lblInfoTitleFont.Click

        Me.Close()

    End Sub

    Private Sub frmWelcome_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Centres within the working area, e.g. a working area at Left 0 with Width 1920 and a
        ' form 600 wide gives Left = 0 + (1920 - 600) / 2 = 660.
        Me.Left = CInt(Screen.FromControl(frmMain).WorkingArea.Left + (Screen.FromControl(frmMain).WorkingArea.Width - Me.Width) / 2)
        Me.Top = CInt(Screen.FromControl(frmMain).WorkingArea.Top + (Screen.FromControl(frmMain).WorkingArea.Height - Me.Height) / 2)

        MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub

End Class
