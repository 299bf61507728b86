Public Class ASMarriageType
    Private _IndividualID As Long = -1

    ''' <summary>
    ''' Control property to set/get the caption of the control
    ''' </summary>
    ''' <value>Text string (String)</value>
    ''' <returns>Text string (String)</returns>
    Public Property MarriageTypeCaption() As String
        Get
            Return LabMarriageType.Text
        End Get
        Set(ByVal value As String)
            LabMarriageType.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Indicator if control has been edited, ie any of the components has a value
    ''' </summary>
    ''' <returns>True or False (Boolean)</returns>
    Public ReadOnly Property HasBeenEdited() As Boolean
        Get
            If cmbMarriageType.Text = "" Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Routine to clear the contents of the control
    ''' </summary>
    Public Sub Clear()
        cmbMarriageType.Text = ""
    End Sub

    ''' <summary>
    ''' Routine to set double buffering for the control
    ''' </summary>
    ''' <value>creation parameters (CreateParams)</value>
    ''' <returns>creation parameters (CreateParams)</returns>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' ORs in the extended style bit that gives the double buffering described above,
            ' keeping the base styles.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Procedure that is run when the control is loaded. It sets the various combo box options
    ''' </summary>
    Private Sub ASMarriageType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateMarriageTypeList()
        ' Runs the layout once at load so the combo box fits before any Resize or FontChanged
        ' event arrives.
        ASMarriageType_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Routine to be called to update the marriage type list
    ''' </summary>
    Public Sub UpdateMarriageTypeList()
        ' The text is captured before the items are cleared so an entry survives the refresh even
        ' when it is not in the new list.
        Dim CurrentValue As String = cmbMarriageType.Text
        cmbMarriageType.Items.Clear()
        ' The designer's preset items are always discarded here; when Opt is Nothing the list is
        ' simply left empty.
        If Not Opt Is Nothing Then
            Opt.ASListAddToControl("Marriage Type", cmbMarriageType, False)
        End If
        ' An empty value is not written back, leaving the box blank.
        If CurrentValue <> "" Then
            cmbMarriageType.Text = CurrentValue
        End If
    End Sub

    ''' <summary>
    ''' Procedure called when the control is resized
    ''' </summary>
    Private Sub ASMarriageType_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize, MyBase.FontChanged
        cmbMarriageType.Left = 5
        SetControlSizeToRight(cmbMarriageType, 5)
    End Sub

    Private Sub cmbMarriageType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMarriageType.SelectedIndexChanged
        'Indicate the autotext may need updating
        frmMain.AutoUpdateAutoText()
    End Sub

    Private Sub cmbMarriageType_TextChanged(sender As Object, e As EventArgs) Handles cmbMarriageType.TextChanged
        'Indicate the autotext may need updating
        frmMain.AutoUpdateAutoText()
    End Sub
End Class
