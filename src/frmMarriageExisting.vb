Public Class frmMarriageExisting


    Public Cancelled As Boolean = False
    Private _FamilyID As Long = -1
    Public ReadOnly Property UpdateDate As Boolean
        Get
            If Me.radReplaceAll.Checked = True Or Me.RadReplaceDate.Checked = True Then
                Return True 'existing fact can be replaced
            Else
                Return False 'don't replace existing fact
            End If
        End Get
    End Property
    Public ReadOnly Property UpdatePlaceAddress As Boolean
        Get
            If Me.radReplaceAll.Checked = True Or Me.RadReplacePlace.Checked = True Then
                Return True 'existing place/address can be replaced
            Else
                Return False 'don't replace existing place/address
            End If
        End Get
    End Property
    Public ReadOnly Property UpdateCitation As Boolean
        Get
            ' Any update option always adds a citation; the checkbox only counts when nothing is
            ' replaced, since it is enabled only for that choice.
            If Me.radReplaceAll.Checked = True Or Me.RadReplaceDate.Checked = True Or Me.RadReplacePlace.Checked = True Or (Me.RadNoReplace.Checked = True And Me.chkCitation.Checked = True) Then
                Return True 'add citation for marriage fact
            Else
                Return False 'don't add citation for marriage fact
            End If
        End Get
    End Property

    ''' <summary>
    ''' The family ID must be saved before DisplayMarriageDetails runs; calling the base ShowDialog
    ''' directly skips all this setup and leaves it at -1.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal SelectedFamilyID As Long) As System.Windows.Forms.DialogResult

        SetAllControlsVisibleAndRecord(Me)
        Call SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)

        'Save the selected family
        _FamilyID = SelectedFamilyID

        'Display marriage details
        DisplayMarriageDetails()

        'Display the form
        Return MyBase.ShowDialog()
    End Function
    Private Sub SetColours()
        'Sets colours for form based on colour scheme stored

        'Set the colours for this form
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
        PanExistingDetails.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanNewDetails.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanOptions.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanButtons.BackColor = ColourSchemeCurrent.ColourForm
    End Sub
    
    Private Sub DisplayMarriageDetails()
        'Display details of existing marriage (if any)
        Dim FamilyNode As clsGEDCOMNode
        Dim ExistingFact As clsGEDCOMTree.Factstruc
        Dim PlaceFound As Boolean
        
        'get existing marriage details
        FamilyNode = GL.GetMarriageNode(_FamilyID)
        ExistingFact = GL.GetMarriageFactFromNode(FamilyNode)

        'display existing marriage details in top panel
        If ExistingFact.FactDate <> "" Then LabExistingDate.Text = ReturnDateDescriptionFromGEDCOMDate(ExistingFact.FactDate)
        If ExistingFact.Place <> "" Then LabExistingPlace.Text = ExistingFact.Place
        If ExistingFact.Address <> "" Then LabExistingAddress.Text = ExistingFact.Address


        'display new details in bottom panel
        If frmMain.conMarriageDate.DateGedcomValue <> "" Then
            labNewDate.Text = ReturnDateDescriptionFromGEDCOMDate(frmMain.conMarriageDate.DateGedcomValue)
        Else
            'no date for new fact so hide options to update date
            radReplaceAll.Visible = False
            Me.RadReplaceDate.Visible = False
        End If

        'hide replace date options if new date is same as existing date
        If frmMain.conMarriageDate.DateGedcomValue = ExistingFact.FactDate Then
            radReplaceAll.Visible = False
            Me.RadReplaceDate.Visible = False
        End If

        PlaceFound = False
        ' A new place or a new address on its own is enough to offer the place/address update.
        If frmMain.conMarriagePlace.ConPlaceAddress.TxtPlace.Text <> "" Then
            LabNewPlace.Text = frmMain.conMarriagePlace.ConPlaceAddress.TxtPlace.Text
            PlaceFound = True
        End If
        If frmMain.conMarriagePlace.ConPlaceAddress.CombAddresses.Text <> "" Then
            labNewAddress.Text = frmMain.conMarriagePlace.ConPlaceAddress.CombAddresses.Text
            PlaceFound = True
        End If

        'hide replace place options if new place is same as existing place
        If PlaceFound = True Then
            ' Both place and address must match exactly to count as unchanged, e.g. the same place
            ' with a different address still offers the update.
            If ExistingFact.Place = frmMain.conMarriagePlace.ConPlaceAddress.TxtPlace.Text And ExistingFact.Address = frmMain.conMarriagePlace.ConPlaceAddress.CombAddresses.Text Then
                PlaceFound = False
            End If
        End If

        'no place for new fact so hide options to update place
        If PlaceFound = False Then
            ' Replace-all needs both a usable new date and a usable new place, so missing or
            ' unchanged either one hides it.
            radReplaceAll.Visible = False
            Me.RadReplacePlace.Visible = False
        End If


        ' Always start on the one option that is never hidden, so a hidden radio button can never
        ' be left selected.
        RadNoReplace.Checked = True
        chkCitation.Checked = True
    End Sub
    
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        'User has selected options - save their choice and close form
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    
    Private Sub frmMarriageExisting_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles PanOptions.Paint

    End Sub

    ''' <summary>
    ''' Citation choice is only editable when no fact is being replaced.
    ''' </summary>
    Private Sub RadNoReplace_CheckedChanged(sender As Object, e As EventArgs) Handles RadNoReplace.CheckedChanged
        If RadNoReplace.Checked = True Then
            chkCitation.Enabled = True
        Else
            chkCitation.Enabled = False
        End If
    End Sub

    Private Sub frmMarriageExisting_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        'Center the form relative to the main form
        MoveFormToCentre(Me, Owner)

        'Move mouse over 'set as default' button if required
        MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub

End Class
