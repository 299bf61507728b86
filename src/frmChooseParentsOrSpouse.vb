''' <summary>
''' Used by the death and burial entries: the chosen person is set as the individual, and the
''' father, mother and spouse boxes are filled with the people picked here from the person's
''' families.
''' </summary>
Public Class frmChooseParentsOrSpouse
    ''' <summary>
    ''' Stays -1 until the ShowDialog overload sets it, and Load reads it.
    ''' </summary>
    Private CurrentInd As Long = -1
    Private OptCustomID As Boolean = Opt.GetBooleanValue("Custom ID", "00")

    Public Overloads Function ShowDialog(ByVal ID As Long) As DialogResult
        CurrentInd = ID
        Return MyBase.ShowDialog()
    End Function

    Private Sub frmChooseParentsOrSpouse_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        ' Appended to the designer text, which ends in a space.
        LabTitle.Text &= GL.NameForenamesSurnameID(CurrentInd, OptCustomID, "")
        DisplayFamilies()
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    ''' <summary>
    ''' Each box lists "None" and then the candidates. The parents of the first family are
    ''' preselected, and so is the spouse of the last family, the latest marriage.
    ''' </summary>
    Private Sub DisplayFamilies()
        Dim NoneItem As New strucListbox("<None>", -1)
        cmbFather.Items.Add(NoneItem) : cmbMother.Items.Add(NoneItem) : cmbSpouse.Items.Add(NoneItem)
        cmbFather.SelectedIndex = 0 : cmbMother.SelectedIndex = 0 : cmbSpouse.SelectedIndex = 0

        For Each Parent As clsGEDCOMTree.IndividualIDAndFamilyIDStruc In GL.GetIndividualsParents(CurrentInd)
            ' Families without a known parent give an entry with ID -1, which is not offered.
            If Parent.IndividualID <> -1 Then
                Dim ParentCombo As ComboBox = cmbFather
                If Parent.IndividualType = clsGEDCOMTree.enumFamilyIndividualType.fiWife Then ParentCombo = cmbMother
                ParentCombo.Items.Add(New strucListbox(GL.NameForenamesSurnameID(Parent.IndividualID, OptCustomID), Parent.IndividualID))
                If ParentCombo.SelectedIndex = 0 Then ParentCombo.SelectedIndex = ParentCombo.Items.Count - 1
            End If
        Next

        For Each Spouse As clsGEDCOMTree.IndividualIDAndFamilyIDStruc In GL.GetIndividualsSpouses(CurrentInd)
            If Spouse.IndividualID <> -1 Then
                cmbSpouse.Items.Add(New strucListbox(GL.NameForenamesSurnameID(Spouse.IndividualID, OptCustomID), Spouse.IndividualID))
                cmbSpouse.SelectedIndex = cmbSpouse.Items.Count - 1
            End If
        Next
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        frmMain.ConIndividualNameID.IndividualID = CurrentInd
        SetNameBox(frmMain.ConFatherNameID, cmbFather)
        SetNameBox(frmMain.ConMotherNameID, cmbMother)
        SetNameBox(frmMain.ConSpouseNameID, cmbSpouse)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' "None" empties the box, so a person from an earlier choice does not stay.
    ''' </summary>
    Private Sub SetNameBox(ByVal ConNameID As ASIndividualNameID, ByVal Combo As ComboBox)
        Dim Chosen As strucListbox = CType(Combo.SelectedItem, strucListbox)
        If Chosen.Value = -1 Then
            If ConNameID.IndividualID <> -1 Then ConNameID.Clear()
        Else
            ConNameID.IndividualID = Chosen.Value
        End If
    End Sub

    Private Sub frmChooseParentsOrSpouse_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MoveFormToCentre(Me, frmMain)
    End Sub
End Class
