Imports System
Imports System.Windows
'
' control
'
Public Class clsExtendedDataGridViewTextBoxControl
    Inherits clsExtendedTextBox
    Implements IDataGridViewEditingControl

    '
    ' dataGridView handling the control
    '
    Private dataGridViewControl As DataGridView
    '
    ' track whether the value of the control has been changed 
    '
    Private valueIsChanged As Boolean = False
    '
    ' the row index of the cell being edited
    '
    Private rowIndexNum As Integer
    Public Sub New()

    End Sub

    ' Returns the current value of the editing control.
    '

    Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' The committed value is trimmed, so " Smith " is saved as "Smith". The setter ignores
            ' non-string values and leaves the text unchanged.
            Return Me.Text.Trim
        End Get
        Set(value As Object)
            If TypeOf value Is String Then
                Me.Text = CStr(value)
            End If
        End Set
    End Property

    '
    ' <summary>
    ' Returns the formatted change.
    ' <summary>
    '
    Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.Text.Trim
    End Function

    Public Sub ApplyCellStyleToEditingControl(dataGridViewCellStyle As DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.ForeColor = dataGridViewCellStyle.ForeColor
        Me.BackColor = dataGridViewCellStyle.BackColor
    End Sub

    '
    ' <summary>
    ' Provide methods for setting and getting the cell row index. 
    ' </summary>
    '
    Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(value As Integer)
            rowIndexNum = value
        End Set
    End Property

    ' <summary>
    ' Return false to indicate that the control is not concerned with
    ' the arrow key.
    ' </summary>
    '
    Function EditingControlWantsInputKey(key As Keys, dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Masking with KeyCode drops modifier bits, so Shift+Left still matches Keys.Left.
        Select Case key And Keys.KeyCode
            Case Keys.Left
                '
                ' If the text box is on the caret's left-most postion,
                ' handle the Left Arrow key to the control.
                '
                If SelectionStart = 0 Then
                    ' At the left edge the box takes the key only if the grid does not want it;
                    ' otherwise the grid moves to the neighbouring cell. Inside the text, arrows
                    ' always move the caret.
                    Return Not dataGridViewWantsInputKey
                Else
                    Return True
                End If
            Case Keys.Right
                '
                ' If the text box is on the caret's right-most postion,
                ' handle the Right Arrow key to the control. 
                '
                If SelectionStart = Len(Me.Text) Then
                    Return Not dataGridViewWantsInputKey
                Else
                    Return True
                End If
            Case Else
                ' Every other key goes to the grid whenever the grid asks for it.
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    '
    ' <summary>
    ' Provide a way for the dataGridView to prepare the editing
    ' control prior to displaying it at the beginning of an
    ' editing session.
    ' </summary>
    '
    Public Sub PrepareEditingControlForEdit(selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub

    ' Determines whether the cell is repositioned when its value is changed.
    '
    ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            ' True returned, the dataGridView will recalculate 
            ' the cell's size.
            Return True
        End Get
    End Property

    '
    ' <summary>
    ' The dataGridView that contains TextBoxCustomColumnCell
    ' </summary>
    '
    Property EditingControlDataGridView() As DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    '
    ' <summary>
    ' The property of EditingControlValueChanged that 
    ' indicates whether or not the cell's value has changed.
    ' </summary>
    '
    Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            ' The editing panel shows the text box's own cursor.
            Return MyBase.Cursor
        End Get
    End Property
    Private Resizing As Boolean = False

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        If dataGridViewControl IsNot Nothing Then
            OnValueChanged(e)
        End If
    End Sub

    ''' <summary>
    ''' Marks the cell dirty so the grid commits the edit. EditingControlDataGridView must already
    ''' be set by the grid, or this throws.
    ''' </summary>
    Public Sub OnValueChanged(ByVal eventargs As System.EventArgs)
        valueIsChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
    End Sub

End Class
