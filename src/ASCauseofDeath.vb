Public Class ASCauseofDeath
    Private _IndividualID As Long = -1

    ''' <summary>
    ''' Indicator if control has been edited, ie any of the components has a value
    ''' </summary>
    ''' <returns>True or False (Boolean)</returns>
    Public ReadOnly Property HasBeenEdited() As Boolean
        Get
            ' Returns False only when both boxes are empty; text in either one counts as edited.
            If txtCause.Text = "" And txtCertified.Text = "" Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Routine to clear the contents of the control
    ''' </summary>
    Public Sub Clear()
        txtCause.Text = ""
        txtCertified.Text = ""
    End Sub

    ''' <summary>
    ''' Procedure run when the control is loaded. It moves and sizes the various controls
    ''' </summary>
    Private Sub ASCauseofDeath_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ASCauseofDeath_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Procedure run if the control is resized. It changes the width of the text boxes to suit
    ''' </summary>
    Private Sub ASCauseofDeath_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize, MyBase.FontChanged
        ' Leaves a 10 pixel right margin; at the designer size, 219 - (53 + 10) gives 156. Both
        ' boxes share a left of 53, so copying the width keeps their right edges aligned.
        txtCause.Width = Me.Width - (txtCause.Left + 10)
        txtCertified.Width = txtCause.Width
    End Sub

    Private Sub txtCause_TextChanged(sender As Object, e As EventArgs) Handles txtCause.TextChanged
        'Indicate the autotext may need updating
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub txtCertified_TextChanged(sender As Object, e As EventArgs) Handles txtCertified.TextChanged
        'Indicate the autotext may need updating
        frmMain.AutoUpdateAutoText()
    End Sub
End Class
