''' <summary>
''' Modal chooser that returns one strucListbox item through public fields rather than only through
''' DialogResult. The ShowDialog overload adds the caller's items to lstFamilies and sets the
''' starting index before showing the form. OK, or a double-click on a selected row, copies the
''' selection to ReturnItem and sets ItemSelected. Cancel sets Cancelled, and No closes with both
''' flags still False, so callers can tell the three outcomes apart. Set YesNoCancelButtons and
''' Caption before showing the form.
''' </summary>
Public Class frmMainChooseFamily

    Public ReturnItem As strucListbox = Nothing
    Public ItemSelected As Boolean = False
    Public Cancelled As Boolean = False

    Public Property YesNoCancelButtons As Boolean
        Get
            ' The getter works out the mode from OK's label, so it always agrees with the last
            ' value set.
            Return cmdOK.Text = "&Yes"
        End Get
        Set(value As Boolean)
            If value Then
                ' Places OK 10 pixels to the left of No. For example, with No.Left = 200 and
                ' OK.Width = 75, OK.Left becomes 115.
                cmdOK.Left = cmdNo.Left - (cmdOK.Width + 10)
                cmdCancel.Left = cmdNo.Right + 10
                cmdOK.Text = "&Yes"
                cmdNo.Visible = True
                cmdNo.Enabled = True
            Else
                ' Only relabels OK and hides No; button positions are left unchanged.
                cmdOK.Text = "&OK"
                cmdNo.Visible = False
            End If
        End Set
    End Property

    Public Property Caption As String
        Get
            Caption = LabFamilyTopCaption.Text
        End Get
        Set(value As String)
            LabFamilyTopCaption.Text = value
        End Set
    End Property

    Public Overloads Function ShowDialog(ByRef FamilyList As List(Of strucListbox), Optional SelectedFamily As Integer = -1) As System.Windows.Forms.DialogResult

        For Each FamilyItem In FamilyList

            lstFamilies.Items.Add(FamilyItem)

        Next

        ' A value of -1 leaves the list with no selection. Any other valid index raises
        ' SelectedIndexChanged, which enables OK.
        lstFamilies.SelectedIndex = SelectedFamily

        Return Me.ShowDialog()

    End Function
    Private Sub frmMainChooseFamily_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        SetColours()
        SetFormFont(Me, ASFont)
        SetIcon(Me)
    End Sub
    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanFamily.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Reads the current selection at the moment OK is clicked, so a double-click returns the
        ' row that was double-clicked.
        ReturnItem = CType(lstFamilies.SelectedItem, strucListbox)
        ItemSelected = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.Close()
    End Sub

    Private Sub lstFamilies_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFamilies.DoubleClick
        ' Ignores a double-click when nothing is selected. OK is enabled first because
        ' PerformClick does nothing on a disabled button.
        If lstFamilies.SelectedIndex > -1 Then
            cmdOK.Enabled = True
            cmdOK.PerformClick()
        End If
    End Sub

    Private Sub lstFamilies_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFamilies.SelectedIndexChanged
        If lstFamilies.SelectedIndex > -1 Then
            cmdOK.Enabled = True
        Else
            cmdOK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Closes with ItemSelected and Cancelled both False, which callers read as "No".
    ''' </summary>
    Private Sub cmdNo_Click(sender As Object, e As EventArgs) Handles cmdNo.Click
        Me.Close()
    End Sub

    Private Sub frmMainChooseFamily_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MoveFormToCentre(Me, frmMain)
    End Sub
End Class
