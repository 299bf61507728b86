''' <summary>
''' Marriage status (combo box) and religion (text box) of one person. The status list follows the
''' entry type and the person's gender and is rebuilt whenever IndividualID is set.
''' </summary>
Public Class ASMarriageStatus
    ''' <summary>
    ''' -1 means no individual; the list then offers both the male and the female statuses.
    ''' </summary>
    Private _IndividualID As Long = -1

    Public Property MarriageStatusCaption() As String
        Get
            Return LabMarriageStatus.Text
        End Get
        Set(ByVal value As String)
            LabMarriageStatus.Text = value
        End Set
    End Property

    Public Property ReligionCaption() As String
        Get
            Return LabReligion.Text
        End Get
        Set(ByVal value As String)
            LabReligion.Text = value
        End Set
    End Property

    Public Property IndividualID() As Long
        Get
            Return _IndividualID
        End Get
        Set(ByVal value As Long)
            _IndividualID = value
            UpdateMarriageStatusList()
        End Set
    End Property

    ''' <summary>
    ''' Indicator if control has been edited, ie either the status or the religion has a value
    ''' </summary>
    Public ReadOnly Property HasBeenEdited() As Boolean
        Get
            If cmbMarriageStatus.Text = "" And txtReligion.Text.Trim = "" Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Clears the values only; the individual and the list are kept.
    ''' </summary>
    Public Sub Clear()
        cmbMarriageStatus.Text = ""
        txtReligion.Text = ""
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Double buffering, as in the other entry controls.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    Private Sub ASMarriageStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateMarriageStatusList()
        ASMarriageStatus_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The control is shown when an entry type is set up, so the list follows the new entry type.
    ''' </summary>
    Private Sub ASMarriageStatus_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then UpdateMarriageStatusList()
    End Sub

    ''' <summary>
    ''' Refills the status list from the "Marriage Status" lists for marriages and the "Other
    ''' Marriage Status" lists for deaths and burials, male, female or both by the person's
    ''' gender. Also called after the lists have been edited.
    ''' </summary>
    Public Sub UpdateMarriageStatusList()
        ' The text survives the refresh even when it is not in the new list.
        Dim CurrentValue As String = cmbMarriageStatus.Text
        cmbMarriageStatus.Items.Clear()
        If Not Opt Is Nothing Then
            Dim ListName As String = "Marriage Status"
            If CurrentEntryType <> "03" Then ListName = "Other Marriage Status"
            Dim Gender As String = ""
            If _IndividualID <> -1 Then Gender = GL.GetIndividualGender(_IndividualID)
            If Gender <> "F" Then Opt.ASListAddToControl(ListName & " Male", cmbMarriageStatus, False)
            If Gender <> "M" Then Opt.ASListAddToControl(ListName & " Female", cmbMarriageStatus, False)
        End If
        If CurrentValue <> "" Then
            cmbMarriageStatus.Text = CurrentValue
        End If
    End Sub

    ''' <summary>
    ''' The status takes the left half and the religion the right half, each under its caption.
    ''' </summary>
    Public Sub ASMarriageStatus_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize, MyBase.FontChanged
        Dim HalfWidth As Integer = CInt((Me.Width - 15) / 2)
        ' The captions do not size themselves, so they take the height of one line of their font.
        LabMarriageStatus.Height = LabMarriageStatus.PreferredHeight
        LabReligion.Height = LabReligion.PreferredHeight
        LabMarriageStatus.Left = 5
        LabMarriageStatus.Width = HalfWidth
        cmbMarriageStatus.Left = 5
        cmbMarriageStatus.Width = HalfWidth
        LabReligion.Left = cmbMarriageStatus.Left + HalfWidth + 5
        LabReligion.Width = HalfWidth
        txtReligion.Left = LabReligion.Left
        SetControlSizeToRight(txtReligion, 5)
    End Sub

    Private Sub cmbMarriageStatus_TextChanged(sender As Object, e As EventArgs) Handles cmbMarriageStatus.TextChanged, cmbMarriageStatus.SelectedIndexChanged, txtReligion.TextChanged
        'Indicate the autotext may need updating
        frmMain.AutoUpdateAutoText()
    End Sub
End Class
