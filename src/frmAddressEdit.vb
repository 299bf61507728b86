''' <summary>
''' Edits an address one line per row. Lines are joined with NewLineChar, the separator used for
''' multi-line addresses, and the result is left in ReturnString.
''' </summary>
Public Class frmAddressEdit
    Public ReturnString As String = ""

    Public Overloads Function ShowDialog(ByVal ParentForm As Form, ByVal Address As String) As DialogResult
        txtAddress.Text = Address.Replace(NewLineChar, vbCrLf)
        Return MyBase.ShowDialog(ParentForm)
    End Function

    Private Sub frmAddressEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        txtAddress.SelectionStart = txtAddress.Text.Length
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    ''' <summary>
    ''' Lines are trimmed and empty lines dropped, so "1 High St", "", " Leeds " gives "1 High St"
    ''' and "Leeds".
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim AddressLines As New List(Of String)
        For Each AddressLine As String In txtAddress.Lines
            If AddressLine.Trim <> "" Then AddressLines.Add(AddressLine.Trim)
        Next
        ReturnString = String.Join(NewLineChar, AddressLines)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub frmAddressEdit_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MoveFormToCentre(Me, Me.Owner)
    End Sub
End Class
