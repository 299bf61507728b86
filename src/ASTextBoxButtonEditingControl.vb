' Edits a grid cell as a text box with a square button at its right edge. The grid hands over its
' style, row and grid through the IDataGridViewEditingControl members, and
' ApplyCellStyleToEditingControl then lays out both parts from the current column width and row
' height. Keys typed in the text box are filtered, and each accepted key, as well as leaving the
' text box, marks the cell dirty. The button, or Alt+A, opens frmAgePicker with the current text
' and writes its ReturnedAge back on OK. The shared Resizing flag keeps the Resize handler from
' laying out until renderControl or a text box font change has set it.
Imports System.Windows.Forms

Public Class ASTextBoxButtonEditingControl
  Inherits UserControl
  Implements IDataGridViewEditingControl

  Private dataGridViewControl As DataGridView
  ''' <summary>
  ''' Backs EditingControlValueChanged; OnValueChanged sets it, and the grid can reset it through
  ''' that property.
  ''' </summary>
  Private valueIsChanged As Boolean = False
  Private rowIndexNum As Integer
  ''' <summary>
  ''' Stays False until the first layout or a font change, so the Resize handler does not lay out
  ''' before the grid has supplied a style.
  ''' </summary>
  Private Resizing As Boolean = False

  ''' <summary>
  ''' Passed to the age picker as its last argument each time it opens.
  ''' </summary>
  Public AllowZeroMonth As Boolean = False

  Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
    Get
      ' The grid reads the trimmed text, so spaces around the entry never reach the cell.
      Return txtTextBox.Text.Trim
    End Get
    Set(value As Object)
      ' Values that are not strings are ignored and leave the current text unchanged.
      If TypeOf value Is [String] Then
        txtTextBox.Text = CStr(value)
      End If
    End Set
  End Property

  Public Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
    Return txtTextBox.Text.Trim
  End Function

  Public Sub ApplyCellStyleToEditingControl(dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) _
      Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
    txtTextBox.Font = dataGridViewCellStyle.Font
    txtTextBox.ForeColor = dataGridViewCellStyle.ForeColor
    txtTextBox.BackColor = dataGridViewCellStyle.BackColor
    ' The layout is redone here because the new font can change the text box height used for
    ' vertical centring.
    renderControl()
  End Sub

  Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
    Get
      Return rowIndexNum
    End Get
    Set(value As Integer)
      rowIndexNum = value
    End Set
  End Property

  Public Function EditingControlWantsInputKey(key As System.Windows.Forms.Keys, dataGridViewWantsInputKey As Boolean) _
      As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey

    ' Masking with KeyCode drops Shift, Ctrl and Alt, so a modified arrow key is treated like a
    ' plain one.
    Select Case key And Keys.KeyCode
      Case Keys.Left
        ' At the start of the text, Left goes to the grid when the grid wants it, so the caret can
        ' leave the cell; otherwise the text box keeps the key.
        If txtTextBox.SelectionStart = 0 Then Return Not dataGridViewWantsInputKey
        Return True

      Case Keys.Right
        ' Right behaves the same way, but at the end of the text.
        If txtTextBox.SelectionStart = Len(txtTextBox.Text) Then Return Not dataGridViewWantsInputKey
        Return True

      Case Else
        ' Every other key goes to the grid whenever the grid asks for it.
        Return Not dataGridViewWantsInputKey
    End Select

  End Function

  Public Sub PrepareEditingControlForEdit(selectAll As Boolean) _
    Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
    ' Mono keeps the focus on the grid and passes typed keys to this control, not to its text
    ' box, so the text box takes the focus (on Windows it gets it when the control is focused).
    txtTextBox.Focus()
  End Sub

  Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
    Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
    Get
      Return True
    End Get
  End Property

  Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView _
    Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
    Get
      Return dataGridViewControl
    End Get
    Set(value As System.Windows.Forms.DataGridView)
      dataGridViewControl = value
    End Set
  End Property

  Public Property EditingControlValueChanged() As Boolean _
    Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
    Get
      Return valueIsChanged
    End Get
    Set(value As Boolean)
      valueIsChanged = value
    End Set
  End Property

  Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor _
    Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
    Get
      Return MyBase.Cursor
    End Get
  End Property

  ''' <summary>
  ''' Tells the grid that the current cell is dirty, so the grid reads the value when it commits;
  ''' this needs EditingControlDataGridView to be set.
  ''' </summary>
  Public Sub OnValueChanged(ByVal eventargs As System.EventArgs)
    valueIsChanged = True
    Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
  End Sub

  Public Sub renderControl()
    ' Width 100, height 22 and a text box 20 high give Top 1, a text box 78 wide, and a 22x22
    ' button at x=78.
    Dim width As Integer = Me.EditingControlDataGridView.Columns(Me.EditingControlDataGridView.CurrentCell.ColumnIndex).Width
    Dim height As Integer = Me.EditingControlDataGridView.CurrentRow.Height

    'Set the TextBox specifications
    txtTextBox.Top = CInt((height - txtTextBox.Height) / 2)
    txtTextBox.Left = 3
    txtTextBox.Width = width - height

    'Set the Button size
    Me.cmdButton.Width = height
    Me.cmdButton.Height = Me.cmdButton.Width
    Me.cmdButton.Location = New System.Drawing.Point(width - Me.cmdButton.Width, 0)

    ' Once a layout has happened, later Resize events redo it.
    Resizing = True

  End Sub

  Private Sub cmdButton_Click(sender As Object, e As EventArgs) Handles cmdButton.Click
    ' A new picker is created on each click and is disposed after its dialog returns.
    Dim frm As New frmAgePicker()
    ChangeStartUpPositionIfNecessary(frm, Me.ParentForm)
    ' The picker gets the current text, True and AllowZeroMonth; only an OK result replaces the
    ' text with ReturnedAge.
    If frm.ShowDialog(Me.ParentForm, txtTextBox.Text, True, AllowZeroMonth) = System.Windows.Forms.DialogResult.OK Then
      txtTextBox.Text = frm.ReturnedAge
    End If
    frm.Dispose()
  End Sub

  Private Sub txtTextBox_FontChanged(sender As Object, e As EventArgs) Handles txtTextBox.FontChanged
    Resizing = True
  End Sub

  Private Sub txtTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTextBox.KeyDown
    ' A key is suppressed unless it is a digit, Y, M, D, Backspace, Space, Left, Right, Delete,
    ' F2, Ctrl+Z, Ctrl+A, Alt+A, or comma or period with Shift. Most keys are checked by key code
    ' alone, so Shift+5 passes, but comma passes only with Shift.
    If ((CInt(e.KeyCode) < CInt(Keys.D0) Or CInt(e.KeyCode) > CInt(Keys.D9)) _
            And (CInt(e.KeyCode) < CInt(Keys.NumPad0) Or CInt(e.KeyCode) > CInt(Keys.NumPad9)) _
            And Not e.KeyCode = Keys.Y And Not e.KeyCode = Keys.M And Not e.KeyCode = Keys.D _
            And Not e.KeyCode = Keys.Back _
            And Not e.KeyCode = Keys.Space _
            And Not e.KeyCode = Keys.Right _
            And Not e.KeyCode = Keys.Left _
            And Not e.KeyCode = Keys.Delete _
            And Not ((e.KeyCode = Keys.Z Or e.KeyCode = Keys.A) And e.Modifiers = Keys.Control) _
            And Not (e.KeyCode = Keys.A And e.Modifiers = Keys.Alt) _
            And Not e.KeyCode = Keys.F2) _
            And Not (e.KeyCode = Keys.Oemcomma And e.Modifiers = Keys.Shift) _
            And Not (e.KeyCode = Keys.OemPeriod And e.Modifiers = Keys.Shift) Then

      e.SuppressKeyPress = True 'Strip out all but cursor movement keys and numbers
    Else
      ' Every accepted key marks the cell dirty, including caret moves and F2.
      Dim eArgs As New System.EventArgs
      OnValueChanged(eArgs)
      If e.KeyCode = Keys.A And e.Modifiers = Keys.Alt Then
        ' Alt+A opens the picker exactly as a click on the button would.
        cmdButton_Click(txtTextBox, eArgs)
      ElseIf e.KeyCode = Keys.F2 Then
        ' F2 puts the caret at the end of the text with nothing selected.
        txtTextBox.SelectionStart = txtTextBox.Text.Length
        txtTextBox.SelectionLength = 0
      End If
    End If

  End Sub

  Private Sub cmdButton_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdButton.KeyDown
    ' A plain Left on the button sends focus back to the text box.
    If e.Modifiers = Keys.None And e.KeyCode = Keys.Left Then
      txtTextBox.Focus()
    End If
  End Sub

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

  Private Sub txtTextBox_LostFocus(sender As Object, e As EventArgs) Handles txtTextBox.LostFocus
    Dim eArgs As New EventArgs
    ' Leaving the text box also marks the cell dirty.
    OnValueChanged(eArgs)
  End Sub

  Private Sub ASTextBoxButtonEditingControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    ' Mono sizes the editor before it names the grid (Windows names it first); the layout then
    ' follows from ApplyCellStyleToEditingControl.
    If Resizing AndAlso EditingControlDataGridView IsNot Nothing Then renderControl()
    ' The control is repainted after every resize, whether or not a layout ran.
    Me.Refresh()
  End Sub

  Private Sub txtTextBox_TextChanged(sender As Object, e As EventArgs) Handles txtTextBox.TextChanged

  End Sub
End Class
