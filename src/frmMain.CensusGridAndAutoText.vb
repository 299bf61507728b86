' Manages editing of the census grid and the automatic source text on the main form. Cell
' validation trims and checks typed values, adds new combo values to both the editor's list and
' the column's list, and cancels the edit on bad ages or dates. Each row-removal path calls
' KeyPersonFollowsRemovedRow before CensusGridRemoveRow, because the index shift depends on the
' row count before the row goes; titles, the key person button and auto text are then refreshed.
' Auto text runs from AutoTextContextFill, which builds the template menu, through
' CmdAutoText_Click or AutoTextItemClicked to DisplayAutoText. DisplayAutoText stores the template
' in AutoTextTemplate, so AutoUpdateAutoText can rebuild the text whenever a field changes, unless
' SourceTextEdited is set.
Option Explicit On
Imports AncestralSources.Lanlevo_Sources_Functions

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The branch taken depends on the active editing control: a combo box, the age text box with a
    ''' button, or the plain text box of the birth date column. Setting e.Cancel keeps the user in
    ''' the cell until the input passes.
    ''' </summary>
    Private Sub GrdCensus_CellValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GrdCensus.CellValidating
        ' Handles the case of user entering a new value not already in the DDL
        ' Based on http://www.codeproject.com/KB/database/extending_combobox.aspx

        If CurrentCensus Is Nothing Then Exit Sub

        ' Kept so the cell's value can be cleared further down when the trimmed combo text turns
        ' out to be empty.
        Dim cell As DataGridViewCell = CType(sender, DataGridView).CurrentCell
        Dim intColumn As Integer = cell.ColumnIndex
        If TypeOf CType(sender, DataGridView).EditingControl Is DataGridViewComboBoxEditingControl Then
            Dim cb As DataGridViewComboBoxEditingControl = DirectCast(CType(sender, DataGridView).EditingControl, DataGridViewComboBoxEditingControl)
            If cb IsNot Nothing Then

                Dim newItem As String = cb.Text
                Dim cbCombobox As DataGridView = cb.EditingControlDataGridView
                newItem = Trim(newItem)
                If Len(newItem) > 0 Then

                    Dim intOldIndex As Integer = -1
                    Dim blnOldMatchesCase As Boolean = False
                    ' Case-insensitive search. intOldIndex is set only when a match differs in
                    ' case, and blnOldMatchesCase only when an exact match exists. Example: typing
                    ' "smith" when the list holds "Smith" gives intOldIndex the position of
                    ' "Smith"; typing "Smith" sets blnOldMatchesCase, and the lists are left
                    ' alone.
                    For Each OldItem As String In cb.Items
                        If OldItem.ToUpper = newItem.ToUpper Then
                            If OldItem <> newItem Then
                                intOldIndex = cb.Items.IndexOf(OldItem)
                            Else
                                blnOldMatchesCase = True
                            End If
                            Exit For
                        End If
                    Next
                    ' An exact match means the value is already listed, so neither the editor's
                    ' list nor the column's list changes.
                    If blnOldMatchesCase = False Then
                        If intOldIndex = -1 Then
                            cb.Items.Add(newItem)
                        Else
                            ' A match that differs only in case is overwritten in place, so the
                            ' list never holds two spellings that differ only in case.
                            cb.Items(intOldIndex) = newItem
                        End If
                        ' Mono refills the editor from the column's items below and looks up its selected
                        ' item, which must not be empty, so the new item is selected first.
                        cb.SelectedIndex = cb.Items.IndexOf(newItem)

                        ' The column's own Items must change as well, because DataGridView rejects
                        ' a combo cell value that is missing from its column's Items.
                        Dim dgcb As DataGridViewComboBoxColumn = CType(cbCombobox.Columns(intColumn), DataGridViewComboBoxColumn)
                        If dgcb IsNot Nothing Then
                            If intOldIndex = -1 Then
                                dgcb.Items.Add(newItem)
                            Else

                                ' Before the column entry is replaced, every cell in this column
                                ' that still holds the old casing is rewritten to the new
                                ' spelling. This way no row keeps a value that the column no
                                ' longer lists.
                                For Each objRow As DataGridViewRow In GrdCensus.Rows
                                    Dim objCell As DataGridViewCell = objRow.Cells(intColumn)
                                    If objCell IsNot e Then
                                        If CType(objCell, DataGridViewComboBoxCell).Value IsNot Nothing Then
                                            Dim OldText As String = CType(CType(objCell, DataGridViewComboBoxCell).Value, String)
                                            If OldText.ToLower = newItem.ToLower And OldText <> newItem Then
                                                CType(objCell, DataGridViewComboBoxCell).Value = newItem
                                            End If
                                        End If
                                    End If
                                Next
                                ' Replaced only after the rows have been rewritten, so no cell
                                ' briefly holds a value that the column no longer lists.
                                dgcb.Items.Item(intOldIndex) = newItem
                            End If
                        End If
                    End If

                End If

                ' Text that is blank after trimming clears both the selection and the stored cell
                ' value instead of keeping stale spaces.
                If newItem = "" Then
                    cb.SelectedIndex = -1
                    cell.Value = ""
                Else
                    ' The index is looked up again because the add or replace above may have
                    ' changed where the item sits.
                    cb.SelectedIndex = cb.Items.IndexOf(newItem)
                End If
            End If
        ElseIf TypeOf CType(sender, DataGridView).EditingControl Is ASTextBoxButtonEditingControl Then
            Dim tbc As ASTextBoxButtonEditingControl = DirectCast(CType(sender, DataGridView).EditingControl, ASTextBoxButtonEditingControl)

            If tbc IsNot Nothing Then
                ' Trimming first means input made only of spaces counts as empty and skips age
                ' validation.
                tbc.txtTextBox.Text = tbc.txtTextBox.Text.Trim
                If Len(tbc.txtTextBox.Text) > 0 Then
                    tbc.txtTextBox.Text = tbc.txtTextBox.Text.ToLower.Trim
                    If ValidateAge(tbc.txtTextBox.Text, False) = False Then
                        ASMessageBox("Age can only be made up of numbers, optionally followed by y, m or d for years, months or days. e.g. 7 or 1y 6m 3d", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                        e.Cancel = True
                    Else
                        ' A trailing "y" is removed, so "7y" is stored as "7". "1y 6m" ends in "m"
                        ' and is kept as it is, which means plain years always end up as a bare
                        ' number.
                        If Strings.Right(tbc.txtTextBox.Text, 1) = "y" Then
                            tbc.txtTextBox.Text = Strings.Left(tbc.txtTextBox.Text, Len(tbc.txtTextBox.Text) - 1)
                        End If
                    End If

                End If
            End If
        ElseIf CurrentCensus.Columns(intColumn).Column = EnumCensusColumns.cBirthDate Then
            Dim tbc As DataGridViewTextBoxEditingControl = DirectCast(CType(sender, DataGridView).EditingControl, DataGridViewTextBoxEditingControl)

            If tbc IsNot Nothing Then
                If Len(tbc.Text) > 0 Then
                    ' A valid date is rewritten as the description of its normalised GEDCOM form,
                    ' so every accepted entry is stored in one consistent style.
                    If TryNormaliseToStandardGEDCOMDate(tbc.Text, False) = False Then
                        ASMessageBox("Date is not in a recognised format e.g. 7 May 1800, Jan 1821", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                        e.Cancel = True
                    Else
                        tbc.Text = ReturnDateDescriptionFromGEDCOMDate(NormaliseToStandardGEDCOMDate(tbc.Text))
                    End If
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Columns are refitted only while a census is loaded and the grid is enabled, so resizes
    ''' during setup or while the grid is disabled are ignored.
    ''' </summary>
    Public Sub GrdCensus_Resize(sender As Object, e As EventArgs) Handles GrdCensus.Resize
        If GrdCensus IsNot Nothing Then
            If CurrentCensus IsNot Nothing Then
                If GrdCensus.Enabled = True Then ResizeCensusGridColumns(CensusGridMinWidth, CurrentCensus)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only for entry type "01", the only type whose handlers here use the census grid. Each
    ''' menu item is enabled only when its toolbar twin is both enabled and visible, so the menu
    ''' offers no action that the toolbar withholds.
    ''' </summary>
    Private Sub EnableDisableCensusGridMenuItems()
        If CurrentEntryType = "01" Then
            Dim blnSelection As DataGridViewRow = GrdCensus.CurrentRow
            Dim blnRows As DataGridViewSelectedRowCollection = GrdCensus.SelectedRows

            If blnSelection IsNot Nothing Or blnRows.Count > 0 Then
                menRemoveSelectedIndividualFromEntry.Enabled = True
            Else
                menRemoveSelectedIndividualFromEntry.Enabled = False
            End If

            If tsbCensusGridMoveUp.Enabled = True And tsbCensusGridMoveUp.Visible = True Then
                menCensusGridMoveUp.Enabled = True
            Else
                menCensusGridMoveUp.Enabled = False
            End If
            If tsbCensusGridMoveDown.Enabled = True And tsbCensusGridMoveDown.Visible = True Then
                menCensusGridMoveDown.Enabled = True
            Else
                menCensusGridMoveDown.Enabled = False
            End If

            If tsbCensusFillDown.Enabled = True And tsbCensusFillDown.Visible = True Then
                menCensusFillDown.Enabled = True
            Else
                menCensusFillDown.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' With no selected rows, the current cell's row is removed instead. Removing row 0, or moving
    ''' the key person, changes the title, so blnUpdateTitles collects either case.
    ''' </summary>
    Private Sub ContextMenuGrdCensusDeleteRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuGrdCensusDeleteRow.Click
        If GrdCensus IsNot Nothing Then
            Dim blnUpdateTitles As Boolean
            Dim collSelectedRows As DataGridViewSelectedRowCollection = GrdCensus.SelectedRows
            If collSelectedRows Is Nothing OrElse collSelectedRows.Count = 0 Then
                If GrdCensus.CurrentCell IsNot Nothing Then
                    ' The bounds check stops a current cell that no longer points at a real row
                    ' from reaching CensusGridRemoveRow.
                    If (GrdCensus.CurrentCell.RowIndex >= 0 And GrdCensus.CurrentCell.RowIndex <= GrdCensus.RowCount - 1) Then
                        If GrdCensus.CurrentCell.RowIndex = 0 Then blnUpdateTitles = True
                        If KeyPersonFollowsRemovedRow(GrdCensus.CurrentCell.RowIndex) Then blnUpdateTitles = True
                        CensusGridRemoveRow(GrdCensus.CurrentCell.RowIndex)
                        ' An empty grid resets the key person to -1, because
                        ' KeyPersonFollowsRemovedRow keeps the index when the last row goes.
                        If GrdCensus.RowCount = 0 Then CensusKeyPerson = -1
                        DisplayKeyPersonToolBarButton()
                    End If
                    GrdCensusRowSelected = -1
                    If blnUpdateTitles Then UpdateSourceTitle(CurrentEntryType, PreviousLongTitle, TitleLongWarning, PreviousShortTitle, TitleShortWarning)
                    Exit Sub
                End If
            Else
                ' Remove the selected rows
                For Each objRow As DataGridViewRow In collSelectedRows
                    ' The key person is adjusted before each removal, because
                    ' KeyPersonFollowsRemovedRow compares the index against RowCount while the row
                    ' still exists.
                    If objRow.Index = 0 Then blnUpdateTitles = True
                    If KeyPersonFollowsRemovedRow(objRow.Index) Then blnUpdateTitles = True
                    CensusGridRemoveRow(objRow.Index)
                Next
                If GrdCensus.RowCount = 0 Then CensusKeyPerson = -1
                DisplayKeyPersonToolBarButton()
                If blnUpdateTitles Then UpdateSourceTitle(CurrentEntryType, PreviousLongTitle, TitleLongWarning, PreviousShortTitle, TitleShortWarning)
                AutoUpdateAutoText()
            End If
            GrdCensusRowSelected = -1
        End If
    End Sub

    ''' <summary>
    ''' Keeps the key person on the same individual before the grid row RowIndex is removed. If the
    ''' key person's own row is removed while other rows remain, key person falls back to row 0; a
    ''' single remaining key person is reset to -1 by the caller once the grid is empty. True when
    ''' the key person changed, so the titles must be updated.
    ''' </summary>
    Private Function KeyPersonFollowsRemovedRow(RowIndex As Integer) As Boolean
        ' Example: if the key person is 3, removing row 1 makes it 2. Removing row 3 from five
        ' rows makes it 0. Removing row 4 leaves it at 3 and returns False.
        If RowIndex = CensusKeyPerson And GrdCensus.RowCount > 1 Then
            CensusKeyPerson = 0
            Return True
        ElseIf RowIndex < CensusKeyPerson Then
            ' Rows below the removed one move up by one, so the index drops by one to stay on the
            ' same individual.
            CensusKeyPerson -= 1
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Shared by the menu item and the toolbar delete button. Unlike the context-menu handler, it
    ''' also clears FocusIndividual when the grid becomes empty.
    ''' </summary>
    Private Sub menRemoveSelectedIndividualFromEntry_Click(sender As Object, e As EventArgs) Handles menRemoveSelectedIndividualFromEntry.Click, tsbCensusGridDelete.Click
        ' removes Currentindividual from list
        If CurrentEntryType = "01" Then
            If GrdCensus IsNot Nothing Then
                HideTreeView()
                Dim BlnUpdateTitles As Boolean = False
                Dim blnSelection As DataGridViewRow = GrdCensus.CurrentRow
                Dim blnRows As DataGridViewSelectedRowCollection = GrdCensus.SelectedRows
                ' With no rows selected, the current row is removed. Otherwise every selected row
                ' is removed, and the key person button is refreshed after each one.
                If blnRows IsNot Nothing AndAlso blnRows.Count = 0 Then
                    If blnSelection IsNot Nothing Then
                        If blnSelection.Index = 0 Then BlnUpdateTitles = True
                        If KeyPersonFollowsRemovedRow(blnSelection.Index) Then BlnUpdateTitles = True
                        CensusGridRemoveRow(blnSelection.Index)
                        DisplayKeyPersonToolBarButton()


                    End If
                Else
                    ' Remove the selected rows
                    For Each Selection As DataGridViewRow In blnRows
                        If Selection.Index = 0 Then BlnUpdateTitles = True
                        If KeyPersonFollowsRemovedRow(Selection.Index) Then BlnUpdateTitles = True
                        CensusGridRemoveRow(Selection.Index)
                        DisplayKeyPersonToolBarButton()
                    Next

                End If
                GrdCensusRowSelected = -1

                If BlnUpdateTitles Then UpdateSourceTitle(CurrentEntryType, PreviousLongTitle, TitleLongWarning, PreviousShortTitle, TitleShortWarning)
                ' When the last row is gone, the focus individual and the key person both go back
                ' to -1, and the button is shown again in that state.
                If GrdCensus.RowCount = 0 Then
                    FocusIndividual = -1
                    CensusKeyPerson = -1
                    DisplayKeyPersonToolBarButton()
                End If

                ' The individuals in the entry have changed, so the auto text is rebuilt.
                ' AutoUpdateAutoText does nothing when the text was edited by hand.
                AutoUpdateAutoText()


            End If
        End If
    End Sub
    Private Sub CmdAutoText_Click(sender As Object, e As EventArgs) Handles CmdAutoText.Click, menAutoText.Click
        ' The count comes from AutoTextFunctions for this entry type, not from the built menu. A
        ' count of zero does nothing at all.
        Dim intCount As Integer = AutoTextFunctions.AutoTextTemplateCountThisSource(CurrentEntryType)

        If intCount = 1 Then
            DisplayAutoText(AutoTextFunctions.AutoTextTemplateTitleGetFirstThisSource(CurrentEntryType))

        ElseIf intCount > 1 Then
            ' The point (button width, 0) opens the menu beside the button's right edge, level
            ' with its top.
            ContextMenuAutoText.Show(CmdAutoText, New Point(CmdAutoText.Size.Width, 0))
        End If
    End Sub

    Private Sub AutoTextItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' The Tag holds the template object attached when AutoTextContextFill built the menu item.
        DisplayAutoText(CType(CType(sender, ToolStripMenuItem).Tag, clsAutoText.clsAutoTextTemplate))
    End Sub

    Public Sub AutoUpdateAutoText()
        ' Rebuilds only when the auto box is shown and ticked and the user has not edited the
        ' text. It uses the template last applied by DisplayAutoText.
        If (chkAuto.Visible = True AndAlso chkAuto.Checked = True) And SourceTextEdited = False Then
            DisplayAutoText(AutoTextTemplate)
        End If
    End Sub

    Private Sub DisplayAutoText(ByVal Template As clsAutoText.clsAutoTextTemplate)
        Dim CreateAutoText As Boolean = True
        ' AllowAutoTextEdit asks for confirmation first when the text was edited by hand. A
        ' refusal leaves the text, the mode and cmdFit untouched.
        If AllowAutoTextEdit() = True Then

            ' An RTF template used while the form is not in RTF mode is applied only when GL
            ' exists and its major version is 7 or higher. Otherwise only the cmdFit visibility
            ' below is updated.
            If (Template.RTF = True And RTFModeOn = False) Then
                If GL IsNot Nothing AndAlso GL.VersionFHMajor >= 7 Then
                    CreateAutoText = True
                Else
                    CreateAutoText = False
                End If
            End If
            If CreateAutoText Then
                ' Switching mode swaps which source text and note controls are shown. Note text is
                ' moved across so it survives the swap, and the source text control being left is
                ' cleared.
                If Template.RTF <> RTFModeOn Then
                    RTFModeOn = Template.RTF
                    txtSourceText.Visible = Not RTFModeOn
                    rtfSource.Visible = RTFModeOn
                    If txtSourceNote.Visible = True And RTFModeOn = True And txtSourceNote.Text.Trim <> "" Then
                        rtfNote.TextPlain = txtSourceNote.Text
                        txtSourceNote.Text = ""
                    ElseIf rtfNote.Visible = True And RTFModeOn = False And rtfNote.RawText.Trim <> "" Then
                        txtSourceNote.Text = rtfNote.RawText.Trim
                        rtfNote.TextPlain = ""
                    End If
                    rtfNote.Visible = RTFModeOn
                    txtSourceNote.Visible = Not RTFModeOn
                    If RTFModeOn Then
                        txtSourceText.Text = ""
                    Else
                        rtfSource.TextPlain = ""
                    End If
                End If

                Dim intprobatewills As Integer = 0
                ' For entry types "08" and "07", the number of individuals in conProbateMI is
                ' passed to the template parser. Every other type passes 0.
                If CurrentEntryType = "08" Or CurrentEntryType = "07" Then
                    If conProbateMI.Individuals.Count > 0 Then intprobatewills = conProbateMI.Individuals.Count
                End If

                If Not Template.RTF Then
                    txtSourceText.Text = AutoTextFunctions.ParseTextStringFromTemplate(Template, False, intprobatewills, Me)
                Else
                    Dim strText As String = AutoTextFunctions.ParseTextStringFromTemplate(Template, False, intprobatewills, Me)
                    rtfSource.TextPlain = strText
                End If

                ' Clearing the edited flag and ticking chkAuto lets later field changes rebuild
                ' the text through AutoUpdateAutoText.
                SourceTextEdited = False
                If chkAuto.Visible = False Then chkAuto.Visible = True
                chkAuto.Checked = True
                chkAuto.Enabled = True
                AutoTextTemplate = Template
                SourceTextEdited = False
            End If
            ' cmdFit is shown only for entry type "01" in RTF mode. This check runs even when the
            ' template was not applied.
            If CurrentEntryType = "01" And RTFModeOn = True Then cmdFit.Visible = True Else cmdFit.Visible = False
        End If
    End Sub

    Private Function AllowAutoTextEdit() As Boolean
        Dim OK As Boolean = True
        ' Returns True without asking unless the text was edited by hand. Only a Cancel answer
        ' blocks the overwrite.
        If SourceTextEdited Then
            If ASMessageBox("The source text has been edited. Are you sure you want to replace it?", "Ancestral Sources - Auto Text", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing) = System.Windows.Forms.DialogResult.Cancel Then
                OK = False
            End If
        End If
        Return OK
    End Function

    Private Sub AutoTextContextFill()
        Dim UseRTF As Boolean = False
        Dim UseNonRTF As Boolean = False
        ' Entry type "10" and design mode skip everything, leaving the menu and the button
        ' unchanged. RTF templates are listed only when the UseRTFSourceText option is on and GL's
        ' major version is 7 or higher. Plain templates are then listed unless RTFTemplatesOnly is
        ' set, and they are the only ones listed otherwise.
        If CurrentEntryType <> "10" And Me.DesignMode = False Then
            If GL IsNot Nothing Then
                If Opt.GetBooleanValue("UseRTFSourceText", "00") And GL.VersionFHMajor >= 7 Then
                    UseRTF = True
                    UseNonRTF = Not Opt.GetBooleanValue("RTFTemplatesOnly", "00")
                Else
                    UseNonRTF = True
                End If
            Else
                UseNonRTF = True
            End If

            ' Fill Autotext DDL for CurrentEntrytype
            Dim lDefaultTemplates As New List(Of clsAutoText.clsAutoTextTemplate)
            ContextMenuAutoText.Items.Clear()
            ' The image margin is shown only when both kinds are listed, because the RTF icon is
            ' then what tells them apart.
            ContextMenuAutoText.ShowImageMargin = UseRTF And UseNonRTF
            With AutoTextFunctions
                For Each objTemplate As clsAutoText.clsAutoTextTemplate In .AutoTextTemplates
                    If objTemplate.SourceType = CurrentEntryType Then
                        Dim blnAdd As Boolean = False
                        Dim strModified As String = ""
                        If (UseRTF And objTemplate.RTF) Or (UseNonRTF And Not objTemplate.RTF) Then
                            ' The AutoTextTemplateView setting controls built-in templates. With 2
                            ' they are all hidden. With 1, those that have a modified copy are
                            ' hidden. With 0, or any other value, they are shown with a "
                            ' [Built-in]" suffix. With 0, a non-built-in template that has a
                            ' built-in counterpart gets " [Custom]".
                            If objTemplate.System Then
                                If Opt.GetIntegerValue("AutoTextTemplateView", "00") = 2 Then
                                    blnAdd = False
                                ElseIf .ModifiedSystemVersionExists(objTemplate) Then
                                    If Opt.GetIntegerValue("AutoTextTemplateView", "00") = 1 Then
                                        blnAdd = False
                                    Else
                                        blnAdd = True
                                        strModified = " [Built-in]"
                                    End If
                                Else
                                    blnAdd = True
                                End If
                            Else
                                If .SystemVersionExists(objTemplate) AndAlso Opt.GetIntegerValue("AutoTextTemplateView", "00") = 0 Then
                                    strModified = " [Custom]"
                                End If
                                blnAdd = True
                            End If
                        End If

                        If blnAdd Then
                            If objTemplate.Title = "Default" Then lDefaultTemplates.Add(objTemplate)
                            ' The "&" is doubled because a single "&" in ToolStrip text marks a
                            ' mnemonic and would not be displayed.
                            Dim objMenuItem As ToolStripMenuItem = CType(ContextMenuAutoText.Items.Add(objTemplate.Title.Replace("&", "&&") & strModified), ToolStripMenuItem)
                            objMenuItem.Tag = objTemplate
                            If objTemplate.RTF Then objMenuItem.Image = My.Resources.ASResources.RTF
                            AddHandler objMenuItem.Click, AddressOf AutoTextItemClicked
                        End If
                    End If
                Next
            End With
            ' With AutoTextDefaultOnly set and at least one template titled "Default", every other
            ' item is removed. The loop walks backwards so that RemoveAt does not shift items that
            ' have not been visited yet.
            If Opt.GetBooleanValue("AutoTextDefaultOnly", "00") And lDefaultTemplates.Count > 0 Then
                For intIndex As Integer = ContextMenuAutoText.Items.Count - 1 To 0 Step -1
                    Dim objTemplate As clsAutoText.clsAutoTextTemplate = CType(ContextMenuAutoText.Items(intIndex).Tag, clsAutoText.clsAutoTextTemplate)
                    If Not lDefaultTemplates.Contains(objTemplate) Then
                        ContextMenuAutoText.Items.RemoveAt(intIndex)
                    End If
                Next
            End If
            ' The button is disabled when filtering leaves the menu empty.
            If ContextMenuAutoText.Items.Count = 0 Then
                CmdAutoText.Enabled = False
            Else
                CmdAutoText.Enabled = True

            End If
            ResortToolStripItemCollection(ContextMenuAutoText)
        End If
    End Sub

    ''' <summary>
    ''' The items are copied out before Clear, because clearing the collection would otherwise empty
    ''' the list being sorted. ContextMenuItemComparer decides the order.
    ''' </summary>
    Private Sub ResortToolStripItemCollection(coll As ContextMenuStrip)
        'This puts the toolstripitems in alpha order.

        ' Create an ArrayList from the collection.
        Dim sortedItems As New ArrayList(coll.Items)
        sortedItems.Sort(New ContextMenuItemComparer())
        coll.Items.Clear()
        For Each str As ToolStripItem In sortedItems
            coll.Items.Add(str)
        Next
    End Sub

    ' Edit SourceText via Linklabel
    Private Sub lnkText_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkText.LinkClicked
        ' The text is captured before the dialog so that any change made in it can be detected
        ' afterwards.
        Dim strText As String = GetSourceText()
        ' SourceText is True here and False in lnknote_LinkClicked, and it is passed to the dialog
        ' as its second argument.
        Me.SourceText = True
        Dim frmNote As New FrmNoteText
        With frmNote
            .StartPosition = FormStartPosition.WindowsDefaultLocation
            .Owner = Me
            ImageViewerOnTopCheckBefore()
            frmNote.ShowDialog(Me, SourceText, strText, RTFModeOn)
            ImageViewerOnTopCheckAfter()

            .Dispose()
        End With
        ' Any change marks the text as edited by hand and unticks and disables chkAuto, which
        ' stops AutoUpdateAutoText from overwriting it. Only DisplayAutoText enables the box
        ' again.
        If GetSourceText() <> strText Then
            SourceTextEdited = True
            If chkAuto.Checked = True Then chkAuto.Checked = False
            chkAuto.Enabled = False
        End If

    End Sub
    ' Edit SourceNote via Linklabel
    Private Sub lnknote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnknote.LinkClicked

        ' Editing the note does not touch SourceTextEdited or chkAuto, so auto text keeps updating
        ' after note edits.
        Me.SourceText = False
        Dim frmNote As New FrmNoteText
        With frmNote
            .StartPosition = FormStartPosition.WindowsDefaultLocation
            .Owner = Me
            ImageViewerOnTopCheckBefore()
            frmNote.ShowDialog(Me, SourceText, GetSourceNote(), RTFModeOn)
            ImageViewerOnTopCheckAfter()
            .Dispose()
        End With

    End Sub

    ''' <summary>
    ''' GetSourceTitleAndType fills many output arguments, and only the short title is returned. The
    ''' rest are discarded.
    ''' </summary>
    Private Function GetShortSourceTitle(CurrentSourceID As Long) As String

        Dim blnHasIndiStruc As Boolean
        Dim blnHasFamStruc As Boolean
        Dim blnHasTextWithPriDoc As Boolean
        Dim blnCensus As Boolean
        Dim strLongTitle As String = ""
        Dim strTitle As String = ""
        Dim strShortTitle As String = ""
        GL.GetSourceTitleAndType(CurrentSourceID, strLongTitle, strTitle, strShortTitle, blnCensus, blnHasIndiStruc, blnHasFamStruc, blnHasTextWithPriDoc, False)
        Return strShortTitle
    End Function

    Private Sub DDLSources_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DDLSources.SelectedIndexChanged
        ' Index 0 is the blank entry, index 1 is the new-source entry, and higher indexes are
        ' existing sources whose Value holds the ID and whose Data holds the title.
        If DDLSources.SelectedIndex > 1 Then
            ' A new selection has been made so update screen
            If TitleLong = False Then
                ' The title is forced back to the long form before an existing source's long title
                ' is loaded into it.
                lnkTitleLabel_LinkClicked(Nothing, Nothing) ' reset to long before changing
            End If
            CurrentShortTitle = ""
            TitleShortWarning = True
            Dim objSelection As strucListbox = DirectCast(DDLSources.SelectedItem, strucListbox)
            LabSourceID.Text = CStr(objSelection.Value)
            TxtTitle.Text = objSelection.Data
            TxtTitle.ReadOnly = True
            CurrentShortTitle = GetShortSourceTitle(objSelection.Value)
            If CurrentEntryType = "01" Then
                ' When no census year is chosen yet, the first year item that appears in the
                ' source title is selected.
                If DDLCensusYear.SelectedIndex = -1 Then
                    For Each strYear As String In DDLCensusYear.Items
                        If objSelection.Data.Contains(strYear) Then
                            DDLCensusYear.SelectedItem = strYear
                            Exit For
                        End If
                    Next
                End If
            End If
        ElseIf DDLSources.SelectedIndex = 0 Then
            ' Blank Selection
            LabSourceID.Text = ""
            If TitleLong = True Then
                TxtTitle.Text = PreviousLongTitle
            Else
                TxtTitle.Text = PreviousShortTitle
            End If
        Else
            'if 1 add new source has been selected
            TxtTitle.ReadOnly = False

            If TitleLong = True Then
                TxtTitle.Text = PreviousLongTitle
            Else
                TxtTitle.Text = PreviousShortTitle
            End If
            ' The ID shown is GL.NextSourceID, and the title is rebuilt because index 1 is the
            ' only case UpdateSourceTitleDecision acts on.
            LabSourceID.Text = Str(GL.NextSourceID)
            UpdateSourceTitleDecision()
        End If

        DisplayRepository()

        SetupSourceTitle()
        ' The template link is enabled for new or existing sources, and only while it is visible.
        If DDLSources.SelectedIndex > 0 And lnkSourceTemplate2.Visible Then
            lnkSourceTemplate2.Enabled = True
        Else
            lnkSourceTemplate2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A change to the census date can alter both the generated title and the auto text.
    ''' </summary>
    Private Sub txtcensusdate_TextChanged(sender As Object, e As EventArgs) Handles txtcensusdate.TextChanged
        UpdateSourceTitleDecision()
        AutoUpdateAutoText()
    End Sub

    Private Sub ConRefIDOther_KeyPressed() Handles ConRefIDOther.KeyPressed
        UpdateSourceTitleDecision()
        AutoUpdateAutoText()


        ' On the Reference tab, for entry types other than "01" and "10", the current linked
        ' individual's description and note keywords are refreshed with the new reference.
        If TabMainDetails.SelectedTab Is TabReference And CurrentEntryType <> "01" And CurrentEntryType <> "10" Then ConLinkedIndividuals.UpdateDescriptionAndNoteKeywords(ConLinkedIndividuals.CurrentInd, False)
        ' Update for Probate record to deduce ProbateandWill,ProbateAndAdmon,WillOnly, AdmonOnly, ProbateOnly
        If CurrentEntryType = "07" Then
            ' The mode is inferred from keywords, ignoring case. For example, "Probate of Will"
            ' gives WillAndProbate, "Letters of Administration" gives AdmonOnly, and text with
            ' neither "will" nor "administration" gives ProbateOnly. The title and text are
            ' refreshed again afterwards, because the refresh above ran with the old mode.
            Dim strType As String = ConRefIDOther.Type.ToLower
            If strType.Contains("will") Then
                If strType.Contains("probate") Then
                    conProbateMI.ProbateWillMode = EnumWillProbate.WillAndProbate
                ElseIf strType.Contains("administration") Then
                    conProbateMI.ProbateWillMode = EnumWillProbate.WillAndAdmon
                Else ' Will only
                    conProbateMI.ProbateWillMode = EnumWillProbate.WillOnly
                End If
            ElseIf strType.Contains("administration") Then
                conProbateMI.ProbateWillMode = EnumWillProbate.AdmonOnly
            Else
                conProbateMI.ProbateWillMode = EnumWillProbate.ProbateOnly
            End If
            UpdateSourceTitleDecision()
            AutoUpdateAutoText()
        End If
    End Sub
    Public Sub UpdateSourceTitleDecision()
        ' A nested call made while a title update is running returns at once. The title is rebuilt
        ' only when the new-source entry (index 1) is selected.
        If InSourceTitleDecision Then Exit Sub
        InSourceTitleDecision = True
        If DDLSources.SelectedIndex = 1 Then UpdateSourceTitle(CurrentEntryType, PreviousLongTitle, TitleLongWarning, PreviousShortTitle, TitleShortWarning)
        InSourceTitleDecision = False
    End Sub

    Public Sub UpdateBurialCremation() Handles ConBurialCremation.Updated
        ' For entry type "05", the date caption follows the burial or cremation option before the
        ' title and text are refreshed.
        If CurrentEntryType = "05" Then
            If ConBurialCremation.Option1Selected = True Then ' Burial
                ConEventDate.Caption = "Burial Date:"
            Else
                ConEventDate.Caption = "Cremation Date:"
            End If
            UpdateSourceTitleDecision()
            AutoUpdateAutoText()
        End If
    End Sub

    ''' <summary>
    ''' These menu items pass Nothing for sender and e, so the link handlers they call must not use
    ''' either argument.
    ''' </summary>
    Private Sub menAddNewParent_Click(sender As Object, e As EventArgs) Handles menAddNewParent.Click
        LnkAddParent_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub menAddNewSpouse_Click(sender As Object, e As EventArgs) Handles menAddNewSpouse.Click
        LnkAddSpouse_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub menAddNewSibling_Click(sender As Object, e As EventArgs) Handles menAddNewSibling.Click
        lnkAddSibling_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub menAddNewChild_Click(sender As Object, e As EventArgs) Handles menAddNewChild.Click
        LnkAddChild_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub LnkAddParent_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkAddParent.LinkClicked
        ' -1 means no individual is selected. The relationship and the connected individual are
        ' stored in NewIndividual before CallFrmNewIndividual is called.
        If SelectedIndividual <> -1 Then
            NewIndividual.Relationship = StrucNewIndividualToCreate.RelationshipType.RelParent
            NewIndividual.connectedIndividualID = SelectedIndividual
            CallFrmNewIndividual()
        End If
    End Sub
End Class
