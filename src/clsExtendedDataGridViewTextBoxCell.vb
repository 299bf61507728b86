''' <summary>
''' DataGridView text cell that edits through clsExtendedDataGridViewTextBoxControl and treats its
''' value as a String, with "" for new rows. When editing starts, it loads the value into the
''' control and selects all of it.
''' </summary>
Public Class clsExtendedDataGridViewTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' The grid builds its editing control from EditType, so this cast holds while EditType
        ' names this control.
        Dim ctl As clsExtendedDataGridViewTextBoxControl = DirectCast(Me.DataGridView.EditingControl, clsExtendedDataGridViewTextBoxControl)
        ctl.Text = CType(Me.Value, String)
        If ctl.Text <> "" Then
            ctl.SelectionStart = 0
            ctl.SelectionLength = Len(ctl.Text)
        End If
    End Sub

    Public Overrides ReadOnly Property EditType As Type
        Get
            Return GetType(clsExtendedDataGridViewTextBoxControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType As Type
        Get
            Return GetType(String)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue As Object
        Get
            Return ""
        End Get
    End Property
End Class
