''' <summary>
''' A user control for recording an informant, who is either an individual picked from the file
''' (conInformantName) or a typed name (txtInformantName), chosen by two radio buttons. It also
''' holds a description, a place and, for entry type "04" only, an information choice. CurrentInd
''' holds the picked individual's ID, with -1 meaning none. DescriptionManuallyEdited decides
''' whether UpdateInformantDescription may overwrite the description with the relationship to the
''' main form's individual. Almost every edit calls frmMain.AutoUpdateAutoText. Load runs Clear
''' before setting the name control's individual type.
''' </summary>
Public Class ASInformant
    ''' <summary>
    ''' Set only by Clear (-1) and DisplayIndividual, so it always mirrors the last individual
    ''' accepted through IndividualSelected.
    ''' </summary>
    Private CurrentInd As Long = -1
    ''' <summary>
    ''' True once the description text came from the user rather than from the relationship
    ''' auto-fill; while True, a new informant does not replace a non-empty description.
    ''' </summary>
    Private DescriptionManuallyEdited As Boolean = False
    Public Property InformantInFile() As Boolean
        Get
            If RadInFile.Checked = True Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Only RadInFile is changed here; assigning False unchecks it without explicitly
            ' checking radJustName.
            If value = True Then
                RadInFile.Checked = True
            Else
                RadInFile.Checked = False
            End If
        End Set
    End Property
    Public ReadOnly Property HasBeenEdited() As Boolean
        Get
            ' Counts as edited if an individual was picked, a name was typed, a description
            ' exists, or the place control reports edits.
            If CurrentInd <> -1 Or Me.txtInformantName.Text <> "" Then Return True
            If Me.cmbDescription.Text <> "" Then Return True
            If Me.conInformantPlace.HasBeenEdited Then Return True
            Return False
        End Get
    End Property
    Public Sub Clear()
        CurrentInd = -1
        Me.InformantInFile = True
        conInformantName.Clear(True)
        Me.cmbDescription.Text = ""
        Me.cmbDescription.SelectedIndex = -1
        Me.cmbInformation.Text = ""
        Me.cmbInformation.SelectedIndex = -1
        ' Reset after blanking the combos so the flag is False regardless of what their change
        ' events set.
        DescriptionManuallyEdited = False

        Me.conInformantPlace.Clear()
        Me.txtInformantName.Text = ""
        ' The information panel is shown only when the current entry type is "04".
        panInformation.Visible = (AncestralSourcesGlobals.CurrentEntryType = "04")

        ' The list is rebuilt from the "Death Informant Information" option list on every Clear,
        ' and left empty when Opt is Nothing.
        Me.cmbInformation.Items.Clear()
        If Not Opt Is Nothing Then
            Opt.ASListAddToControl("Death Informant Information", Me.cmbInformation, False)
        End If
    End Sub
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            ' Composited painting double-buffers child controls, reducing flicker while the resize
            ' handler moves them.
            cp.ExStyle = cp.ExStyle Or &H2000000 ' WS_EX_COMPOSITED
            Return cp
        End Get
    End Property
    Private Sub ASInformant_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Clear()
        conInformantName.IndividualType = EnumIndividualType.IndInformant
    End Sub
    Public Sub LoadColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        Me.PanMode.BackColor = ColourSchemeCurrent.ColourPanel
        Me.PanDescription.BackColor = ColourSchemeCurrent.ColourPanel
        Me.conInformantName.BackColor = ColourSchemeCurrent.ColourPanel
        Me.conInformantPlace.BackColor = ColourSchemeCurrent.ColourPanel
        Me.PanInformantName.BackColor = ColourSchemeCurrent.ColourPanel
        Me.panInformation.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Public Sub ASInformant_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize, MyBase.FontChanged
        Me.conInformantName.redraw()
        Me.conInformantPlace.Update()
        Me.labInformantDescription.Width = Me.cmbDescription.Width
        Me.labInformation.Width = Me.cmbInformation.Width

        Me.PanMode.Left = 3
        Me.PanMode.Top = 3

        Me.conInformantName.Top = 27
        Me.conInformantName.Left = 3 + Me.PanMode.Width + 3
        Me.conInformantName.Width = Me.Width - (Me.conInformantName.Left + 3)

        ' PanMode is stretched down to the bottom of the typed-name panel, using that panel's
        ' current position.
        Me.PanMode.Height = Me.PanInformantName.Top + Me.PanInformantName.Height - Me.PanMode.Top

        Me.PanDescription.Top = Me.PanMode.Top + Me.PanMode.Height + 3
        Me.PanDescription.Left = 3
        ' Description and information panels take a third of the width after three 3-pixel gaps;
        ' for example, Width 609 gives (609 - 9) / 3 = 200.
        Me.PanDescription.Width = CInt((Me.Width - 9) / 3)

        Me.cmbDescription.Width = Me.PanDescription.Width - (Me.cmbDescription.Left + 3)

        Me.panInformation.Top = Me.PanDescription.Top + Me.PanDescription.Height + 3
        Me.panInformation.Left = 3
        Me.panInformation.Width = CInt((Me.Width - 9) / 3)

        Me.cmbInformation.Width = Me.panInformation.Width - (Me.cmbInformation.Left + 3)

        Me.conInformantPlace.Top = Me.PanDescription.Top
        Me.conInformantPlace.Left = Me.PanDescription.Left + Me.PanDescription.Width + 3
        Me.conInformantPlace.Width = Me.Width - (Me.conInformantPlace.Left + 3)

        Me.PanInformantName.Left = conInformantName.Left
        Me.PanInformantName.Width = conInformantName.Width
        ' Bottom-aligns the typed-name panel with the picker, so the two alternatives occupy the
        ' same place when toggled.
        Me.PanInformantName.Top = Me.conInformantName.Bottom - Me.PanInformantName.Height

        Me.txtInformantName.Width = Me.PanInformantName.Width - (Me.txtInformantName.Left + 3)

        Me.conInformantPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)

    End Sub
    Private Sub RadInFileJustName_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radJustName.CheckedChanged, RadInFile.CheckedChanged
        ' Shows the picker or the typed-name panel depending on the mode, then refreshes the auto
        ' text only if either already holds a name.
        If Me.RadInFile.Checked = True Then
            Me.conInformantName.Visible = True
            Me.PanInformantName.Visible = False
        Else
            Me.conInformantName.Visible = False
            Me.PanInformantName.Visible = True
        End If
        If Me.txtInformantName.Text.Trim <> "" Or Me.conInformantName.IndividualID(True) <> -1 Then
            frmMain.AutoUpdateAutoText()
        End If
    End Sub
    Public Function IndividualSelected(ByVal IndividualID As Long) As Boolean
        Dim ClearConfirm As DialogResult = Windows.Forms.DialogResult.OK
        ' And binds tighter than Or, so the user is asked only when a different individual would
        ' replace an existing one, or when a typed name exists with no individual. With CurrentInd
        ' 5 and IndividualID 5 there is no prompt; with IndividualID 7 there is.
        If IndividualID <> CurrentInd And CurrentInd <> -1 Or (CurrentInd = -1 And Me.txtInformantName.Text <> "") Then
            ClearConfirm = ASMessageBox("Are you sure you want to change the informant to be " & GL.NameForenamesSurnameID(IndividualID, Opt.GetBooleanValue("Custom ID", "00"), "") & "?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing)
        End If
        If ClearConfirm = DialogResult.OK Then
            If Me.RadInFile.Checked = False Then
                ' PerformClick checks the radio through its click, so CheckedChanged runs and
                ' swaps the visible panels before the individual is displayed.
                Me.RadInFile.PerformClick()
            End If
            Me.DisplayIndividual(IndividualID)
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub DisplayIndividual(ByVal IndividualID As Long)
        CurrentInd = IndividualID
        conInformantName.IndividualID(True) = IndividualID
        UpdateInformantDescription()
    End Sub
    Private Sub UpdateInformantDescription()
        ' Auto-fills only when the main individual is set and the description is empty or was not
        ' typed by the user. Setting Text fires TextChanged, which marks the text as manual, so
        ' the flag is cleared again afterwards to keep auto-filled text replaceable.
        If (Me.cmbDescription.Text = "" Or DescriptionManuallyEdited = False) And frmMain.ConIndividualNameID.IndividualID(True) <> -1 Then
            Me.cmbDescription.Text = GL.FindRelationship(frmMain.ConIndividualNameID.IndividualID(True), CurrentInd)
            DescriptionManuallyEdited = False
        End If
    End Sub

    Private Sub cmbDescription_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbDescription.SelectedIndexChanged
        ' A SelectedIndex of -1 means the selection was cleared, which is not treated as a manual
        ' edit.
        If cmbDescription.SelectedIndex = -1 Then
            DescriptionManuallyEdited = False
        Else
            DescriptionManuallyEdited = True
        End If
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub cmbDescription_TextChanged(sender As System.Object, e As System.EventArgs) Handles cmbDescription.TextChanged
        ' Any non-empty text counts as manual here, including auto-filled text.
        If Me.cmbDescription.Text = "" Then DescriptionManuallyEdited = False Else DescriptionManuallyEdited = True
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub txtInformantName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtInformantName.TextChanged
        frmMain.AutoUpdateAutoText()
    End Sub

    ''' <summary>
    ''' After a reload, the informant's ID is re-validated. With an OriginalValue, the ID is
    ''' remapped to the new ID of the individual record in NewRecordsToAdd that has the same
    ''' original value. Without one, the ID is kept only if the individual node still exists.
    ''' Otherwise the picker is reset.
    ''' </summary>
    Public Sub CheckEntryFollowingReload()
        Dim FoundMatch As Boolean = False
        If conInformantName.IndividualID(True) > -1 Then
            If conInformantName.OriginalValue <> "" Then
                For Each ItemToAdd In NewRecordsToAdd
                    If ItemToAdd.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual Then
                        If ItemToAdd.OriginalValue = conInformantName.OriginalValue Then
                            conInformantName.IndividualID(True) = ItemToAdd.NewValue
                            FoundMatch = True
                            Exit For
                        End If
                    End If
                Next
            Else
                If GL.FindNodeByID(conInformantName.IndividualID(True), clsGEDCOMNode.TopLevelNodeTypes.gcIndividual) IsNot Nothing Then
                    FoundMatch = True
                End If
            End If

            If FoundMatch = False Then
                conInformantName.ResetValue(True)
            End If
        End If
    End Sub
    Private Sub labInformantDescription_Click(sender As System.Object, e As System.EventArgs) Handles labInformantDescription.Click

    End Sub

    ''' <summary>
    ''' Changes to the information choice feed into the auto text, like the other fields.
    ''' </summary>
    Private Sub cmbInformation_TextChanged(sender As System.Object, e As System.EventArgs) Handles cmbInformation.TextChanged
        frmMain.AutoUpdateAutoText()
    End Sub
End Class
