''' <summary>
''' Text cell edited through ASTextBoxButtonEditingControl; values are strings and new rows start
''' empty.
''' </summary>
Public Class ASTextBoxButtonCell
    Inherits DataGridViewTextBoxCell

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)

        ' Mono's text box cell swaps its own text box in as the grid's editor; its base for all
        ' cells only checks that an editor exists, so there the text box step is skipped.
        If Not RunningOnMono Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        Dim DGV As DataGridView = DataGridView
        ' The cast holds only because EditType names this control; any other editor type would
        ' throw here.
        Dim ctl As ASTextBoxButtonEditingControl = CType(DGV.EditingControl, ASTextBoxButtonEditingControl)
        ctl.txtTextBox.Text = If(IsDBNull(Value), "", CStr(Value))
        ' Select all existing text so typing replaces it; Nothing converts to an empty string and
        ' selects nothing.
        If ctl.txtTextBox.Text <> "" Then
            ctl.txtTextBox.SelectionStart = 0
            ctl.txtTextBox.SelectionLength = Len(ctl.txtTextBox.Text)

        End If

    End Sub
    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(ASTextBoxButtonEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(String)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return ""
        End Get
    End Property

End Class
