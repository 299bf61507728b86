''' <summary>
''' One field of a source template in the source template dialog: the field name, its value and,
''' for a repository field, a button to choose the repository. A field read from an existing source
''' is read only.
''' </summary>
Public Class ASSourceField
    Public Event TemplateField_TextLostFocusChanged(ByVal sender As Object)

    Public Code As String
    Private _FieldDefinition As clsSourceTemplate.clsFieldDefinition
    Private _Field As clsSourceTemplateAS.clsFieldDefinitionAS
    Private _ReadOnlyField As Boolean = False
    Private _DateValidationError As Boolean = False

    ''' <summary>
    ''' FieldDefinition is the field of the underlying template and Field holds its values in the
    ''' selected template. A read-only field shows SourceFieldValue, the value stored on the source.
    ''' </summary>
    Public Sub New(ByVal FieldDefinition As clsSourceTemplate.clsFieldDefinition, ByVal Field As clsSourceTemplateAS.clsFieldDefinitionAS, ByVal ReadOnlyField As Boolean, ByVal SourceFieldValue As String)

        ' This call is required by the designer.
        InitializeComponent()

        _FieldDefinition = FieldDefinition
        _Field = Field
        _ReadOnlyField = ReadOnlyField
        Code = FieldDefinition.Code

        lblFieldName.Text = FieldDefinition.Name & ":"
        ToolTip1.SetToolTip(lblFieldName, FieldDefinition.Prompt)
        ToolTip1.SetToolTip(txtFieldValue, FieldDefinition.Prompt)

        ' The repository is chosen with the button, never typed, since the repository record is
        ' what gets saved.
        txtFieldValue.ReadOnly = ReadOnlyField Or FieldDefinition.Type = clsSourceTemplate.stFieldType.RP
        cmdRepository.Visible = Not ReadOnlyField And FieldDefinition.Type = clsSourceTemplate.stFieldType.RP

        If ReadOnlyField Then txtFieldValue.Text = SourceFieldValue

    End Sub

    ''' <summary>
    ''' True while a date field holds text that is not a valid date.
    ''' </summary>
    Public ReadOnly Property DateValidationError() As Boolean
        Get
            Return _DateValidationError
        End Get
    End Property

    Public ReadOnly Property ReadOnlyField() As Boolean
        Get
            Return _ReadOnlyField
        End Get
    End Property

    Public ReadOnly Property FieldType() As clsSourceTemplate.stFieldType
        Get
            Return _FieldDefinition.Type
        End Get
    End Property

    ''' <summary>
    ''' Shows the value the template gives: the edited value, the retained value or the expanded
    ''' auto-text. A repository field shows the repository chosen for the entry.
    ''' </summary>
    Public Sub Display()
        If _FieldDefinition.Type = clsSourceTemplate.stFieldType.RP Then
            txtFieldValue.Text = RepositoryToAdd.DisplayRepositoryName
        Else
            txtFieldValue.Text = _Field.GetDisplayData
        End If
        ValidateDate()
    End Sub

    ''' <summary>
    ''' Writes the shown value back into the template field. Text that differs from what the
    ''' template would give is kept as edited data; a repository field always copies what it shows.
    ''' A field without auto-text that retains its value remembers the text for the next entry.
    ''' </summary>
    Public Sub Save()
        Dim NewValue As String = txtFieldValue.Text.Trim
        If _FieldDefinition.Type = clsSourceTemplate.stFieldType.RP OrElse NewValue <> _Field.GetDisplayData.Trim Then
            _Field.ActualData = NewValue
            _Field.Edited = True
        End If
        If _Field.Value = "" AndAlso _Field.RetainValue Then _Field.RetainedValue = NewValue
    End Sub

    ''' <summary>
    ''' Only date fields are checked. A blank date is valid; a valid date is rewritten as a date
    ''' description.
    ''' </summary>
    Private Sub ValidateDate()
        If _FieldDefinition.Type <> clsSourceTemplate.stFieldType.DT Or _ReadOnlyField Then Exit Sub
        If txtFieldValue.Text.Trim <> "" And Not TryNormaliseToStandardGEDCOMDate(txtFieldValue.Text.Trim, False) Then
            _DateValidationError = True
            ErrFieldValue.SetError(txtFieldValue, "Invalid date")
        Else
            _DateValidationError = False
            ErrFieldValue.SetError(txtFieldValue, "")
            If txtFieldValue.Text.Trim <> "" Then txtFieldValue.Text = ReturnDateDescriptionFromGEDCOMDate(NormaliseToStandardGEDCOMDate(txtFieldValue.Text.Trim))
        End If
    End Sub

    Private Sub txtFieldValue_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFieldValue.LostFocus
        ValidateDate()
        RaiseEvent TemplateField_TextLostFocusChanged(Me)
    End Sub

    ''' <summary>
    ''' Opens the repository dialog for the source shown in the main window; the chosen repository
    ''' is held in RepositoryToAdd.
    ''' </summary>
    Private Sub cmdRepository_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRepository.Click
        Dim SourceID As Long = -2
        If Not InSourceConvertForm Then SourceID = CType(frmMain.DDLSources.SelectedItem, strucListbox).Value
        Dim RepositoryForm As New frmRepository
        ChangeStartUpPositionIfNecessary(RepositoryForm, Me.FindForm)
        RepositoryForm.Owner = Me.FindForm
        If RepositoryForm.ShowDialog(SourceID) = DialogResult.OK Then
            txtFieldValue.Text = RepositoryToAdd.DisplayRepositoryName
        End If
        RepositoryForm.Dispose()
    End Sub

    Private Sub ASSourceField_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Fields are added after the form has set its font, so they take it here.
        SetFontOnAllSubControls(Me, Me.ParentForm.Font, Me.FindForm, Nothing, False)
        If _ReadOnlyField Then txtFieldValue.ForeColor = ColourSchemeCurrent.ColourDisabled Else txtFieldValue.ForeColor = ColourSchemeCurrent.ColourTextListText
        ASSourceField_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The value box fills the width, leaving room for the repository button and the error icon.
    ''' </summary>
    Private Sub ASSourceField_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize, MyBase.FontChanged
        lblFieldName.Height = lblFieldName.PreferredHeight
        txtFieldValue.Left = lblFieldName.Left + lblFieldName.Width + 3
        If _FieldDefinition IsNot Nothing AndAlso _FieldDefinition.Type = clsSourceTemplate.stFieldType.RP And Not _ReadOnlyField Then
            SetControlLocationRightAligned(cmdRepository, 20)
            SetControlSizeToRightBeforeOtherControl(txtFieldValue, cmdRepository, 2)
        Else
            SetControlSizeToRight(txtFieldValue, 20)
        End If
        Me.Height = txtFieldValue.Top + txtFieldValue.Height + 3
    End Sub
End Class
