''' <summary>
''' Occupation combo box for one individual. Setting IndividualID rebuilds the list from that
''' individual's recorded occupations, may preselect a suggestion, then appends the predefined
''' occupations for the current entry type. The suggestion is the last recorded occupation or, when
''' several exist and the main form's event date converts, the occupation nearest that date. Text
''' changes and selections make the main form refresh its source-title decision and auto text. Focus
''' on either child control raises ControlGotFocus.
''' </summary>
Public Class ASOccupationControl

#Region "Declarations"
    Public Event ControlGotFocus(sender As Object)
    ''' <summary>
    ''' -1 means no individual, and IDUpdated then leaves the list empty.
    ''' </summary>
    Private _IndividualID As Long = -1
    Private _IndividualType As EnumIndividualType = EnumIndividualType.IndMain1
    ''' <summary>
    ''' Hides the base Enabled property; SetColours applies it to the label and clear link but keeps
    ''' the combo box enabled.
    ''' </summary>
    Private _Enabled As Boolean = True
#End Region
#Region "Public Properties"
    Public Property Enabled As Boolean
        Get
            Return _Enabled
        End Get
        Set(value As Boolean)
            _Enabled = value
            SetColours()
        End Set
    End Property
    Public ReadOnly Property HasBeenEdited As Boolean
        Get
            If cmbOccupation.Text = "" Then Return False Else Return True
        End Get
    End Property
    Public Property OccupationCaption As String
        Get
            Return LabOccupation.Text
        End Get
        Set(value As String)
            LabOccupation.Text = value
        End Set
    End Property
    Public Property IndividualType As EnumIndividualType
        Get
            Return _IndividualType
        End Get
        Set(value As EnumIndividualType)
            _IndividualType = value
        End Set
    End Property
    Public Property IndividualID As Long
        Get
            Return _IndividualID
        End Get
        Set(value As Long)
            ' The old ID is kept so IDUpdated can tell a change of individual from reassigning the
            ' same one, which decides whether existing text may be overwritten.
            Dim PreviousID As Long = _IndividualID
            _IndividualID = value
            IDUpdated(PreviousID)
            SetColours()
        End Set
    End Property
#End Region
#Region "Public Methods"
    Public Sub Clear()
        cmbOccupation.Items.Clear()
        cmbOccupation.Text = ""
    End Sub
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Recorded occupations are added first so that the last recorded one sits at the index used
    ''' for the default suggestion.
    ''' </summary>
    Private Sub IDUpdated(PreviousID As Long)

        ' Set Occupation combobox
        cmbOccupation.Items.Clear()
        If _IndividualID <> -1 Then
            cmbOccupation.Items.AddRange(GL.GetIndividualOccupations(_IndividualID).ToArray)
            Dim SuggestNearestOccupation As Boolean
            ' Entry types "04" and "05" read a separate option for individuals other than
            ' IndMain1.
            If (CurrentEntryType = "04" Or CurrentEntryType = "05") And _IndividualType <> EnumIndividualType.IndMain1 Then
                SuggestNearestOccupation = Opt.GetBooleanValue("SuggestOccupationOthers", CurrentEntryType)
            Else
                SuggestNearestOccupation = Opt.GetBooleanValue("SuggestOccupation", CurrentEntryType)
            End If

            Dim OccupationSuggestion As String = ""
            ' Suggests only if the option is on, at least one occupation is recorded, and the text
            ' is blank or the individual changed; e.g. reassigning the same ID while "Miner" is
            ' typed keeps "Miner".
            If ((cmbOccupation.Text.Trim = "" Or PreviousID <> _IndividualID) And cmbOccupation.Items.Count > 0 And SuggestNearestOccupation) Then
                ' Selecting an item raises SelectedIndexChanged, so the main form refreshes here
                ' too.
                cmbOccupation.SelectedIndex = cmbOccupation.Items.Count - 1
                OccupationSuggestion = cmbOccupation.Items(cmbOccupation.Items.Count - 1)
                If cmbOccupation.Items.Count > 1 Then
                    ' With two or more recorded occupations, the one nearest the event date
                    ' replaces the last-item default, unless the converted date equals Nothing.
                    Dim ConfirmDate As Date = DateFromGEDCOMExactDate(frmMain.ConEventDate.DateGedcomValue)
                    If ConfirmDate <> Nothing Then
                        OccupationSuggestion = GL.GetIndividualNearestOccupation(_IndividualID, ConfirmDate)
                    End If
                End If
            End If

            ' Add predefined occupations to the combobox
            For Each Entry In Opt.GetOccupationList(CurrentEntryType).ToArray
                ' Contains prevents duplicates of occupations already recorded for the individual.
                If Not cmbOccupation.Items.Contains(Entry) Then cmbOccupation.Items.Add(Entry)
            Next

            ' Text is set after the list is complete, so the nearest occupation shows wherever it
            ' sits in the list.
            If OccupationSuggestion <> "" Then
                cmbOccupation.Text = OccupationSuggestion
            End If

        End If
    End Sub
#End Region
#Region "Text Box Events"
    Private Sub cmbOccupation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOccupation.SelectedIndexChanged
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub
    Private Sub cmbOccupation_TextChanged(sender As Object, e As EventArgs) Handles cmbOccupation.TextChanged
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub
#End Region
#Region "Form Events"
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim handleparam As CreateParams = MyBase.CreateParams
            ' ORs one extra extended window style bit into the base parameters before the handle
            ' is created.
            handleparam.ExStyle = handleparam.ExStyle Or 33554432
            Return handleparam
        End Get
    End Property
    Private Sub ASOccupationControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        AddDpiHandler(Me, "ASOccupationControl_Resize", "DpiChangedAfterParent", cmbOccupation)
        ' Lays out and colours the control once on load, before any resize event has run.
        ASOccupationControl_Resize(Nothing, Nothing)
        SetColours()
    End Sub
    Public Sub ASOccupationControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        SetControlSizeToRight(cmbOccupation, 5)
        SetControlLocationRightAligned(lnkClear, 5)
        ' The label is sized last because its width stops before lnkClear, which must already be
        ' placed.
        SetControlSizeToRightBeforeOtherControl(LabOccupation, lnkClear, 2)
    End Sub
    Private Sub lnkClear_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkClear.LinkClicked
        cmbOccupation.Text = ""
    End Sub
    Private Sub cmbOccupation_GotFocus(sender As Object, e As EventArgs) Handles cmbOccupation.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub
    Private Sub lnkClear_GotFocus(sender As Object, e As EventArgs) Handles lnkClear.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub
    Private Sub ASOccupationControl_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        ASOccupationControl_Resize(Nothing, Nothing)
    End Sub
#End Region
#Region "Format Code"
    Public Sub SetColours()
        lnkClear.Enabled = _Enabled
        ' The combo box stays editable whatever Enabled holds.
        cmbOccupation.Enabled = True
        ' Without a colour scheme, only the enabled states are applied.
        If ColourSchemeCurrent Is Nothing Then Exit Sub
        Me.BackColor = ColourSchemeCurrent.ColourPanel
        If _Enabled Then LabOccupation.ForeColor = ColourSchemeCurrent.ColourText Else LabOccupation.ForeColor = ColourSchemeCurrent.ColourDisabled
    End Sub
#End Region
End Class
