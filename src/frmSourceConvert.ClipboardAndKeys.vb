Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmSourceConvert
    Inherits Form

    Private Sub FillDownRight(Down As Boolean)
        'used by ctr down and ctr right
        PushGrid()
        Dim startpos As Point
        Dim found As Boolean = False
        ' Columns are the outer loop, so the first selected cell found is the top one in the
        ' leftmost selected column.
        For col = 0 To GrdCensus.ColumnCount - 1 'We are going to look for the first selected cell from the top left of the grid. Stops after first cell found, this will be the right place to fill down
            For row = 0 To GrdCensus.RowCount - 1 'scans down columns going from left to right
                If GrdCensus.Rows(row).Cells(col).Selected Then
                    found = True
                    startpos = New Point(col, row)
                    Exit For
                End If
            Next
            If found Then
                Exit For
            End If
        Next
        If found Then
            Dim increment As Integer = IIf(Down, 0, 1) 'if fill down then column stays the same each row, if right then row stays the same
            Dim increment2 As Integer = IIf(Down, 1, 0) 'if fill right then column will increment by one each row, if down change to 1 to increment each row
            ' Each pass copies one source cell along its unbroken run of selected cells and stops
            ' at the first unselected one. Example: B2:C4 filled down copies B2 to B3 and B4, then
            ' C2 to C3 and C4.
            Do
                Dim coldata As Integer = startpos.X
                Dim rowdata As Integer = startpos.Y
                Dim value As String = GrdCensus.Rows(rowdata).Cells(coldata).Value
                ' And and AndAlso share precedence and group left to right, so both bounds are
                ' checked before Selected is read and the index never leaves the grid.
                Do While coldata + increment < GrdCensus.ColumnCount And rowdata + increment2 < GrdCensus.RowCount AndAlso GrdCensus.Rows(rowdata + increment2).Cells(coldata + increment).Selected
                    coldata += increment
                    rowdata += increment2
                    GrdCensus.Rows(rowdata).Cells(coldata).Value = value
                Loop
                ' Only the column (down) or the row (right) advances, so every run must start
                ' level with the first one. A ragged selection stops the fill at that point.
                If Down Then
                    startpos.X += 1
                Else
                    startpos.Y += 1
                End If
            Loop While startpos.X < GrdCensus.ColumnCount And startpos.Y < GrdCensus.RowCount AndAlso GrdCensus.Rows(startpos.Y).Cells(startpos.X).Selected
        End If
        DisplaySourceText()
    End Sub

    Private Sub GrdCensus_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles GrdCensus.ColumnDisplayIndexChanged

    End Sub

    Private Sub GrdCensus_ColumnStateChanged(sender As Object, e As DataGridViewColumnStateChangedEventArgs) Handles GrdCensus.ColumnStateChanged

    End Sub


    Private Sub GrdCensus_SelectionChanged(sender As Object, e As EventArgs) Handles GrdCensus.SelectionChanged
        ' Cut and Copy need a selection; paste does not depend on one.
        tsbCut.Enabled = GrdCensus.SelectedCells.Count > 0
        tsbCopy.Enabled = tsbCut.Enabled
    End Sub

    Private Sub GrdCensus_Click(sender As Object, e As EventArgs) Handles GrdCensus.Click
        'do not use
    End Sub

    Private Sub GrdCensus_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles GrdCensus.CellMouseDown
        'do not use
    End Sub

    Private Sub GrdCensus_MouseUp(sender As Object, e As MouseEventArgs) Handles GrdCensus.MouseUp
        ' Clicking the top-left header corner always ends with nothing selected.
        If GrdCensus.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.TopLeftHeader Then
            GrdCensus.ClearSelection()
        End If
    End Sub

    Private Sub GrdCensus_ColumnDefaultCellStyleChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles GrdCensus.ColumnDefaultCellStyleChanged
        'not used
    End Sub

    Private Sub GrdCensus_ColumnContextMenuStripChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles GrdCensus.ColumnContextMenuStripChanged
        'not used
    End Sub

    Private Sub tsbUndo_Click(sender As Object, e As EventArgs) Handles tsbUndo.Click
        If UndoQueue.Count > 0 Then
            ' The current state goes onto the redo stack before the undo snapshot overwrites the
            ' grid. Redo mirrors this the other way.
            RedoQueue.Push(New clsGridSettings(GrdCensus, NameColumn))
            tsbRedo.Enabled = True
            UndoQueue.Pop.SetGrid(GrdCensus, NameColumn)
            If UndoQueue.Count = 0 Then tsbUndo.Enabled = False
            DisplayNameColumn()
            DisplaySourceText()
        End If
    End Sub

    Private Sub tsbRedo_Click(sender As Object, e As EventArgs) Handles tsbRedo.Click
        If RedoQueue.Count > 0 Then
            UndoQueue.Push(New clsGridSettings(GrdCensus, NameColumn))
            tsbUndo.Enabled = True
            RedoQueue.Pop.SetGrid(GrdCensus, NameColumn)
            If RedoQueue.Count = 0 Then tsbRedo.Enabled = False
            DisplayNameColumn()
            DisplaySourceText()
        End If
    End Sub

    Private Sub tsbCut_Click(sender As Object, e As EventArgs) Handles tsbCut.Click
        CopyToClipboardGrdCensus() 'copy the current selection to the clipboad
        ' The snapshot comes after copying but before clearing, so undo brings the cut values
        ' back.
        PushGrid()
        For i = 0 To GrdCensus.SelectedCells.Count - 1
            GrdCensus.SelectedCells(i).Value = ""
        Next
        DisplaySourceText()
    End Sub

    Private Sub CopyToClipboardGrdCensus()
        If (GrdCensus.GetCellCount(DataGridViewElementStates.Selected) > 0) Then
            Try
                'Add the selection to the clipboard. setting to data object seems 
                'to keep it on the clipboard even after the Windows app is no longer running
                Clipboard.SetDataObject(GrdCensus.GetClipboardContent())
            Catch ex As Exception
                '' Can leave the clipboard locked occasionally - don't worry about it then
            End Try
        End If

    End Sub

    Private Sub tsbCopy_Click(sender As Object, e As EventArgs) Handles tsbCopy.Click
        CopyToClipboardGrdCensus()
    End Sub

    Private Sub PasteClipboardValue()
        'Paste starting in the top left selected cell

        If GrdCensus.SelectedCells.Count > 0 Then

            PushGrid()

            'Get the starting cell to paste at
            Dim startCell As DataGridViewCell = GetStartingCell(GrdCensus)

            Dim amountOfSelectedRows As Object = GrdCensus.SelectedCells.OfType(Of DataGridViewCell).Select(Function(x) x.RowIndex).Distinct.Count

            'Get the current clipboard text
            Dim pastedValues As Dictionary(Of Integer, Dictionary(Of Integer, String)) = ClipboardValues(Clipboard.GetText)

            Dim rowIndex As Object = startCell.RowIndex
            'Loop around each row in the clipboard array
            For Each row In pastedValues.Keys
                Dim colIndex As Integer = startCell.ColumnIndex
                'Loop around each column in the clipboard array
                For Each col In pastedValues(row).Keys
                    'Check we are still within the grid 
                    If colIndex <= GrdCensus.Columns.Count - 1 And rowIndex <= GrdCensus.Rows.Count - 1 Then
                        'Paste the value in the cell
                        GrdCensus(colIndex, rowIndex).Value = Trim(pastedValues(row)(col)).Replace(vbTab, "").Replace(vbCr, "").Replace(vbLf, "")
                    End If
                    colIndex += 1
                Next
                'Increment the row index as we are now onto the next one
                rowIndex += 1
            Next

        End If
        DisplaySourceText()
    End Sub

    ''' <summary>
    ''' Get the cell that things will be pasted into
    ''' This will be the top left selected cell
    ''' </summary>
    Private Function GetStartingCell(ByVal dgView As DataGridView) As DataGridViewCell

        If dgView.SelectedCells.Count = 0 Then
            Return Nothing
        End If

        ' Row and column minimums are taken separately. With B1 and A3 selected the start is A1,
        ' even though A1 itself is not selected. Nothing is returned when no cell is selected, and
        ' callers check the count first.
        Dim rowIndex As Integer = dgView.Rows.Count - 1
        Dim colIndex As Integer = dgView.Columns.Count - 1

        'Get the top left selected cell
        For Each dgvCell As DataGridViewCell In dgView.SelectedCells
            If dgvCell.RowIndex < rowIndex Then
                rowIndex = dgvCell.RowIndex
            End If
            If dgvCell.ColumnIndex < colIndex Then
                colIndex = dgvCell.ColumnIndex
            End If
        Next
        Return dgView(colIndex, rowIndex)

    End Function

    Private Function ClipboardValues(ByVal clipboardvalue As String) As Dictionary(Of Integer, Dictionary(Of Integer, String))
        ' On .NET Framework, String.Split has no String overload, so only the first character of
        ' NewLine (CR) acts as a separator. Every later row keeps a leading LF, which the paste
        ' step trims and strips.
        Dim copiedRows() As String = clipboardvalue.Split(Environment.NewLine)
        Dim result As New Dictionary(Of Integer, Dictionary(Of Integer, String))
        '' This method assumes that each row will have the same amount of columns, as it should
        '' What was here before was failing for certain copy paste operations, this is more robust, 
        '' it also catches the error which can be thown from field.Length() if stringsplit is given a blank cell
        For i As Integer = 0 To copiedRows.Length - 1
            result(i) = New Dictionary(Of Integer, String)
            Dim row As String = copiedRows(i)
            Dim fields As String() = row.Split(vbTab)
            If fields.Length = 0 Then
                result(i)(0) = String.Empty
                Continue For
            End If

            For j As Integer = 0 To fields.Length - 1
                result(i)(j) = fields(j)
            Next
        Next

        Return result

    End Function

    Private Sub tsbPaste_Click(sender As Object, e As EventArgs) Handles tsbPaste.Click
        'not included in span width

        PasteClipboardValue()
    End Sub


    Private Sub grdCensus_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles GrdCensus.PreviewKeyDown
        ' Not included in spanwidth

        'Paste value event
        Dim pasteCtrl As Boolean = e.Modifiers = (Keys.Control) AndAlso e.KeyCode = Keys.V
        'Paste value event
        Dim pasteShiftIns As Boolean = e.Modifiers = (Keys.Shift) AndAlso e.KeyCode = Keys.Insert

        ' Modifiers must match exactly, so Ctrl+Shift+V does not count as a paste here.
        If pasteCtrl OrElse pasteShiftIns Then
            'Paste value over text
            PasteClipboardValue()
        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.Z Then
            tsbUndo.PerformClick()
        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.Y Then
            tsbRedo.PerformClick()
        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.C Then
            tsbCopy.PerformClick()
        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.X Then
            tsbCut.PerformClick()
        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.A Then
            GrdCensus.SelectAll()
        ElseIf e.KeyCode = Keys.Delete Then
            PushGrid()
            For Each i As DataGridViewCell In GrdCensus.SelectedCells
                i.Value = ""
            Next
            DisplaySourceText()
        End If
    End Sub

    Private Sub conFilter_ViewChanged() Handles conFilter.ViewChanged
        ' The layout depends on conFilter.panBottom, so it is rerun whenever the filter view
        ' changes.
        frmSourceConvert_Resize(Nothing, Nothing)
    End Sub

    Private Sub frmSourceConvert_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Order matters here: the top splitter height and the bottom splitter top both follow the
        ' filter panel, and each child is sized after its container.
        spltTop.Height = conFilter.panBottom.Bottom + 1
        SetControlSizeToRight(spltTop, 0)
        spltBottom.Top = conFilter.panBottom.Bottom + 2
        SetControlSizeToBottom(spltBottom, 0)
        SetControlSizeToRight(spltBottom, 0)

        SetControlSizeToRight(spltBottom.Panel1, 0)
        SetControlSizeToRight(spltBottom.Panel2, 0)
        conFilter.Width = spltTop.Panel1.Width
        SetControlLocationRightAligned(picHelp, 2)

        SetControlLocationToRightOfOtherControl(lblSourceConverted, lblNoWorkToDo, 1)
        SetControlSizeToRight(TabSourceText, 0)
        SetControlSizeToBottom(TabSourceText, 0)
        SetControlLocationBottomAligned(cmdFit, 1)

        SetControlSizeToRight(TabOriginal, 0)
        SetControlLocationToRightOfOtherControl(PanRTFHolder, chkAuto, 2)
        SetControlSizeToBottom(PanRTFHolder, 0)
        SetControlSizeToRight(PanRTFHolder, 0)
        SetControlSizeToBottom(txtOriginal, 0)
        SetControlSizeToRight(txtOriginal, 0)


        GrdCensus.Left = 0
        SetControlLocationToBelowOtherControl(GrdCensus, panDatePlaceAddress, 0)
        If panBeforeAfter.Visible Then
            SetControlLocationBottomAligned(panBeforeAfter, 0)
            SetControlSizeToRight(panBeforeAfter, 0)
            lblBeforeGrid.Left = 2
            SetControlLocationToRightOfOtherControl(txtPreGrid, lblBeforeGrid, 2)
            ' Example: a panel 800 wide with txtPreGrid at left 60 gives 400 - 60 - 5 = 335, so
            ' the before box ends just short of the middle.
            txtPreGrid.Width = spltBottom.Panel2.Width / 2 - txtPreGrid.Left - 5
            SetControlLocationToRightOfOtherControl(lblAfterGrid, txtPreGrid, 2)
            SetControlLocationToRightOfOtherControl(txtAfterGrid, lblAfterGrid, 2)
            SetControlSizeToRight(txtAfterGrid, 2)
            ' When the before/after panel is shown, the grid stops at its top; otherwise the grid
            ' runs to the bottom.
            GrdCensus.Height = panBeforeAfter.Top - GrdCensus.Top
        Else
            SetControlSizeToBottom(GrdCensus, 0)
        End If
        SetControlSizeToRight(GrdCensus, 0)

        SetControlSizeToRight(panDatePlaceAddress, 0)
        SetControlSizeToRight(conPlaceAddress, 2)

        SetControlLocationToBelowOtherControl(lblSourceImage, conPlaceAddress, 1)
        SetControlLocationToBelowOtherControl(lnkImages, conPlaceAddress, 1)

        SetControlLocationToBelowOtherControl(lblSourceTemplate, lblSourceImage, 4)
        SetControlLocationToBelowOtherControl(lnkSourceTemplate, lblSourceImage, 4)


        SetControlLocationToRightOfOtherControl(lnkSourceTemplate, lblSourceTemplate, 2)
        ' This is set after lnkSourceTemplate is positioned, so the two links share a left edge.
        lnkImages.Left = lnkSourceTemplate.Left

        SetControlLocationToRightOfOtherControl(ddlAutoTemplate, lblcensus, 1)
        SetControlLocationToRightOfOtherControl(ddlCensus, lblcensus, 1)
        SetControlLocationToRightOfOtherControl(txtRefID, lblcensus, 1)
    End Sub

    Private Sub TimSave_Tick(sender As Object, e As EventArgs) Handles TimSave.Tick
        lblSourceConverted.Visible = False
        ' The timer is one-shot and turns itself off after hiding the saved label.
        TimSave.Enabled = False
    End Sub





    Private Sub picHelp_Click(sender As Object, e As EventArgs) Handles picHelp.Click
        ShowHelp("270", HelpNavigator.Topic, True)
    End Sub

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            picHelp_Click(sender, Nothing)
        End If
    End Sub

    Private Sub PanSaveOptionsEnableDisable(Enabled As Boolean)
        cmdConfirm.Enabled = Enabled
        chkAutoNextSource.Enabled = Enabled
    End Sub

    Private Sub menNameColumn_Click(sender As Object, e As EventArgs) Handles menNameColumn.Click
        'do not include in span width
        If GrdCensus.SelectedColumns.Count = 1 Then
            Dim newValue As Integer = GrdCensus.SelectedColumns(0).Index
            ' Choosing the same column again pushes nothing to undo.
            If NameColumn <> newValue Then
                PushGrid()
                ' A negative NameColumn means no name column is set, so there is no old header to
                ' clear.
                If NameColumn >= 0 Then GrdCensus.Columns(NameColumn).HeaderText = ""
                NameColumn = newValue
                DisplayNameColumn()
                DisplaySourceText()
            End If
        End If
    End Sub

    Private Sub MenFillGender_Click(sender As Object, e As EventArgs) Handles MenFillGender.Click
        'do not include in span width
        If GrdCensus.SelectedColumns.Count = 1 Then
            Dim selectedColumn As Integer = GrdCensus.SelectedColumns(0).Index
            PushGrid()
            ' The loop starts at 1, so row 0 is never filled. Rows whose Tag is -1 or less are
            ' left unchanged.
            For i = 1 To GrdCensus.Rows.Count - 1
                If GrdCensus.Rows(i).Tag > -1 Then
                    GrdCensus.Rows(i).Cells(selectedColumn).Value = GL.GetIndividualGender(GrdCensus.Rows(i).Tag)
                End If
            Next
            DisplaySourceText()
        End If
    End Sub

    Private Sub conRTF_Loaded() Handles conRTF.Loaded
        conRTF.IgnoreRTFUpdate = True
        conRTF.FontRTF = New Font(Opt.GetStringValue("RTFDefaultFont", "00"), CInt(Opt.GetStringValue("RTFDefaultFontSize", "00")))
        conRTF.IgnoreRTFUpdate = False


    End Sub

    Private Sub txtOther_TextChanged(sender As Object, e As EventArgs) Handles txtOther.TextChanged
        'may want to not try to display everytime other data changes as it will be called so many times but will suffice for now
        DisplaySourceText()
    End Sub

    Private Sub txtDate_TextChanged(sender As Object, e As EventArgs) Handles txtDate.TextChanged
        'may want to not try to display everytime other data changes as it will be called so many times but will suffice for now
        DisplaySourceText()
    End Sub

    Private Sub conPlaceAddress_KeyPressed() Handles conPlaceAddress.KeyPressed
        DisplaySourceText()
    End Sub

    Public Sub GrdCensus_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles GrdCensus.EditingControlShowing

        ' The grid reuses its editing control between cells, so the handlers are removed before
        ' being added again to keep exactly one of each. The long-press state is reset for every
        ' edit.
        RemoveHandler GrdCensus.EditingControl.KeyDown, AddressOf GrdCensusOnKeyDown
        RemoveHandler GrdCensus.EditingControl.KeyUp, AddressOf GrdCensusOnKeyUp
        RemoveHandler GrdCensus.EditingControl.KeyPress, AddressOf GrdCensusOnKeyPress
        GrdCensustextplacedown = False
        GrdCensusCurrentKeyDown = ""
        GrdCensusInsertPressed = False
        GrdCensuslastkeydownpos = 0
        GrdCensusIgnoreKeyDown = False
        AddHandler GrdCensus.EditingControl.KeyDown, AddressOf GrdCensusOnKeyDown
        AddHandler GrdCensus.EditingControl.KeyUp, AddressOf GrdCensusOnKeyUp
        AddHandler GrdCensus.EditingControl.KeyPress, AddressOf GrdCensusOnKeyPress
    End Sub

    Protected Sub GrdCensusOnKeyDown(Sender As Object, e As KeyEventArgs)

        If GrdCensusIgnoreKeyDown Then
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub


    Private Sub GrdCensusOnKeyUp(Sender As Object, e As KeyEventArgs)
        If GrdCensusIgnoreKeyDown Then
            GrdCensusIgnoreKeyDown = False
            Exit Sub
        End If

        GrdCensustextplacedown = False
        GrdCensusInsertPressed = e.KeyCode = Keys.Insert

    End Sub

    Private Sub GrdCensusOnKeyPress(Sender As Object, e As KeyPressEventArgs)

        ' A second KeyPress with the same character before any KeyUp means the key is being held
        ' and is auto-repeating. That long press opens the accent dialog instead of typing the
        ' repeat. The check is skipped straight after Insert is released.
        If (Not GrdCensusInsertPressed) And GrdCensusCurrentKeyDown <> "" And GrdCensustextplacedown = True And e.KeyChar = GrdCensusCurrentKeyDown Then
            ' This flag is True only while the dialog runs, so key events that reach the editing
            ' control meanwhile are swallowed by GrdCensusOnKeyDown.
            GrdCensusIgnoreKeyDown = True
            e.Handled = True

            Try
                If Opt.Accents.ContainsKey(e.KeyChar) Or Char.IsLetter(e.KeyChar) Then
                    If Sender.SelectionLength > 0 Then
                        Sender.SelectedText = ""
                    End If
                    Dim selectionStart As Integer = Sender.SelectionStart
                    Dim dlgAccent As frmAccentDialog
                    ' While the dialog is open, the first typed character at the saved index is
                    ' swapped for a marker. Example: "ab" with "e" held gives "abe", saved index 2
                    ' and caret 3, so the text becomes "ab▲".
                    Sender.Text = Sender.Text.Substring(0, GrdCensuslastkeydownpos) & "▲" & Sender.Text.Substring(GrdCensuslastkeydownpos + 1)
                    dlgAccent = ShowDialogFormAccent(Me, Sender, e, selectionStart, True)
                    ' The caret sat just after the first typed character, so selectionStart - 1 is
                    ' the marker's index. In the example, index 2 gets the chosen character.
                    ' Setting Text moves the caret, so it is put back on the next line.
                    Sender.Text = Sender.Text.Substring(0, selectionStart - 1) & dlgAccent.SelectedCharacter & Sender.Text.Substring(selectionStart)
                    Sender.SelectionStart = selectionStart
                    dlgAccent.Dispose()
                    dlgAccent = Nothing
                End If
            Catch ex As Exception

            End Try
            'we handled it above

            GrdCensustextplacedown = False
            GrdCensusIgnoreKeyDown = False
            GrdCensuslastkeydownpos = 0
        End If


        ' KeyPress fires before the character is inserted, so the caret position saved here is the
        ' index the typed character will occupy.
        If Not e.Handled Then
            GrdCensustextplacedown = True
            GrdCensusCurrentKeyDown = e.KeyChar
            GrdCensuslastkeydownpos = Sender.SelectionStart
        End If

    End Sub

    Private Sub spltTop_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles spltTop.SplitterMoved
        'do not include in span width
        frmSourceConvert_Resize(Nothing, Nothing)
    End Sub

    Private Sub frmSourceConvert_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        'do not include in span width
        frmSourceConvert_Resize(Nothing, Nothing)
    End Sub


    Private Sub TabSourceText_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabSourceText.DrawItem

        DrawTabColor(sender, e, ColourSchemeCurrent.ColourForm, ColourSchemeCurrent.ColourText, ColourSchemeCurrent.ColourForm, ColourSchemeCurrent.ColourText, ColourSchemeCurrent.ColourForm)

    End Sub

    Private Sub frmSourceConvert_DpiChanged(sender As Object, e As DpiChangedEventArgs)
        ' The grid font is scaled by the ratio to the last DPI applied. Example: 9pt moving from
        ' 96 to 144 gives 13.5pt.
        If PreviousScalingApplied <> DeviceDpi Then
            Dim NewFont As Font = New Font(Font.FontFamily, CSng(Font.Size * (DeviceDpi / PreviousScalingApplied)), Font.Style, GraphicsUnit.Point, Font.GdiCharSet)
            PreviousScalingApplied = DeviceDpi
            GrdCensus.Font = NewFont
        End If
        ' An RTF edit flagged within three seconds of a DPI change is treated as caused by the
        ' font change and reverted.
        If RTFTextManuallyEdited Then
            If DateDiff(DateInterval.Second, RTFTextManuallyEditedTime, Now) < 3 Then
                'was probably an automatic change caused by font value being set. reset the font back to the previous font, annoying. If there is a non-graphic way to it would make more sence 
                RTFTextManuallyEdited = RTFTextManuallyEditedPreviousValue
                'reset font changes in rtf control and rtftext which will probably alter font size on generation or touchscreen. Also check the current auto status if currently on auto then if it was the font size reset status need to restart it.
                If RTFTextManuallyEditedPreviousAutoStatus Then
                    ' When auto was on, the text is regenerated and refitted instead of restoring
                    ' the saved text.
                    chkAuto.Checked = True
                    DisplaySourceText()
                    FitPerform()
                Else
                    conRTF.IgnoreRTFUpdate = True
                    conRTF.TextRTF = RTFTextManuallyEditedPreviousText
                    conRTF.IgnoreRTFUpdate = False
                End If
            End If
        End If

    End Sub

    Partial Private Class clsGridSettings

        Private ReadOnly Property RowCount As Integer
            Get
                RowCount = Me.dgrid.Count
            End Get
        End Property

        Private ReadOnly Property ColumnCount As Integer
            Get
                ' The column count comes from the first row, and an empty snapshot gives 0.
                ColumnCount = If(Me.dgrid.Count > 0, Me.dgrid(0).Count, 0)
            End Get
        End Property

    End Class
End Class
