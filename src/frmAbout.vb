''' <summary>
''' Shows the program's icon, name and full version.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        ' Taken from Me.Icon after SetIcon has run, so the picture matches the icon just assigned
        ' to the form.
        PicIcon.Image = Me.Icon.ToBitmap
        LabProductTitleFont.Text = Application.ProductName
        LabVersion.Text = "Version " & Application.ProductVersion
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Centres on Me.Owner, the form passed when the dialog was shown, then moves the pointer
        ' over the default button when that is required.
        MoveFormToCentre(Me, Me.Owner)
        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub
End Class
