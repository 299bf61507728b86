''' <summary>
''' Shows a small popup of accent variants for the key just typed and returns the chosen one in
''' SelectedCharacter. ShowDialog looks the key up in Opt.Accents, lays out one character label and
''' one number label per variant by cloning the designer labels side by side, and sizes the form to
''' end at the close panel. The Shown handler then places the form just above the calling control,
''' centred on its caret and kept on screen. Arrow keys move the highlight; Enter, a digit or a
''' click confirm with OK, while Escape, the close button or losing focus cancel.
''' </summary>
Public Class frmAccentDialog
    ''' <summary>
    ''' The accent character selected by the user.
    ''' </summary>
    Public SelectedCharacter As Char = ControlChars.NullChar
    ''' <summary>
    ''' Kept so the Shown handler can position the form after ShowDialog has sized it.
    ''' </summary>
    Private CallingObject As Object = Nothing
    ' This constant is used to enable a drop shadow when the control is shown.
    Private Const CS_DROPSHADOW As Integer = 131072
    ''' <summary>
    ''' Parallel to NumberLabelList: index i in both lists is the same accent, and index 0 is always
    ''' the designer label.
    ''' </summary>
    Private CharLabelList As New List(Of Label)
    Private NumberLabelList As New List(Of Label)
    Private _CaretPosition As Integer = 0
    ''' <summary>
    ''' -1 means nothing is highlighted yet.
    ''' </summary>
    Private CurrentSelected As Integer = -1
    Private SelectionColour As Color = SystemColors.Highlight
    ''' <summary>
    ''' The screen position of the calling control
    ''' </summary>
    Private TextBoxActualPos As Point
    ''' <summary>
    ''' Adds a drop shadow
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cps As CreateParams = MyBase.CreateParams
            ' The class style must be set here because it is read when the window handle is
            ' created.
            cps.ClassStyle = cps.ClassStyle Or CS_DROPSHADOW ' add drop shadow
            Return cps
        End Get
    End Property
    Private Sub DisplaySelection(NewSelectedItem As Integer)
        ' Indexes past the last label are ignored, so DisplaySelection(0) does nothing when the
        ' key has no accents.
        If CharLabelList.Count - 1 >= NewSelectedItem Then
            ' The previous highlight is restored to the list colour before the new one is marked.
            If CurrentSelected > -1 And Not NewSelectedItem = CurrentSelected Then
                CharLabelList(CurrentSelected).BackColor = ColourSchemeCurrent.ColourTextList
                NumberLabelList(CurrentSelected).BackColor = ColourSchemeCurrent.ColourTextList
            End If
            CurrentSelected = NewSelectedItem
            CharLabelList(CurrentSelected).BackColor = SelectionColour
            NumberLabelList(CurrentSelected).BackColor = SelectionColour
        End If
    End Sub
    ''' <summary>
    ''' Shows the accent dialog form
    ''' </summary>
    ''' <param name="ParentForm">The parent form</param>
    ''' <param name="Sender">The control that raised the event</param>
    ''' <param name="e">The key press event arguments</param>
    ''' <param name="CaretPosition">The position of the caret within the calling control</param>
    Public Overloads Function ShowDialog(ParentForm As Form, Sender As Object, ByRef e As KeyPressEventArgs, CaretPosition As Integer) As DialogResult
        AddDpiHandler(Me, "frmAccentDialog_Shown", "DpiChangedAfterParent", panClose)
        Me.TopMost = True
        ' Screen coordinates are taken now, before the dialog opens, and are used later in the
        ' Shown handler.
        TextBoxActualPos = Sender.PointToScreen(New Point(0, 0))
        CallingObject = Sender
        _CaretPosition = CaretPosition
        ' The typed key stays in SelectedCharacter unless a variant is chosen.
        SelectedCharacter = e.KeyChar
        Dim CharacterList As String = ""
        ' With no entry for the key, both labels are hidden and the form shrinks to just the close
        ' panel.
        If Opt.Accents.TryGetValue(SelectedCharacter, CharacterList) Then
            lblChar.Font = Sender.Font
            lblNumber.Font = Sender.Font
            Dim CharCounter As Integer = 0
            ' The first variant reuses the designer labels, and later ones are new labels copied
            ' from them.
            CharLabelList.Add(lblChar)
            NumberLabelList.Add(lblNumber)
            For Each c As Char In CharacterList
                If CharCounter > 0 Then
                    CharLabelList.Add(New Label)
                    NumberLabelList.Add(New Label)
                    Me.Controls.Add(CharLabelList(CharCounter))
                    Me.Controls.Add(NumberLabelList(CharCounter))
                    With CharLabelList(CharCounter)
                        .Font = lblChar.Font
                        .BorderStyle = lblChar.BorderStyle
                        .BackColor = lblChar.BackColor
                        .TextAlign = lblChar.TextAlign
                        .Size = lblChar.Size
                        ' Each label overlaps the previous one by a pixel so their borders merge.
                        ' For example, a 20 pixel label at left 0 puts the next one at left 19.
                        .Left = CharLabelList(CharCounter - 1).Right - 1
                        .Top = lblChar.Top
                        ' Only the character labels respond to clicks.
                        AddHandler .Click, AddressOf lblChar_Click
                    End With
                    With NumberLabelList(CharCounter)
                        .Font = lblNumber.Font
                        .BorderStyle = lblNumber.BorderStyle
                        .BackColor = lblNumber.BackColor
                        .TextAlign = lblNumber.TextAlign
                        .Size = lblNumber.Size
                        .Left = NumberLabelList(CharCounter - 1).Right - 1
                        .Top = lblNumber.Top
                    End With
                End If
                CharLabelList(CharCounter).Text = c
                ' The numbers are 1-based, so digit key n selects index n - 1.
                NumberLabelList(CharCounter).Text = CharCounter + 1
                CharCounter += 1
            Next
            panClose.Left = NumberLabelList(CharCounter - 1).Right - 1
        Else
            lblChar.Visible = False
            lblNumber.Visible = False
            panClose.Left = 0
        End If
        SetFormFont(Me, ASFont, False)
        ' The form's width ends at the right edge of the close panel.
        Me.Width = panClose.Left + panClose.Width
        panClose.BackColor = ColourSchemeCurrent.ColourSubPanel
        panClose.ForeColor = ColourSchemeCurrent.ColourTextList
        DisplaySelection(0)
        ' This blocks until the form closes, and the result is OK only after a variant is
        ' confirmed.
        Return MyBase.ShowDialog(ParentForm)
    End Function
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicking anywhere outside the popup cancels it.
    ''' </summary>
    Private Sub frmAccentDialog_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub lblChar_Click(sender As Object, e As EventArgs) Handles lblChar.Click
        DisplaySelection(CharLabelList.IndexOf(sender))
        ' Converting the label text to Char takes its single accent character.
        SelectedCharacter = CType(sender, Label).Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub frmAccentDialog_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        Dim KeyString As String = e.KeyCode.ToString
        ' Digit keys are recognised by their Keys names, such as "D3" or "NumPad3", which end in
        ' the digit.
        If IsNumeric(KeyString.Substring(KeyString.Length - 1)) AndAlso (KeyString.StartsWith("D") Or KeyString.StartsWith("NumPad")) Then
            Dim myInt As Integer = -1
            ' Key 3 gives index 2. Key 0 gives -1 and is rejected, and so is any digit above the
            ' number of labels, so only the first nine variants can be picked this way.
            If Int32.TryParse(KeyString.Substring(KeyString.Length - 1), myInt) AndAlso (myInt - 1) >= 0 And (myInt - 1) <= CharLabelList.Count - 1 Then
                DisplaySelection(myInt - 1)
                lblChar_Click(CharLabelList(CurrentSelected), Nothing)
            End If
        Else
            Select Case e.KeyCode
                Case Keys.Enter
                    If CurrentSelected > -1 Then
                        lblChar_Click(CharLabelList(CurrentSelected), Nothing)
                    End If
                Case Keys.Right
                    ' Right and Left stop at the ends and do not wrap.
                    If CurrentSelected < CharLabelList.Count - 1 Then
                        DisplaySelection(CurrentSelected + 1)
                    End If
                Case Keys.Left
                    If CurrentSelected > 0 Then
                        DisplaySelection(CurrentSelected - 1)
                    End If
                Case Keys.Escape
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Me.Close()
            End Select
        End If
    End Sub
    Private Sub cmdOptions_Click(sender As Object, e As EventArgs) Handles cmdOptions.Click
        ' TopMost is dropped so the settings dialog can appear above this form, then restored
        ' afterwards.
        Me.TopMost = False
        ShowDialogForm(Of frmAccentSettings)(Me, True, False, System.Windows.Forms.DialogResult.Ignore)
        Me.TopMost = True
    End Sub

    Private Sub frmAccentDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The form's bottom edge lines up with the top of the calling control.
        Me.Top = TextBoxActualPos.Y - Me.Height
        Dim TempLeft As Integer
        ' Grid editing controls align with the cell's left edge, and other controls centre the
        ' form on the caret.
        If TypeOf CallingObject Is DataGridViewComboBoxEditingControl Or TypeOf CallingObject Is DataGridViewTextBoxEditingControl Then
            TempLeft = TextBoxActualPos.X
        Else
            ' For example, a caret at screen X 500 with a form 200 wide gives a left of 400.
            TempLeft = CallingObject.PointToScreen(CallingObject.GetCorrectCaretPos).X - (Me.Width / 2.0)
        End If
        ' The form is clamped to the bounds of the screen holding the control. For example, a left
        ' of -30 moves to the screen's left edge.
        If TempLeft < Screen.FromControl(CallingObject).Bounds.Left Then
            TempLeft = Screen.FromControl(CallingObject).Bounds.Left
        ElseIf TempLeft + Me.Width > Screen.FromControl(CallingObject).Bounds.Right Then
            TempLeft = Screen.FromControl(CallingObject).Bounds.Right - Me.Width
        End If
        Me.Left = TempLeft
    End Sub

End Class
