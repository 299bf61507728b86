' Drives the census grid and save step of the source conversion form. The user splits cells,
' inserts or deletes rows and columns, adds a header row and links rows to individuals. Each
' change calls PushGrid once before the first edit, keeps the NameColumn index in step with column
' moves, and then calls DisplaySourceText to rebuild the automatic text from the grid. Row 0 holds
' the column titles, and a row's Tag holds the linked individual's ID as text. The Confirm button
' checks the entry, writes the source text, template and repositories, then backs up and rewrites
' the GEDCOM file and logs the change.
Imports RESX = AncestralSources.My.Resources.ASResources

Partial Public Class frmSourceConvert
    Inherits System.Windows.Forms.Form

    Private Sub GrdCensus_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GrdCensus.CellEndEdit
        ' The split buttons read the grid's live editing TextBox, so they are switched off once
        ' editing ends; the source text is then rebuilt from the committed value.
        tsbLeftSplit.Enabled = False
        tsbRightSplit.Enabled = False
        DisplaySourceText()
    End Sub


    Private Sub tsbRightSplit_Click(sender As System.Object, e As System.EventArgs) Handles tsbRightSplit.Click
        Dim KeepSplitText As String
        Dim ActiveCell As DataGridViewCell
        Dim ActiveTextBox As TextBox

        ActiveCell = GrdCensus.CurrentCell
        ' A right split moves text into the next column, so it is refused in the last column.
        If ActiveCell.ColumnIndex >= GrdCensus.ColumnCount - 1 Then Exit Sub

        PushGrid()

        ActiveTextBox = CType(GrdCensus.EditingControl, TextBox)

        ' A split happens only when there is a bare caret strictly inside the text. A caret at 0
        ' or at the end, or any highlighted selection, leaves both cells unchanged.
        If ActiveTextBox.SelectionLength = 0 And ActiveTextBox.SelectionStart > 0 And ActiveTextBox.SelectionStart < ActiveTextBox.Text.Length Then

            ' Worked example: the text is "John Smith" with the caret at 5 and the next cell holds
            ' "Head". This cell keeps "John " (untrimmed) and the next becomes "Smith Head",
            ' because the moved part is trimmed and joined to the old value with one space.
            KeepSplitText = ActiveTextBox.Text.Substring(ActiveTextBox.SelectionStart)
            ActiveTextBox.Text = ActiveTextBox.Text.Substring(0, ActiveTextBox.SelectionStart)
            Me.GrdCensus.Rows(ActiveCell.RowIndex).Cells(ActiveCell.ColumnIndex + 1).Value = KeepSplitText.Trim & " " & Me.GrdCensus.Rows(ActiveCell.RowIndex).Cells(ActiveCell.ColumnIndex + 1).Value
            ' Moving the current cell ends the edit, which commits the shortened text and raises
            ' CellEndEdit.
            Me.GrdCensus.CurrentCell = Me.GrdCensus.Rows(ActiveCell.RowIndex).Cells(ActiveCell.ColumnIndex + 1)
        End If

        ' When automatic mode is on, FitPerform trims both cells and drops any column left empty.
        FitPerform()
        DisplaySourceText()
    End Sub

    Private Sub DisplaySourceText()

        ' Text is only regenerated when converting to rich text with a template chosen and
        ' automatic mode ticked. Otherwise the existing text, which may have been edited by hand,
        ' is left alone.
        If ConvertRTF = True Then
            If ddlAutoTemplate.SelectedIndex > -1 And chkAuto.Checked Then
                Dim Individuals As New Hashtable
                Dim AutoText As clsAutoText.clsAutoTextTemplate
                AutoText = CType(ddlAutoTemplate.SelectedItem, clsAutoText.clsAutoTextTemplate)
                ' The row count passed is the grid's row count less two, floored at zero. For
                ' example, 5 rows give 3, while 2 rows or 1 row give 0 rather than a negative
                ' number.
                AutoTextGedcom = AutoTextFunctions.ParseTextStringFromTemplate(AutoText, True, If(Me.GrdCensus.Rows.Count <= 2, 0, Me.GrdCensus.Rows.Count - 2), Me)
                ' Both the plain result (AutoTextGedcom) and its rich-text rendering (AutoTextRTF)
                ' are kept. cmdConfirm_Click compares the box against AutoTextRTF to tell whether
                ' the text is still exactly what the template produced.
                conRTF.TextPlain = AutoTextGedcom
                AutoTextRTF = conRTF.TextRTF

            End If
        End If
    End Sub


    Private Sub ddlAutoTemplate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlAutoTemplate.SelectedIndexChanged
        If ddlAutoTemplate.SelectedIndex > -1 Then
            DisplaySourceText()
            ' The template choice is stored per entry type, and it is written only when it differs
            ' from the stored value.
            If Opt.GetStringValue("SourceConvertAutoTemplate", CurrentEntryType) <> CType(ddlAutoTemplate.SelectedItem, clsAutoText.clsAutoTextTemplate).ToString Then
                Opt.SetStringValue("SourceConvertAutoTemplate", CType(ddlAutoTemplate.SelectedItem, clsAutoText.clsAutoTextTemplate).ToString, CurrentEntryType, True, True)
            End If
        End If
    End Sub

    Private Sub GrdCensus_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GrdCensus.CellContentClick

    End Sub

    Private Sub GrdCensus_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GrdCensus.CellValueChanged

    End Sub

    Private Sub TabEdited_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub SetNameColumn()
        Dim i As Integer
        If Opt.GetBooleanValue("RTFLinkIndividuals", "00") = True Then
            ' A NameColumn of 0 or below triggers a fresh search. A column already found at index
            ' 0 is therefore looked for again, which finds the same first match.
            If NameColumn <= 0 Then
                If GrdCensus.Rows.Count >= 1 Then
                    If GrdCensus.Rows(0).Cells IsNot Nothing Then
                        For i = 0 To GrdCensus.Rows(0).Cells.Count - 1
                            If GrdCensus.Rows(0).Cells(i).Value IsNot Nothing Then
                                ' The match is case-insensitive and on a substring. A title such
                                ' as "Surname" or "NAME OF PERSON" selects its column, and the
                                ' first matching column from the left wins.
                                If GrdCensus.Rows(0).Cells(i).Value.ToString.ToLower.Contains("name") = True Then
                                    NameColumn = i
                                    DisplayNameColumn()
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                End If
            Else
                DisplayNameColumn()
            End If
        End If
    End Sub

    Private Sub DisplayNameColumn()
        If Opt.GetBooleanValue("RTFLinkIndividuals", "00") = True And NameColumn >= 0 Then
            ' The name column is marked by replacing its header text with an asterisk. This
            ' happens only while linking individuals is switched on and a name column is known.
            GrdCensus.Columns(NameColumn).HeaderText = "*"
        End If
    End Sub

    Private Sub TabSourceText_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabSourceText.SelectedIndexChanged
        If TabSourceText.SelectedTab Is TabRTF Or TabSourceText.SelectedTab Is TabOriginal Then
            Lanlevo_Sources_Functions.SetControlSizeToBottom(PanRTFHolder, 0)
            Lanlevo_Sources_Functions.SetControlSizeToRight(PanRTFHolder, 0)
            Lanlevo_Sources_Functions.SetControlSizeToBottom(txtOriginal, 0)
            Lanlevo_Sources_Functions.SetControlSizeToRight(txtOriginal, 0)

            ' Switching to either text tab resizes the rich-text holder and the original-text box,
            ' then refreshes the generated text.
            DisplaySourceText()
        End If
    End Sub

    Public Function GetNameColumn() As Integer
        Return NameColumn
    End Function

    Public Function GetIndividualID(RowNum As Integer) As Long
        ' The result is -1 when the row has no Tag or its Tag is not numeric. This includes the
        ' empty-string Tag given to rows inserted by tsbInsertColumn_Click.
        Dim IntegerID As Long = -1

        If GrdCensus.Rows.Item(RowNum).Tag IsNot Nothing Then
            If IsNumeric(GrdCensus.Rows.Item(RowNum).Tag) Then
                IntegerID = CLng(GrdCensus.Rows.Item(RowNum).Tag)
            End If
        End If
        Return IntegerID
    End Function

    Private Sub GrdCensus_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles GrdCensus.ColumnHeaderMouseClick
        ' Either mouse button puts the grid into whole-column selection. It also swaps the toolbar
        ' images to the column versions, so the shared insert and delete buttons then act on
        ' columns.
        If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then
            If GrdCensus.SelectionMode <> DataGridViewSelectionMode.ColumnHeaderSelect Then
                'It might be that the user has previously selected specific cells or rows
                'so select the whole column
                GrdCensus.ClearSelection()
                GrdCensus.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
                GrdCensus.Columns(e.ColumnIndex).Selected = True
            End If
            tsbInsertColumn.Image = RESX.InsertColumn
            tsbDeleteColumn.Image = RESX.DeleteColumn

        End If


        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click always reselects just the clicked column, even if column selection
            ' mode was already active, so the context menu applies to one column.
            GrdCensus.ClearSelection()
            GrdCensus.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
            GrdCensus.Columns(e.ColumnIndex).Selected = True
            With (GrdCensus.GetCellDisplayRectangle(e.ColumnIndex, 0, False))
                ' The menu is placed at the right edge of the column's first cell, moved up by the
                ' header height so it appears level with the column header.
                ContextMenuColumnHeader.Show(GrdCensus, .Right, .Top - GrdCensus.ColumnHeadersHeight)
            End With
        End If
    End Sub


    Private Sub tsbInsertColumn_Click(sender As System.Object, e As System.EventArgs) Handles tsbInsertColumn.Click
        Dim RowsPresent As Boolean = False
        Dim RowCount As Integer = GrdCensus.Rows.Count - 1
        Dim FirstRowInserted As Boolean = False

        Dim i As Integer = 0
        ' Selected rows take priority over columns. If any row is selected, blank rows are
        ' inserted and the column pass further down is skipped.
        While i <= RowCount
            If GrdCensus.Rows(i).Selected = True Then
                If Not RowsPresent Then
                    PushGrid()
                    RowsPresent = True
                End If
                ' Inserting at i pushes the selected row down to i+1. The extra increment below
                ' skips over it. For example, with rows 1 and 3 selected, the inserts land at 1
                ' and then at 4, which is where the old row 3 now sits. RowCount grows to keep the
                ' loop bound on the last row.
                GrdCensus.Rows.Insert(i)
                ' An empty Tag marks the new row as linked to no individual. GetIndividualID
                ' returns -1 for it, and DisplayContextMenu treats it as unselected.
                GrdCensus.Rows(i).Tag = ""
                ' A row inserted at index 0 becomes the new title row, so it is highlighted.
                ' Individuals are matched again once the loop finishes.
                If i = 0 Then
                    HighlightFirstRow()
                    FirstRowInserted = True
                End If
                RowCount += 1
                i += 1
            End If
            i += 1
        End While

        If FirstRowInserted Then
            MatchIndividuals()
        End If

        If Not RowsPresent Then
            Dim ColumnCount As Integer = GrdCensus.Columns.Count - 1
            i = 0
            While i <= ColumnCount
                If GrdCensus.Columns(i).Selected = True Then
                    If Not RowsPresent Then
                        PushGrid()
                        RowsPresent = True
                    End If
                    ' Inserting at i shifts column i and everything right of it. A name column at
                    ' or after i therefore moves up by one: NameColumn 2 with an insert at 2
                    ' becomes 3.
                    If NameColumn >= i Then
                        NameColumn += 1
                    End If
                    GrdCensus.Columns.Insert(i, CreateGridColumn)
                    ColumnCount += 1
                    ' Same double step as the row loop: the selected column now sits at i+1 and is
                    ' stepped over.
                    i += 1
                End If
                i += 1
            End While
            HighlightFirstRow()
        End If

        DisplaySourceText()

    End Sub

    Private Sub tsbDeleteColumn_Click(sender As System.Object, e As System.EventArgs) Handles tsbDeleteColumn.Click
        Dim RowsPresent As Boolean = False

        ' Rows are removed from the bottom upward, so the indices not yet visited still point at
        ' the same rows. As with insertion, selected rows win and columns are only deleted when no
        ' row was selected.
        For i As Integer = GrdCensus.Rows.Count - 1 To 0 Step -1
            If GrdCensus.Rows(i).Selected = True Then
                If Not RowsPresent Then
                    PushGrid()
                    RowsPresent = True
                End If
                GrdCensus.Rows.RemoveAt(i)
            End If
        Next

        If Not RowsPresent Then
            For i As Integer = GrdCensus.ColumnCount - 1 To 0 Step -1
                If GrdCensus.Columns(i).Selected = True Then
                    If Not RowsPresent Then
                        PushGrid()
                        RowsPresent = True
                    End If
                    GrdCensus.Columns.RemoveAt(i)

                    ' Deleting the name column clears NameColumn to -1. Deleting a column to its
                    ' left shifts it down by one.
                    If NameColumn = i Then
                        NameColumn = -1
                    ElseIf NameColumn > i Then
                        NameColumn -= 1
                    End If
                End If
            Next
        End If

        DisplaySourceText()
    End Sub

    Private Sub GrdCensus_ColumnWidthChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles GrdCensus.ColumnWidthChanged
        DisplaySourceText()
    End Sub

    Private Sub tssInsertHeaders_ButtonClick(sender As Object, e As EventArgs) Handles tssInsertHeaders.ButtonClick
        Dim ElementCount As Integer
        Dim Element As modSourceCensusRoutines.strucCensusColumns
        Dim NewRow As DataGridViewRow
        Dim Census As clsCensus

        If ddlCensus.SelectedItem Is Nothing Then Exit Sub
        PushGrid()
        Census = CType(ddlCensus.SelectedItem, clsCensus)
        ' Columns are only added, never removed. The grid grows until it has one column per census
        ' column, and a grid already wider keeps its extra columns, whose title cells stay empty.
        For Count As Integer = GrdCensus.ColumnCount To Census.Columns.Count - 1 Step 1
            Census.ReturnCensusColumnDetails(Count)
            AddGridColumn(GrdCensus, -1)
        Next
        NewRow = New DataGridViewRow
        NewRow.CreateCells(GrdCensus)
        ElementCount = 0
        ' The title row is filled in census-column order using each column's short title.
        ' NameColumn is set to the index of the column of name type.
        For Each Element In Census.Columns
            If Element.Column = modSourceCensusRoutines.EnumCensusColumns.cName Then
                NameColumn = ElementCount
                DisplayNameColumn()
            End If
            NewRow.Cells(ElementCount).Value = Element.ShortTitle
            ElementCount = ElementCount + 1
        Next

        ' The title row goes in at index 0, above any existing rows. It is highlighted before
        ' individuals are matched against the rows beneath it.
        GrdCensus.Rows.Insert(0, NewRow)

        HighlightFirstRow()

        MatchIndividuals()

        FitPerform()

        DisplaySourceText()

    End Sub

    Private Sub tsmGedcomCensusInsert_Click(sender As Object, e As EventArgs) Handles tsmGedcomCensusInsert.Click
        Dim NewRow As DataGridViewRow

        ' A census must be chosen even though this fixed six-column title set does not use it.
        If ddlCensus.SelectedItem Is Nothing Then Exit Sub
        PushGrid()

        ' The grid is padded to at least six columns. With 4 columns the loop runs from 0 to 1 and
        ' adds two; with 6 or more it adds none.
        For Count As Integer = 0 To 6 - GrdCensus.ColumnCount - 1
            AddGridColumn(GrdCensus, -1)
        Next

        NewRow = New DataGridViewRow
        NewRow.CreateCells(GrdCensus)
        NewRow.Cells(0).Value = "Name"
        NewRow.Cells(1).Value = "Related"
        NewRow.Cells(2).Value = "Cond"
        NewRow.Cells(3).Value = "Age"
        NewRow.Cells(4).Value = "Occupation"
        NewRow.Cells(5).Value = "Birth Place"

        GrdCensus.Rows.Insert(0, NewRow)

        HighlightFirstRow()

        MatchIndividuals()

        DisplaySourceText()

        ' The name column defaults to the first column only if none was known. An existing
        ' NameColumn is kept even though "Name" is written into column 0.
        If NameColumn < 0 Then NameColumn = 0

        DisplayNameColumn()

    End Sub

    Private Sub cmdConfirm_Click(sender As System.Object, e As System.EventArgs) Handles cmdConfirm.Click

        ImageViewerOnTopCheckBefore()

        'Reset the form load plan
        SourceConvertFormReloadRequired = False

        ' A rich-text conversion is refused while the box holds fewer than 10 characters.
        If ConvertRTF = True And conRTF.rtfSource.TextLength < 10 Then
            ASMessageBox("You need to enter the rich-text version of your census entry before saving", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        If lnkSourceTemplate.Enabled = True Then
            ' Two cases are handled here. With no saved template data, a direct conversion is
            ' blocked and a rich-text conversion asks to confirm. With saved but partial data, a
            ' warning appears only when the TemplatedSourcesWarn option is 0. Cancel reopens the
            ' template dialog instead of saving.
            If SourceTemplateToAdd Is Nothing OrElse SourceTemplateToAdd.DataSaved = False Then
                If ConvertRTF = False Then
                    'If the user has come here by right-clicking on the text and directly converting to a source without filling in the templated source fields
                    ASMessageBox("You haven't saved any information into the fields of the source template.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                Else
                    If ASMessageBox("You haven't saved any information into the fields of the source template. Are you sure you want to save the entry without this information? " & vbNewLine & "Press Cancel to go back and enter this information, otherwise this entry will not be converted to a templated source.", "Ancestral Sources",
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = System.Windows.Forms.DialogResult.Cancel Then
                        lnkSourceTemplate_LinkClicked(Nothing, Nothing)

                        Exit Sub
                    End If
                End If
            ElseIf Opt.GetIntegerValue("TemplatedSourcesWarn", "00") = 0 And AllFieldsSaved(False) = False Then
                'We need to check if the user wants to save with missing fields....
                If ASMessageBox("You haven't entered data into ALL fields in the source template. Are you sure you want to save without entering data into all fields of the source template?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing) = System.Windows.Forms.DialogResult.Cancel Then
                    lnkSourceTemplate_LinkClicked(Nothing, Nothing)
                    Exit Sub
                End If

            End If
        End If

        ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asSourceEdit, conFilter.SelectedSourceID, "", True)

        If ConvertRTF Then
            ' Mono's RichTextBox drops the census table and the linked names of the template's text,
            ' so there the template's text is saved while the box holds just what the template put in,
            ' its lines ending in CRLF as the box gives them (lines read from AutoText.xml end in LF).
            GL.replaceSourceText(conFilter.SelectedSourceID, If(RunningOnMono AndAlso conRTF.TextRTF = AutoTextRTF, AutoTextGedcom.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf), conRTF.TextPlain).TrimEnd)
            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asSourceEdit, conFilter.SelectedSourceID, clsLog.EntryTypesEnum.asSourceConvertedToRTF, "")
        End If


        If SourceTemplateToAdd IsNot Nothing AndAlso SourceTemplateToAdd.DataSaved Then
            'Remove all repositories 
            GL.RemoveAllRepositoriesFromSource(conFilter.SelectedSourceID)

            'Save the repository information in the details box
            Dim DoIt As Boolean = False
            If Opt.GetBooleanValue("TemplatedSourcesDuplicateRepository", "00") = True Then
                DoIt = True
            Else
                'The user doesn't want a duplicate repository.
                'We need to only add the repository if there is not one in the template
                If SourceTemplateToAdd.ContainsRepository = False Then DoIt = True
            End If
            SaveRepositoryInformation(conFilter.SelectedSourceID, DoIt)

            SourceTemplateToAdd.SaveSourceTemplateToSource(GL, conFilter.SelectedSourceID)


            If SourceTemplateToAdd.HasCitationFields Then
                'Add in the citation codes to all citations
                GL.AddSourceTemplateCitationToAllSourceCitations(conFilter.SelectedSourceID, SourceTemplateToAdd)
            End If

            ' Option value 0 skips this step, value 1 is passed on as 0, and any larger value is
            ' passed unchanged.
            If Opt.GetIntegerValue("TemplatedSourcesTitleOption", "00") > 0 Then
                Dim i = Opt.GetIntegerValue("TemplatedSourcesTitleOption", "00")
                If i = 1 Then i = 0
                GL.AddTemplatedSourcesTitleOption(conFilter.SelectedSourceID, i)
            End If

            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asSourceEdit, conFilter.SelectedSourceID, clsLog.EntryTypesEnum.asSourceConvertedToTemplate, "")


        End If


        'Now save the file. Note that this directly calls updating the treeview
        If SaveData() = True Then

            If ddlCensus.SelectedItem IsNot Nothing Then
                ' The chosen census country is captured before ClearEntry resets the entry.
                PreviousCountry = CType(ddlCensus.SelectedItem, clsCensus).Country
            End If
            ClearEntry()
            conFilter.SourceUpdated(chkAutoNextSource.Checked)
            lblSourceConverted.Visible = True
            TimSave.Enabled = True
            ' When no further source is selected after the update, the image viewer is closed.
            If conFilter.SelectedSourceID = -1 And ImageForm IsNot Nothing Then ImageForm.Close()

            ImageViewerOnTopCheckAfter()
        Else
            'The user has decided to cancel out of the conversion.
            'The nature of doing this is to reload the Census entry 
            'AND not reload the image
            SourceConvertFormReloadRequired = True
            Me.Close()
        End If

    End Sub


    Private Function SaveData() As Boolean
        ' Without a successful backup the file is not written at all, and the method returns
        ' False.
        If BackupFile(CurrentGEDCOMFilePath) = True Then

            'WRITE the file
            If GL.WriteFile(CurrentGEDCOMFilePath, Me) <> True Then

                'If there is an error, file will NOT be written
                'BUT the OLD file may or may not exist
                If FileIO.FileSystem.FileExists(CurrentGEDCOMFilePath) = True Then
                    ' The write failed but a file still exists at the path, so False sends
                    ' cmdConfirm_Click down its reload-and-close path.
                    Return False
                Else
                    ' With the write failed and no file left at the path, the user is warned and
                    ' End stops the whole application at once.
                    ASMessageBox("The file could not be created and the original file no longer exists. " &
                                "This is a serious error. This entry will be lost.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                    End
                End If
            Else
                ' The log is saved only after a successful write, keyed to the entry type and file
                ' path.
                ASLog.SetMainLogInfo(CurrentEntryType, CurrentGEDCOMFilePath)
                ASLog.SaveToXML()
            End If
        Else
            Return False
        End If
        Return True
    End Function


    Private Sub lnkText_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkText.LinkClicked
        Dim frmTextProperty As FrmNoteText
        Dim RTFText As String

        RTFText = conRTF.GetGedcomText()

        frmTextProperty = New FrmNoteText
        frmTextProperty.StartPosition = FormStartPosition.WindowsDefaultLocation
        frmTextProperty.Owner = Me

        ImageViewerOnTopCheckBefore()

        'The TRUE says that this is RTF
        frmTextProperty.ShowDialog(Me, True, RTFText, True)

        ImageViewerOnTopCheckAfter()

        frmTextProperty.Dispose()

        ' Any change made in the dialog marks the text as edited by hand. It also turns automatic
        ' mode off, so DisplaySourceText stops overwriting the edited text.
        If conRTF.GetGedcomText() <> RTFText Then
            RTFTextManuallyEdited = True
            If chkAuto.Checked Then chkAuto.Checked = False
        End If

    End Sub

    Private Sub conRTF_TextUpdated() Handles conRTF.TextUpdated
        ''The Autotext may change during the processing
        ''This code means that the autotext is unaffected by
        ''manual changes AND the manual changes aren't
        ''wrongly cleared by the change to the text

        RTFTextManuallyEditedPreviousAutoStatus = chkAuto.Checked
        ' The automatic-mode flag, edit time, previous edited flag and text are captured before
        ' the text is marked as hand-edited.
        RTFTextManuallyEditedTime = Now
        RTFTextManuallyEditedPreviousValue = RTFTextManuallyEdited
        RTFTextManuallyEdited = True

        ' Unchecking raises chkAuto_CheckedChanged, which hides the Fit button.
        If chkAuto.Checked Then chkAuto.Checked = False

        RTFTextManuallyEditedPreviousText = conRTF.TextRTF

    End Sub



    Private Sub frmSourceConvert_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ASImages.ClearImages()
        If ImageForm IsNot Nothing AndAlso ImageForm.IsDisposed = False Then ImageForm.Close()
    End Sub

    Private Sub spltBottom_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles spltBottom.SplitterMoved
        frmSourceConvert_Resize(Nothing, Nothing)
    End Sub

    Private Sub txtRefID_TextChanged(sender As Object, e As EventArgs) Handles txtRefID.TextChanged
        DisplaySourceText()

    End Sub

    Private Sub TabOriginal_Click(sender As Object, e As EventArgs) Handles TabOriginal.Click

    End Sub

    Private Sub lnkPlainText_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPlainText.LinkClicked

        Dim frmTextProperty As FrmNoteText
        Dim RTFText As String

        ' The original text is shown in the editor without trailing whitespace. Nothing from the
        ' dialog is copied back to txtOriginal here.
        RTFText = txtOriginal.Text.TrimEnd

        frmTextProperty = New FrmNoteText
        frmTextProperty.StartPosition = FormStartPosition.WindowsDefaultLocation
        frmTextProperty.Owner = Me

        ImageViewerOnTopCheckBefore()
        'The FALSE says that this is NOT RTF
        frmTextProperty.ShowDialog(Me, True, RTFText, False)

        ImageViewerOnTopCheckAfter()

        frmTextProperty.Dispose()
    End Sub


    Private Sub cmdScan_Click(sender As Object, e As EventArgs) Handles cmdScan.Click
        ProcessSource(txtOriginal.Text)
    End Sub


    Private Sub chkAuto_CheckedChanged(sender As Object, e As EventArgs) Handles chkAuto.CheckedChanged
        If chkAuto.Checked Then
            ' Fit is offered only in automatic mode, the only mode in which FitPerform does
            ' anything.
            cmdFit.Visible = True
        Else

            cmdFit.Visible = False
        End If
    End Sub

    Private Sub cmdFit_Click(sender As Object, e As EventArgs) Handles cmdFit.Click
        FitClicked = True
        FitPerform()
        DisplaySourceText()
    End Sub

    Private Sub FitPerform()
        If chkAuto.Checked Then
            ' Columns are walked from right to left so that removing one does not shift the
            ' indices still to be checked.
            For ColumnCount As Integer = GrdCensus.ColumnCount - 1 To 0 Step -1
                Dim ShouldIRemoveTheColumn As Boolean = True
                ' The last grid row is never inspected. Row 0 is, so a column with a title in the
                ' title row counts as non-empty and is kept.
                For RowCount As Integer = 0 To GrdCensus.RowCount - 2
                    If IsNullString(GrdCensus(ColumnCount, RowCount).Value) <> "" Then
                        'This column has at least one value
                        GrdCensus(ColumnCount, RowCount).Value = GrdCensus(ColumnCount, RowCount).Value.ToString.Trim
                        ShouldIRemoveTheColumn = False
                    End If
                Next
                If ShouldIRemoveTheColumn Then
                    GrdCensus.Columns.RemoveAt(ColumnCount)
                    If NameColumn = ColumnCount Then
                        NameColumn = -1
                    ElseIf NameColumn > ColumnCount Then
                        NameColumn -= 1
                    End If
                End If
            Next

            If GrdCensus.Columns.Count >= 1 Then
                ' ColumnSizeMode 0 sizes columns to fit every cell including the header. Any other
                ' value ignores the header text.
                If Opt.GetIntegerValue("ColumnSizeMode", "01") = 0 Then
                    GrdCensus.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                Else
                    GrdCensus.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader)
                End If
            End If
        End If
    End Sub


    Private Sub lnkImages_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkImages.LinkClicked


        ' A single viewer instance is reused. A new one is created only when none exists or the
        ' previous one was disposed; otherwise the open one gets focus.
        If IsNothing(ImageForm) OrElse ImageForm.IsDisposed Then
            ImageFormSelectionType = 1
            ImageForm = New frmImageViewer
            ChangeStartUpPositionIfNecessary(ImageForm, frmMain)
            ImageForm.Show()
        Else
            ImageForm.Focus()
        End If

    End Sub

    Private Sub lnkSourceTemplate_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSourceTemplate.LinkClicked
        ImageViewerOnTopCheckBefore()

        ' The template dialog is told which form called it before it opens. It runs modally and is
        ' disposed once it closes.
        SourceTemplateFormCallingForm = Me
        frmSourceTemplate.ShowDialog(True, -2)
        frmSourceTemplate.Dispose()

        ImageViewerOnTopCheckAfter()
    End Sub


    Private Sub GrdCensus_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles GrdCensus.RowHeaderMouseClick
        ' A left click switches to whole-row selection and swaps the toolbar images to the row
        ' versions, so the shared insert and delete buttons then act on rows.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If GrdCensus.SelectionMode <> DataGridViewSelectionMode.RowHeaderSelect Then
                'It might be that the user has previously selected specific cells or rows
                'so select the whole row
                GrdCensus.ClearSelection()
                GrdCensus.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                GrdCensus.Rows(e.RowIndex).Selected = True
            End If
            tsbInsertColumn.Image = RESX.InsertRow
            tsbDeleteColumn.Image = RESX.DeleteRow
            Exit Sub
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The individuals menu is offered only for rows after row 0, since row 0 holds the
            ' titles.
            If GrdCensus.Rows.Count > 1 And e.RowIndex > 0 Then
                GrdCensus.ClearSelection()
                GrdCensus.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                GrdCensus.Rows(e.RowIndex).Selected = True
                DisplayContextMenu(CStr(GrdCensus.Rows(e.RowIndex).Tag))

                With (GrdCensus.GetCellDisplayRectangle(0, e.RowIndex, False))
                    ContextMenuCensusIndividuals.Show(GrdCensus, .Left, .Bottom)
                End With
            End If
        End If
    End Sub

    Private Sub DisplayContextMenu(ByVal SelectedRowPersonID As String)
        Dim item As ToolStripMenuItem
        Dim CurrentlySelectedIndividual As Long = -1
        Dim found As Boolean
        Dim sel As String = SelectedRowPersonID

        ' An empty Tag leaves the current individual at -1, so no menu item is highlighted. A
        ' non-empty Tag must be numeric for CLng to succeed.
        If sel <> "" Then
            CurrentlySelectedIndividual = CLng(sel)
        End If

        ContextMenuCensusIndividuals.Items.Clear()

        For Each itm As ListViewItem In lvwPeople.Items
            item = New ToolStripMenuItem
            ' Each entry shows the person's name, their ID from sub-item 2 and their age from
            ' sub-item 1. The ID is also stored in the item's Tag for the click handler.
            item.Text = itm.Text & " (" & itm.SubItems(2).Text & "): Age: " & itm.SubItems(1).Text
            item.Tag = itm.SubItems(2).Text
            If CurrentlySelectedIndividual = CLng(itm.SubItems(2).Text) Then
                item.BackColor = Color.LightYellow
            End If
            found = False
            ' The search starts at row 1, skipping the title row. Anyone not yet linked to a data
            ' row gets the add-person image.
            For rowCount As Integer = 1 To GrdCensus.Rows.Count - 1
                If GrdCensus.Rows(rowCount).Tag = itm.SubItems(2).Text Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                item.Image = RESX.addperson
            End If

            ContextMenuCensusIndividuals.Items.Add(item)
        Next
    End Sub

    Private Sub ContextMenuCensusIndividuals_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenuCensusIndividuals.ItemClicked
        Dim item As ToolStripMenuItem

        item = CType(e.ClickedItem, ToolStripMenuItem)

        ' Picking the person already linked to the selected row does nothing, and no snapshot is
        ' pushed.
        If GrdCensus.SelectedRows(0).Tag <> item.Tag Then
            PushGrid()

            ' An individual may be linked to one row only. Any other row holding this ID has its
            ' Tag and header name cleared before the selected row takes it.
            For rowCount As Integer = 1 To GrdCensus.Rows.Count - 1
                If GrdCensus.Rows(rowCount).Tag = item.Tag Then
                    'This id is already in the table
                    'So need to remove it
                    GrdCensus.Rows(rowCount).Tag = ""
                    GrdCensus.Rows(rowCount).HeaderCell.Value = ""
                End If
            Next

            'Now update the table with the above person 
            GrdCensus.SelectedRows(0).Tag = item.Tag
            ' The row header shows the linked person's name as forenames then surname.
            GrdCensus.SelectedRows(0).HeaderCell.Value = GL.NameForenamesSurname(CInt(item.Tag), False, "")

            DisplaySourceText()
        End If

    End Sub

    Private Sub frmSourceConvert_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Opt.SaveFormSize(Me, True, True)
    End Sub

    Private Sub tsbFillDown_Click(sender As Object, e As EventArgs) Handles tsbFillDown.Click
        ' Fill down and fill right share one routine, with True meaning down.
        FillDownRight(True)
    End Sub

    Private Sub tsbFillRight_Click(sender As Object, e As EventArgs) Handles tsbFillRight.Click
        FillDownRight(False)
    End Sub


End Class
