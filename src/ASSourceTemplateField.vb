''' <summary>
''' Shows one labelled field whose value is edited either in a text box or, once a pipe-separated
''' list is assigned, in a combo box, with an optional preview label below. The citation flag must
''' be set before the title, because the label text is built only when the title is set. Text box
''' edits raise FieldValueChanged, and loss of focus in either control raises FieldValueLostFocus.
''' On load the parent form's font is applied, then the resize handler stretches the controls and
''' sets the height to hide or show the preview.
''' </summary>
Public Class ASSourceTemplateField
    Public Event FieldValueChanged(ByVal sender As Object, ByVal FieldValue As String)
    Public Event FieldValueLostFocus(ByVal sender As Object)

    Private _FieldValue As String

    Private _CitationField As Boolean
    Public Property CitationField() As Boolean
        Get
            Return _CitationField
        End Get
        Set(value As Boolean)
            _CitationField = value
        End Set
    End Property
    Private _EnumList As String
    Public Property EnumList() As String
        Get
            Return _EnumList
        End Get
        Set(value As String)
            _EnumList = value
            Me.cmbFieldValue.Items.Clear()
            ' For example "A | B|C" yields the items "A", "B" and "C"; an empty list gives a
            ' single empty item.
            Dim TheList As String() = value.Split(CChar("|"))
            For Each EnumItem As String In TheList
                Me.cmbFieldValue.Items.Add(EnumItem.Trim)
            Next
            ' Nothing here hides the combo again, so the field stays in list mode once a list is
            ' assigned.
            Me.cmbFieldValue.Visible = True
            Me.txtFieldValue.Visible = False
        End Set
    End Property

    Private _FieldTitle As String
    Public Property FieldTitle() As String
        Get
            Return _FieldTitle
        End Get
        Set(value As String)
            _FieldTitle = value
            ' With CitationField True and title "Author" the label reads "[C] Author:".
            Me.lblFieldTitle.Text = CStr(IIf(_CitationField, "[C] ", "") & _FieldTitle & ":")
        End Set
    End Property
    Public Code As String
    Public Property FieldValue() As String
        Get
            ' The setter writes both controls, so they hold the same text until one is edited.
            ' The combo text is returned once a list has been assigned, whether or not the field is
            ' currently shown.
            Return CStr(IIf(_EnumList Is Nothing, Me.txtFieldValue.Text, Me.cmbFieldValue.Text))
        End Get
        Set(value As String)
            Me.txtFieldValue.Text = value
            Me.cmbFieldValue.Text = value
        End Set
    End Property
    Public Property FieldPreview() As String
        Get
            Return Me.lblPreview.Text
        End Get
        Set(value As String)
            Me.lblPreview.Text = value
        End Set
    End Property

    Private _ShowPreview As Boolean = False
    Public Property ShowPreview() As Boolean
        Get
            Return _ShowPreview
        End Get
        Set(value As Boolean)
            If value = False Then
                ' The one-pixel margin below the text box leaves the preview label outside the
                ' control's height.
                Me.Height = Me.txtFieldValue.Top + Me.txtFieldValue.Height + 1
            Else
                Me.Height = Me.lblPreview.Top + Me.lblPreview.Height
            End If

            _ShowPreview = value
        End Set
    End Property
    Public Property FieldEnabled() As Boolean
        Get
            Return Me.txtFieldValue.Enabled
        End Get
        Set(value As Boolean)
            Me.txtFieldValue.Enabled = value
            Me.cmbFieldValue.Enabled = value
        End Set
    End Property

    Public RetainValue As Boolean = True
    Public RetainedValue As String = ""

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H2000000
            ' WS_EX_COMPOSITED 
            Return cp
        End Get
    End Property

    Private Sub txtFieldValue_TextChanged(sender As Object, e As EventArgs) Handles txtFieldValue.TextChanged

        ' The combo box has no handler here, so choosing from the list raises no change event.
        RaiseEvent FieldValueChanged(Me, Me.txtFieldValue.Text)



    End Sub

    Private Sub txtFieldValue_LostFocus(sender As Object, e As EventArgs) Handles txtFieldValue.LostFocus, cmbFieldValue.LostFocus
        ' Passes the child control that lost focus, whereas FieldValueChanged passes this control.
        RaiseEvent FieldValueLostFocus(sender)
    End Sub

    Private Sub ASSourceTemplateField_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFontOnAllSubControls(Me, Me.ParentForm.Font, Me.FindForm, Nothing, False)
        ' The handler ignores its arguments; calling it here lays out the controls with the new
        ' font without waiting for a Resize event.
        ASSourceTemplateField_Resize(Nothing, Nothing)
    End Sub

    Public Sub ASSourceTemplateField_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        SetControlSizeToRight(Me.txtFieldValue, 2)
        SetControlSizeToRight(Me.cmbFieldValue, 2)
        SetControlSizeToRight(Me.lblPreview, 2)
        If Me._ShowPreview = False Then
            Me.Height = Me.txtFieldValue.Top + Me.txtFieldValue.Height + 1
        Else
            Me.Height = Me.lblPreview.Top + Me.lblPreview.Height
        End If
    End Sub
End Class
