Public Class ASRoleNote
    Private _IndividualID As Long = -1

    Public ReadOnly Property HasBeenEdited As Boolean
        Get
            Return True
        End Get
    End Property


    Public Sub Clear()
        cmbRole.Text = ""
        txtNote.Text = ""
    End Sub

    Private Sub ASRoleNote_Load(sender As Object, e As EventArgs) Handles Me.Load
        ASRoleNote_Resize(Nothing, Nothing)
    End Sub

    Private Sub ASRoleNote_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        ' This leaves a 10-pixel right margin. For example, a 300-wide control with the combo at
        ' Left 80 gives both boxes a width of 210.
        cmbRole.Width = Me.Width - (cmbRole.Left + 10)
        txtNote.Width = cmbRole.Width
    End Sub

    Private Sub txtCause_TextChanged(sender As Object, e As EventArgs)
        My.Forms.frmMain.AutoUpdateAutoText()
    End Sub


    Private Sub txtNote_TextChanged(sender As Object, e As EventArgs) Handles txtNote.TextChanged
        My.Forms.frmMain.AutoUpdateAutoText()
    End Sub
End Class
