''' <summary>
''' Lets the user pick one census entry from CensusSettings.items in a dropdown and, on OK, stores
''' it in SourceEditInformation.CensusInfo before closing with DialogResult.OK. A caller that uses
''' the ShowDialog(CensusDate) overload sets OriginalDate before Load runs, so DisplayCensusList can
''' preselect the entry whose date matches regardless of case. OK stays disabled until the dropdown
''' has a selection, and Cancel closes without changing the stored value.
''' </summary>
Public Class frmCensusPicker
    ''' <summary>
    ''' Empty means nothing is preselected; only the ShowDialog overload fills it.
    ''' </summary>
    Private OriginalDate As String = ""

    Private Sub frmCensusPicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetColours()
        SetFormFont(Me, ASFont)
        SetIcon(Me)

        cmdOK.Enabled = False

        DisplayCensusList()
    End Sub

    Public Overloads Function ShowDialog(CensusDate As String) As System.Windows.Forms.DialogResult

        OriginalDate = CensusDate

        Return Me.ShowDialog()

    End Function

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub DisplayCensusList()
        Dim SelectedItem As clsCensus = Nothing

        ddlCensus.Items.Clear()

        For Each CensusItem As clsCensus In CensusSettings.items

            ddlCensus.Items.Add(CensusItem)

            ' If several entries share the same date, the last one in the list wins.
            If OriginalDate <> "" AndAlso CensusItem.CensusDate.ToLower = OriginalDate.ToLower Then

                SelectedItem = CensusItem

            End If
        Next

        If SelectedItem IsNot Nothing Then

            ' Changing the selection raises SelectedIndexChanged, which enables OK for the
            ' preselected entry.
            ddlCensus.SelectedItem = SelectedItem

        End If

    End Sub

    Private Sub ddlCensus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlCensus.SelectedIndexChanged

        ' Once enabled, OK is never disabled again by this handler.
        If ddlCensus.SelectedItem IsNot Nothing Then cmdOK.Enabled = True

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' OK can only be enabled after an item is selected, so the cast receives the chosen
        ' clsCensus.
        SourceEditInformation.CensusInfo = DirectCast(ddlCensus.SelectedItem, clsCensus)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmCensusPicker_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MoveFormToCentre(Me, frmMain)
        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub
End Class
