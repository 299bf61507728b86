Public Class frmTableChoice

    'Public properties
    Public ChosenRows As Integer = 0
    ''' <summary>
    ''' ChosenRows and ChosenColumns are set only on OK and otherwise stay 0.
    ''' </summary>
    Public ChosenColumns As Integer = 0
    ''' <summary>
    ''' Starts True so that closing by any route other than OK leaves it True.
    ''' </summary>
    Public Cancelled As Boolean = True

    Public Overloads Function ShowDialog(ByVal DialogTitle As String, ByVal ShowRows As Boolean, ByVal ShowCols As Boolean) As DialogResult

        'First get caption right
        Me.Text = DialogTitle

        'Change visibility if necessary and adjust positions accordingly
        If ShowCols = False Then
            ' Centre the lone row pair in the panel, e.g. CInt(66 / 2 - 13 / 2) = CInt(26.5) = 26,
            ' since CInt rounds halves to even.
            Labrows.Top = CInt(PanMain.Height / 2 - Labrows.Height / 2)
            numrows.Top = Labrows.Top
            numcols.Visible = False
            Labcols.Visible = False
        Else
            ' ShowRows is only honoured when ShowCols is True; if both are False, the rows are
            ' still shown.
            If ShowRows = False Then
                Labcols.Top = CInt(PanMain.Height / 2 - Labcols.Height / 2)
                numcols.Top = Labcols.Top
                numrows.Visible = False
                Labrows.Visible = False
            End If
        End If

        'Now show the dialog
        Return MyBase.ShowDialog()

    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' If either value had to be clamped, the dialog stays open showing the corrected value and
    ''' nothing is recorded.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        'Client code needs to know user did not cancel
        'So create local variable and assume success
        Dim Success As Boolean = True

        'Change numcols if out of bounds (and set flag so user is warned)
        If numcols.Value < 1 Then
            numcols.Value = 1
            Success = False
        Else
            If numcols.Value > 63 Then
                numcols.Value = 63
                Success = False
            End If
        End If

        'Same with numrows
        If numrows.Value < 1 Then
            numrows.Value = 1
            Success = False
        Else
            If numrows.Value > 1000 Then
                numrows.Value = 1000
                Success = False
            End If
        End If

        'Now if operation was succesful
        If Success = True Then

            'Set properties accordingly
            Cancelled = False
            ChosenColumns = CInt(numcols.Value)
            ChosenRows = CInt(numrows.Value)

            'Dialog result is 'OK'
            Me.DialogResult = DialogResult.OK

            'Close
            Me.Close()

        End If

    End Sub

    Private Sub frmTableChoice_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Set caption etc
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        Me.BackColor = ColourSchemeCurrent.ColourForm
        Me.PanMain.BackColor = ColourSchemeCurrent.ColourPanel
        Me.PanButtons.BackColor = ColourSchemeCurrent.ColourPanel

        'Set non-standard font
        SetFormFont(Me, ASFont, False)

        'Set AncestralSources Icon
        SetIcon(Me)

    End Sub

    Private Sub frmTableChoice_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Centring runs on Shown, after Load has applied the font and icon.
        MoveFormToCentre(Me, Me.Owner)
    End Sub

End Class
