Public Class frmTableSizeDialog
    Private CellClearColour As Color = Color.White
    Private CellFillColour As Color = Color.Blue
    Private Currentx As Integer = 0
    Private Currenty As Integer = 0
    Private ParentControl As ASRichText
    Private OwnerForm As Form
    Private DesiredLocation As Point
    Private InLinkClicked As Boolean = False

    ''' <summary>
    ''' Stores the table target, the form to reactivate and the screen position (applied later in
    ''' Shown), then hooks hover and click handlers onto every Panel on the form and clears its
    ''' colour before showing.
    ''' </summary>
    Public Overloads Sub Show(ByVal Location As Point, ByRef Parent As ASRichText, ByRef ParentF As Form)

        DesiredLocation = Location
        ParentControl = Parent
        OwnerForm = ParentF

        For Each thisControl As Control In Me.Controls
            If TypeOf (thisControl) Is Panel Then
                AddHandler thisControl.MouseMove, AddressOf PanelTable_MouseMove
                AddHandler thisControl.MouseClick, AddressOf PanelTable_MouseClick
                thisControl.BackColor = CellClearColour
            End If
        Next

        MyBase.Show()

    End Sub

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim baseParams = MyBase.CreateParams
            ' Adds the Win32 drop-shadow class style to the popup window.
            baseParams.ClassStyle = baseParams.ClassStyle Or &H20000
            Return baseParams
        End Get
    End Property

    Private Sub PanelTable_MouseMove(sender As Object, e As MouseEventArgs)

        ' The last two characters of the panel name give a 1-based cell number. For example,
        ' Panel23 gives index 22, so index Mod 10 = 2 and the size is 8 columns by 3 rows. Panel01
        ' gives 10 x 1 and Panel10 gives 1 x 1, so column counts grow from the Panel10 side
        ' towards the Panel01 side.
        Dim index As Integer = CInt(Strings.Right(sender.name, 2)) - 1
        Currentx = 10 - (index Mod 10)
        Currenty = (index \ 10) + 1

        For Each thisControl As Control In Me.Controls
            If TypeOf (thisControl) Is Panel Then

                Dim thisIndex As Integer = CInt(Strings.Right(thisControl.Name, 2)) - 1
                Dim thisColour As Color = Me.CellClearColour

                ' A cell is filled when it lies on the same row or an earlier row than the hovered
                ' cell, and on the same column or one towards the Panel01 side. This fills the
                ' block between the corner nearest Panel10 and the pointer.
                If ((thisIndex Mod 10) >= (index Mod 10)) And ((thisIndex \ 10) <= (index \ 10)) Then
                    thisColour = Me.CellFillColour
                End If

                If thisControl.BackColor <> thisColour Then thisControl.BackColor = thisColour

            End If
        Next

        ' The label only changes when a size is active. Otherwise it keeps its current text, such
        ' as "Insert Table" after a reset.
        If Currentx > 0 And Currenty > 0 Then lblTable.Text = Currentx.ToString & " x " & Currenty.ToString & " Table"

    End Sub

    Private Sub frmTableSizeDialog_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus

        Me.Close()

    End Sub

    Private Sub PanelTable_MouseClick(sender As Object, e As MouseEventArgs)

        Dim index As Integer = CInt(Strings.Right(sender.name, 2)) - 1

        ' Recomputes the size from the clicked panel's name with the same mapping as the hover
        ' handler, instead of reading Currentx and Currenty.
        ParentControl.DrawTable(10 - (index Mod 10), (index \ 10) + 1, True, Nothing, Nothing)
        OwnerForm.Activate()
        Me.Close()

    End Sub

    Private Sub frmTableSizeDialog_Enter(sender As Object, e As EventArgs) Handles MyBase.Enter

        OwnerForm.Activate()
        Me.Close()

    End Sub

    Private Sub frmTableSizeDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        Me.BackColor = ColourSchemeCurrent.ColourForm
        SetFormFont(Me, ASFont, False)

    End Sub

    Private Sub frmTableSizeDialog_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseClick

        ' Clicks on the form background between cells insert the last hovered size. If the pointer
        ' has left the grid, the size is zero and the click does nothing.
        If Currentx > 0 And Currenty > 0 Then
            ParentControl.DrawTable(Currentx, Currenty, True, Nothing, Nothing)
            OwnerForm.Activate()
            Me.Close()
        End If


    End Sub

    Private Sub frmTableSizeDialog_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove

        ' Panel10 and Panel71 mark the top-left and bottom-right corners of the grid. Leaving
        ' those bounds with a size active resets the highlight and the label once. Currentx is set
        ' to zero, so later moves skip this block.
        If ((e.X < Panel10.Left) Or (e.Y < Panel10.Top) Or (e.X > Panel71.Right) Or (e.Y > Panel71.Bottom)) And Currentx > 0 And Currenty > 0 Then
            Currentx = 0
            Currenty = 0

            For Each thisControl As Control In Me.Controls
                If TypeOf (thisControl) Is Panel Then
                    If thisControl.BackColor <> CellClearColour Then thisControl.BackColor = CellClearColour
                End If
            Next
            lblTable.Text = "Insert Table"
        End If


    End Sub

    Private Sub lnkTableSize_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkTableSize.LinkClicked

        ' Keeps the Deactivate handler from closing this form while the modal size chooser takes
        ' focus.
        InLinkClicked = True
        Dim NewTableChoice As New frmTableChoice
        NewTableChoice.Owner = Me
        NewTableChoice.ShowDialog("Table Size", True, True)

        If NewTableChoice.Cancelled = False Then
            ParentControl.DrawTable(NewTableChoice.ChosenColumns, NewTableChoice.ChosenRows, True, Nothing, Nothing)
        End If

        NewTableChoice.Dispose()

        OwnerForm.Activate()
        Me.Close()

    End Sub

    Private Sub frmTableSizeDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Adds a right margin equal to Panel10's left offset, so the grid sits centred
        ' horizontally.
        Me.Width = Panel01.Left + Panel01.Width + Panel10.Left
        Me.Height = lnkTableSize.Top + lnkTableSize.Height + 10
        Me.Location = DesiredLocation
        Me.ResumeLayout()
        Me.BringToFront()
        Me.Activate()

    End Sub

    Private Sub frmTableSizeDialog_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
        ' Outside the link path, losing activation dismisses the popup and hands focus back to the
        ' owner form.
        If InLinkClicked = False Then
            Me.Close()
            OwnerForm.Activate()
            OwnerForm.BringToFront()
        End If
    End Sub
End Class
