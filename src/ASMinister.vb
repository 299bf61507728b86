''' <summary>
''' Labelled text box that keeps both its label and box vertically centred. Each edit refreshes the
''' main form's auto text. On the reference tab, for entry types other than "01" and "10", each edit
''' also refreshes the current linked individual's description and note keywords.
''' </summary>
Public Class ASMinister
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Property LabelText
        Get
            Return LabMinister.Text
        End Get
        Set(value)
            LabMinister.Text = value
        End Set
    End Property
    Public ReadOnly Property HasBeenEdited As Boolean
        Get
            ' Any non-empty text counts as edited, including whitespace only.
            If txtMinister.Text = "" Then Return False Else Return True
        End Get
    End Property
    Public Sub Clear()
        txtMinister.Text = ""
    End Sub
    Private Sub ASMinister_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        SetControlSizeToRight(txtMinister, 2)
        ' Centring divides with "/", so the result is rounded back to an integer; e.g. height 25
        ' and box 20 give 2.5, stored as 2.
        txtMinister.Top = (Me.Height - txtMinister.Height) / 2
        LabMinister.Top = (Me.Height - LabMinister.Height) / 2
    End Sub
    Private Sub txtMinister_TextChanged(sender As Object, e As EventArgs) Handles txtMinister.TextChanged
        frmMain.AutoUpdateAutoText()
        ' With And, every condition is evaluated, but keywords update only when all three hold.
        If frmMain.TabMainDetails.SelectedTab Is frmMain.TabReference And CurrentEntryType <> "01" And CurrentEntryType <> "10" Then
            frmMain.ConLinkedIndividuals.UpdateDescriptionAndNoteKeywords(frmMain.ConLinkedIndividuals.CurrentInd, False)
        End If
    End Sub
End Class
