' Serves the rich text control's table submenu, its link editing on double-click, its menu for
' inserting individuals, and its resize and DPI handling. DisplayTableSubMenu builds TableInfo
' first. Each table click handler then pushes the current rtf onto UndoRedo, clears
' SelectionCheck, calls one TableInfo edit and sets SelectionCheck back. The individual menu is
' rebuilt each time it opens: MenIndividualFill chooses people by CurrentEntryType,
' MenIndividualAdd resolves their names, and MenIndividualAddName makes items tagged with the ID.
' menIndividual_Click inserts the name, as a rec: hyperlink when the option is on, in the shape
' CheckIfLinkAndSelect later parses.
Imports System.Text
Imports DesktopBridge

Partial Public Class ASRichText
    Inherits UserControl

    ''' <summary>
    ''' TableInfo is rebuilt from the current editor state on every call, so the insert, move and
    ''' delete handlers below act on the cell found here.
    ''' </summary>
    Private Sub DisplayTableSubMenu()
        TableInfo = New TableEditInfo(
        DefaultFontVal, rtfSource, rtfHidden, FontHashTable)

        ' A negative MaxCell.X means no table cell was found, and the move items then keep
        ' whatever Enabled state they had before.
        If TableInfo.MaxCell.X >= 0 Then

            ' A move is enabled only when a neighbour exists that way; CurrentCell (0,2) with
            ' MaxCell (3,2) enables Up and Right but disables Down (2 < 2 is false) and Left (0 >
            ' 0 is false).
            menTableMoveUp.Enabled = (TableInfo.CurrentCell.Y > 0)
            menTableMoveDown.Enabled = (TableInfo.CurrentCell.Y < TableInfo.MaxCell.Y)
            menTableMoveLeft.Enabled = (TableInfo.CurrentCell.X > 0)
            menTableMoveRight.Enabled = (TableInfo.CurrentCell.X < TableInfo.MaxCell.X)
        End If

    End Sub

    ''' <summary>
    ''' Both insert items share this handler, and the sender decides above or below.
    ''' </summary>
    Private Sub menTableInsert_Click(sender As Object, e As EventArgs) Handles menTableInsertAbove.Click, menTableInsertBelow.Click

        'Insert row above/below

        Dim frmTableChoice As New frmTableChoice
        frmTableChoice.Owner = ParentForm
        ' The two flags are the reverse of those the column handler passes, and only ChosenRows is
        ' read afterwards.
        frmTableChoice.ShowDialog("Insert Rows", True, False)

        If Not frmTableChoice.Cancelled Then

            ' The snapshot is taken before the edit, so undo returns the pre-insert content, and a
            ' cancelled dialog adds no undo entry.
            UndoRedo.Push(rtfSource, "Insert table rows")
            SelectionCheck = False

            If sender Is menTableInsertAbove Then TableInfo.InsertRow(True, frmTableChoice.ChosenRows) Else TableInfo.InsertRow(False, frmTableChoice.ChosenRows)
            SelectionCheck = True

        End If

        ' The dialog is disposed whether or not it was cancelled.
        frmTableChoice.Dispose()
    End Sub

    Private Sub menTableMoveUp_Click(sender As Object, e As EventArgs) Handles menTableMoveUp.Click

        'Move row up

        UndoRedo.Push(rtfSource, "Move table row")
        SelectionCheck = False
        TableInfo.MoveRow(True)
        SelectionCheck = True
    End Sub

    Private Sub menTableMoveDown_Click(sender As Object, e As EventArgs) Handles menTableMoveDown.Click

        'Move row down

        UndoRedo.Push(rtfSource, "Move table row")
        SelectionCheck = False
        TableInfo.MoveRow(False)
        SelectionCheck = True
    End Sub

    Private Sub menTableDeleteRow_Click(sender As Object, e As EventArgs) Handles menTableDeleteRow.Click
        'Delete row

        UndoRedo.Push(rtfSource, "Delete table row")
        SelectionCheck = False
        TableInfo.DeleteRow()
        SelectionCheck = True
    End Sub

    Private Sub menTableDeleteColumn_Click(sender As Object, e As EventArgs) Handles menTableDeleteColumn.Click
        'Delete column

        UndoRedo.Push(rtfSource, "Delete table column")
        SelectionCheck = False
        TableInfo.DeleteColumn()
        SelectionCheck = True
    End Sub

    Private Sub menTableInsertcol_Click(sender As Object, e As EventArgs) Handles menTableInsertLeft.Click, menTableInsertRight.Click
        'Insert column left/right

        Dim frmTableChoice As New frmTableChoice
        frmTableChoice.Owner = ParentForm
        frmTableChoice.ShowDialog("Insert columns", False, True)

        If Not frmTableChoice.Cancelled Then

            UndoRedo.Push(rtfSource, "Insert table columns")
            SelectionCheck = False
            ' The flag sense is the opposite of row insertion: Left passes False and Right passes
            ' True, whereas Above passes True.
            If sender Is menTableInsertLeft Then TableInfo.Insertcolumn(False, frmTableChoice.ChosenColumns) Else TableInfo.Insertcolumn(True, frmTableChoice.ChosenColumns)
            SelectionCheck = True

        End If

        frmTableChoice.Dispose()
    End Sub

    Private Sub menTableMoveLeft_Click(sender As Object, e As EventArgs) Handles menTableMoveLeft.Click
        'Move column left

        UndoRedo.Push(rtfSource, "Move table column")
        SelectionCheck = False
        TableInfo.MoveColumn(False)
        SelectionCheck = True
    End Sub

    Private Sub menTableMoveRight_Click(sender As Object, e As EventArgs) Handles menTableMoveRight.Click
        'Move column right

        UndoRedo.Push(rtfSource, "Move table column")
        SelectionCheck = False
        TableInfo.MoveColumn(True)
        SelectionCheck = True
    End Sub

    Private Sub rtfSource_DoubleClick(sender As Object, e As EventArgs) Handles rtfSource.DoubleClick
        CheckIfLinkAndSelect()
    End Sub

    ''' <summary>
    ''' Works only on SelectedRtf, so the double-click selection must contain the whole hyperlink
    ''' field for any of the markers below to be found.
    ''' </summary>
    Private Sub CheckIfLinkAndSelect()
        Dim URLString As String = ""
        Dim LinkText As String = ""

        'Parse rtf for link field start
        Dim rtfString As String = rtfSource.SelectedRtf
        Dim pos As Integer = rtfString.IndexOf("fldinst{HYPERLINK """)
        If pos <= -1 Then Exit Sub

        'Get link address
        pos += 19
        ' The added 19 is the length of the marker fldinst{HYPERLINK followed by a space and a
        ' quote, so pos lands on the URL's first character; for fldinst{HYPERLINK "rec:42"}} the
        ' URL is rec:42.
        Dim pos2 As Integer = rtfString.IndexOf("""}}", pos)
        If pos2 <= -1 Then Exit Sub
        URLString = rtfString.Substring(pos, pos2 - pos)

        'Get text
        pos = rtfString.IndexOf("\ul", pos)
        If pos <= -1 Then Exit Sub
        pos = rtfString.IndexOf(" ", pos)
        pos += 1
        pos2 = rtfString.IndexOf("}}}", pos)
        If pos2 <= -1 Then Exit Sub
        LinkText = rtfString.Substring(pos, pos2 - pos)
        ' Processing continues only when the closing }}} starts within the last seven characters
        ' of the selected rtf.
        If pos2 <= rtfString.Length - 8 Then Exit Sub 'Text selected is not entirely within link text and does not extend to end of link


        If LinkText.EndsWith(vbCrLf) Then 'Link includes final CRLF so not an "inline" link

            Exit Sub

        ElseIf URLString.StartsWith("rec:") Then


            ' The four characters rec: are stripped, leaving the record ID or placeholder that
            ' GetURLString turns into a description.
            Dim URLDescription As String = GetURLString(URLString.Substring(4))

            ' Each link dialog is bracketed by ImageViewerVisibleCheckBefore and
            ' ImageViewerVisibleCheckAfter.
            ImageViewerVisibleCheckBefore()
            Dim frmName As New frmRTFLink
            frmName.StartPosition = FormStartPosition.WindowsDefaultLocation
            frmName.Owner = ParentForm
            ' Only the display text can change for a record link, and the URL is left as it was.
            If frmName.ShowDialog(URLDescription, rtfSource.SelectedText) = DialogResult.OK Then
                If frmName.TextString <> LinkText Then
                    rtfSource.SelectedRtf = rtfString.Replace(LinkText, frmName.TextString)
                End If
            End If
            frmName.Dispose()
            ImageViewerVisibleCheckAfter()

        Else

            ImageViewerVisibleCheckBefore()
            Dim frmWeb As New frmRTFWebLink
            frmWeb.StartPosition = FormStartPosition.WindowsDefaultLocation
            frmWeb.Owner = ParentForm
            If frmWeb.ShowDialog(URLString, LinkText) = DialogResult.OK Then

                Dim newrtf As String = rtfSource.SelectedRtf

                If frmWeb.TextString <> LinkText Then
                    ' LastIndexOf is used because the display text follows the URL in the field,
                    ' while IndexOf below finds the URL because the field instruction comes first.
                    Dim txtpos As Integer = newrtf.LastIndexOf(LinkText)
                    newrtf = newrtf.Substring(0, txtpos) & frmWeb.TextString & newrtf.Substring(txtpos + LinkText.Length)
                End If

                If frmWeb.URLString <> URLString Then
                    Dim urlpos As Integer = newrtf.IndexOf(URLString)
                    newrtf = newrtf.Substring(0, urlpos) & frmWeb.URLString & newrtf.Substring(urlpos + URLString.Length)
                End If

                ' The selection is rewritten only when the text or the URL actually changed.
                If newrtf <> rtfSource.SelectedRtf Then rtfSource.SelectedRtf = newrtf

            End If
            frmWeb.Close()
            frmWeb.Dispose()
            ImageViewerVisibleCheckAfter()

        End If
    End Sub

    ''' <summary>
    ''' The three placeholder IDs map to the names in the matching main form controls with [New
    ''' Individual] appended. Any other ID goes through CLng as a record number, so "42" becomes 42;
    ''' a non-numeric ID makes CLng throw.
    ''' </summary>
    Private Function GetURLString(ID As String) As String
        Dim URLDescription As String

        If ID = "@INDM1@" Then
            URLDescription = frmMain.ConIndividualNameID.IndividualFriendlyName & " [New Individual]"
        ElseIf ID = "@INDFT@" Then
            URLDescription = frmMain.ConFatherNameID.IndividualFriendlyName & " [New Individual]"
        ElseIf ID = "@INDMT@" Then
            URLDescription = frmMain.ConMotherNameID.IndividualFriendlyName & " [New Individual]"
        Else
            URLDescription = GL.NameForenamesSurnameID(CLng(ID), False, "")
        End If

        Return URLDescription
    End Function

    ''' <summary>
    ''' Stacks the font list, toolbar and Panel1 vertically, and Panel1 takes the remaining height.
    ''' For example, with a control height of 300 and a toolbar bottom of 49, Panel1 gets Top 50 and
    ''' Height 250, and rtfSource fills Panel1.
    ''' </summary>
    Private Sub ASRichText_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If ToolbarVisible Then
            ToolStrip1.Top = cmbFontList.Bottom + 1
            Panel1.Top = ToolStrip1.Bottom + 1
            Panel1.Height = Me.Height - Panel1.Top
        Else
            Panel1.Top = 0
            Panel1.Height = Me.Height - Panel1.Top
        End If

        Panel1.Width = Me.Width

        rtfSource.Height = Panel1.Height
        rtfSource.Width = Panel1.Width
    End Sub

    ''' <summary>
    ''' Both the toolbar drop-down and the context menu rebuild the list just before they show, so
    ''' it reflects the entry as it is now.
    ''' </summary>
    Private Sub tsbIndividual_DropDownOpening(sender As Object, e As EventArgs) Handles tsbIndividual.DropDownOpening
        MenIndividualFill()
    End Sub

    Private Sub menRTFcontext_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles menRTFcontext.Opening
        MenIndividualFill()
    End Sub

    ''' <summary>
    ''' Clears the menu first, so repeated openings never duplicate items.
    ''' </summary>
    Private Sub MenIndividualFill()

        'Fill the Individual Menu with Contextual Names

        MenIndividual.Items.Clear()

        If Not InSourceConvertForm Then

            If CurrentEntryType = "01" Then 'Individual Census

                ' Census people are added by ID with no name control, so they get no relationship
                ' label.
                For Each CI As CensusIndividual In CensusIndividuals

                    MenIndividualAdd(CI.ID, Nothing)

                Next

            ElseIf CurrentEntryType = "02" Or CurrentEntryType = "06" Then 'Baptism or memorial

                ' Passing the control gives its relationship label and lets MenIndividualAdd fall
                ' back to the typed name when there is no ID.
                MenIndividualAdd(frmMain.ConIndividualNameID.IndividualID(True), frmMain.ConIndividualNameID)
                MenIndividualAdd(frmMain.ConFatherNameID.IndividualID(True), frmMain.ConFatherNameID)
                MenIndividualAdd(frmMain.ConMotherNameID.IndividualID(True), frmMain.ConMotherNameID)

            ElseIf CurrentEntryType = "03" Then 'Marriage

                MenIndividualAdd(frmMain.ConIndividualNameID.IndividualID(True), frmMain.ConIndividualNameID)
                MenIndividualAdd(frmMain.ConSpouseNameID.IndividualID(True), frmMain.ConSpouseNameID)
                MenIndividualAdd(frmMain.ConFatherNameID.IndividualID(True), frmMain.ConFatherNameID)
                MenIndividualAdd(frmMain.ConMotherNameID.IndividualID(True), frmMain.ConMotherNameID)
                MenIndividualAdd(frmMain.ConSpouseFatherNameID.IndividualID(True), frmMain.ConSpouseFatherNameID)
                MenIndividualAdd(frmMain.ConSpouseMotherNameID.IndividualID(True), frmMain.ConSpouseMotherNameID)

            ElseIf CurrentEntryType = "05" Or CurrentEntryType = "04" Then '  Burial or death

                MenIndividualAdd(frmMain.ConIndividualNameID.IndividualID(True), frmMain.ConIndividualNameID)
                MenIndividualAdd(frmMain.ConSpouseNameID.IndividualID(True), frmMain.ConSpouseNameID)
                MenIndividualAdd(frmMain.ConFatherNameID.IndividualID(True), frmMain.ConFatherNameID)
                MenIndividualAdd(frmMain.ConMotherNameID.IndividualID(True), frmMain.ConMotherNameID)

            ElseIf CurrentEntryType = "08" Or CurrentEntryType = "07" Then 'Probate multi-individual

                ' Each control in FlwMain is cast to ASProbateMIIndividual, so any other control
                ' type there makes the loop throw.
                For Each PMII As ASProbateMIIndividual In frmMain.conProbateMI.FlwMain.Controls

                    MenIndividualAdd(PMII.conIndividual.IndividualID(True), Nothing)

                Next
            End If

            ' The informant is added after the main people, and only for types 06 and 04.
            If CurrentEntryType = "06" Or CurrentEntryType = "04" Then
                MenIndividualAdd(frmMain.ConInformant.conInformantName.IndividualID(True), frmMain.ConInformant.conInformantName)
            End If


            ' Linked individuals are added for every type except 01, 10, 08 and 07. A type matched
            ' by none of the branches above, such as 09, gets only these, while type 10 gets
            ' nothing from this branch.
            If Not (CurrentEntryType = "01" Or CurrentEntryType = "10" Or CurrentEntryType = "08" Or CurrentEntryType = "07") Then

                For Each LinkedIndivid As ASLinkedIndividuals.AssocIndivid In frmMain.ConLinkedIndividuals.IndividualsForDisplay
                    MenIndividualAdd(LinkedIndivid.IndID, Nothing, LinkedIndivid.Description)
                Next
            End If


        Else

            ' An exception while reading the source individuals is swallowed, leaving any items
            ' added before it.
            Try

                For Each Individual In frmSourceConvert.conFilter.GetSourceIndividualDetails

                    MenIndividualAdd(Individual.ID, Nothing)

                Next
            Catch ex As System.Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' The relationship label comes from the control when one is given, otherwise from
    ''' aiDescription.
    ''' </summary>
    Private Sub MenIndividualAdd(ID As Long, n As ASIndividualNameID, Optional aiDescription As String = "")
        Dim Name As String = ""
        Dim GUID As String = ""
        Dim RelDescription As String = ""

        If n IsNot Nothing Then
            RelDescription = n.RelationshipDescription
        ElseIf aiDescription <> "" Then
            RelDescription = aiDescription
        End If

        ' The custom renderer is assigned only once, the first time it is not already in use.
        If Not TypeOf MenIndividual.Renderer Is clsToolStripRender Then MenIndividual.Renderer = New clsToolStripRender


        ' An ID above -1 is looked up as a record; otherwise the entry is built from the control's
        ' typed name, and it is skipped when that name is empty.
        If ID > -1 Then

            'Individual has been selected from census list
            'Get ID
            GUID = ID.ToString

            'Get name
            Dim IndNames As List(Of String) = GL.GetAllNameForenamesSurname(ID, False, True)
            ' The first name becomes the top item. With several names, every name, including the
            ' first, is added as a child, so the names A and B give a top item A with children A
            ' and B.
            Dim ParentItem As ToolStripMenuItem = MenIndividualAddName(GUID, IndNames(0), RelDescription, MenIndividual)

            MenIndividual.Items.Add(ParentItem)

            If IndNames.Count > 1 Then
                For Each IndName In IndNames
                    ParentItem.DropDownItems.Add(MenIndividualAddName(GUID, IndName, RelDescription, MenIndividual))
                Next
            End If

        ElseIf n IsNot Nothing AndAlso n.TxtName.Text <> "" Then

            'Get ID
            GUID = n.AutoTextKeyWord("ID", False)

            'Get name
            Name = n.AutoTextKeyWord("FULL", False)

            ' Entries whose control yields no ID keyword are left out.
            If GUID <> "" Then MenIndividual.Items.Add(MenIndividualAddName(GUID, Name, RelDescription, MenIndividual))

        End If
    End Sub

    ''' <summary>
    ''' The label is the name followed by the relationship in brackets, and Tag carries the ID
    ''' string that menIndividual_Click puts into the link.
    ''' </summary>
    Private Function MenIndividualAddName(ID As String, Name As String, Relationship As String, ParentMenu As ContextMenuStrip) As ToolStripMenuItem
        Dim Men As ToolStripMenuItem

        If Relationship <> "" Then Name &= " [" & Relationship & "]"

        Men = New ToolStripMenuItem(Name)

        ' The font and colour are applied only when both ASFont and ColourSchemeCurrent exist; And
        ' evaluates both sides.
        If ASFont IsNot Nothing And ColourSchemeCurrent IsNot Nothing Then
            Men.Font = Me.ParentForm.Font
            Men.ForeColor = ColourSchemeCurrent.ColourTextListText
        End If

        Men.Tag = ID
        AddHandler Men.Click, AddressOf Me.menIndividual_Click

        Return Men

    End Function

    ''' <summary>
    ''' Removes one trailing copy of endstring if present, so TrimEndString("abc\par", "\par")
    ''' returns "abc".
    ''' </summary>
    Private Function TrimEndString(s As String, endstring As String) As String

        If s.EndsWith(endstring) Then Return s.Remove(s.Length - endstring.Length) Else Return s

    End Function

    Private Sub menIndividual_Click(sender As Object, e As EventArgs)

        ' Nothing is inserted while InLink() is true.
        If InLink() Then Exit Sub

        ' The label's last bracketed part is cut off, so "John Smith [Father]" becomes "John
        ' Smith". A bracket at index 0 is kept because pos must be above 0.
        Dim ind As String = CType(sender, ToolStripMenuItem).Text
        Dim indID As String = CType(sender, ToolStripMenuItem).Tag.ToString

        'Get index pos of any relationship description
        Dim pos As Integer = ind.LastIndexOf(" [")

        'If description found then remove it
        If pos > 0 Then ind = ind.Substring(0, pos)

        UndoRedo.Push(rtfSource, "Insert individual reference")

        Dim link As StringBuilder = New StringBuilder
        link.Append("{\rtf1")
        If Opt.GetBooleanValue("RTFLinkIndividuals", "00") Then 'Insert as hyperlink
            link.Append("{\field{\*\fldinst{HYPERLINK ""rec:" & indID & """}}{\fldrslt{\ul\cf1\cf1\ul " & ind & "}}}")
        Else
            link.Append(ind)
        End If
        link.Append("}")

        ' The selection is collapsed to the caret, so the insertion never replaces selected text.
        rtfSource.Select(rtfSource.SelectionStart, 0)
        rtfSource.SelectedRtf = link.ToString

    End Sub

    ''' <summary>
    ''' A second click while the size dialog exists closes it instead of opening another.
    ''' </summary>
    Private Sub tsbTable_Click(sender As Object, e As EventArgs) Handles tsbTable.Click

        'Display table sub menu

        If frmTableSizeDialog.Created Then
            frmTableSizeDialog.Close()
        Else

            frmTableSizeDialog.StartPosition = FormStartPosition.WindowsDefaultLocation

            'Suspend layout to prevent problems with controls placed in Panel being displayed before we set the owner message loop below.
            frmTableSizeDialog.SuspendLayout()

            ' The button's location is converted to screen coordinates, and the dialog is placed
            ' just below it.
            Dim pos As Point = ToolStrip1.PointToScreen(tsbTable.Bounds.Location)
            pos.Y += tsbTable.Height
            frmTableSizeDialog.Show(pos, Me, ParentForm)

        End If
    End Sub

    Private Sub Panel1_DpiChangedAfterParent(sender As Object, e As EventArgs)

        'Update font of toolbar, context menu and each item within them to reflect DPI change

        If PreviousToolBarScalingApplied <> DeviceDpi Then

            ' The font is scaled by the ratio of the new DPI to the last applied one, so 9 pt
            ' going from 96 to 144 DPI becomes 13.5 pt.
            Dim newToolbarFont As Font = New Font(Font.FontFamily, CSng(Font.Size * (DeviceDpi / PreviousToolBarScalingApplied)), Font.Style, GraphicsUnit.Point, Font.GdiCharSet)
            ' The applied DPI is recorded, so a later event at the same DPI changes nothing.
            PreviousToolBarScalingApplied = DeviceDpi

            ToolStrip1.Font = newToolbarFont
            For Each item As ToolStripItem In ToolStrip1.Items
                item.Font = newToolbarFont
            Next

            menRTFcontext.Font = newToolbarFont
            For Each item As ToolStripItem In menRTFcontext.Items
                If TypeOf item Is ToolStripSeparator Then Continue For
                ' Separators are skipped, and the other items are updated through
                ' UpdateToolStripMenuItemFont with the control's Font.
                UpdateToolStripMenuItemFont(item, Font, False)
            Next

            MenIndividual.Font = newToolbarFont
            For Each item As ToolStripItem In MenIndividual.Items
                If TypeOf item Is ToolStripSeparator Then Continue For
                UpdateToolStripMenuItemFont(item, Font, False)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Restores the rtf saved by ASRichText_DpiChangedBeforeParent, with IgnoreRTFUpdate raised
    ''' only during the assignment.
    ''' </summary>
    Private Sub ASRichText_DpiChangedAfterParent(sender As Object, e As EventArgs)
        IgnoreRTFUpdate = True

        'Restore rtf source
        rtfSource.Rtf = BeforeDPIChangeRTF

        IgnoreRTFUpdate = False
    End Sub

    Private Sub ASRichText_DpiChangedBeforeParent(sender As Object, e As EventArgs)
        'Store rtf
        BeforeDPIChangeRTF = rtfSource.Rtf
    End Sub

    ''' <summary>
    ''' Rewrites the first font size in the rtf to the new size in whole points. CInt rounds halves
    ''' to even, so 10.5 pt becomes 10 and 11.5 pt becomes 12.
    ''' </summary>
    Private Sub rtfSource_FontChanged(sender As Object, e As EventArgs) Handles rtfSource.FontChanged
        IgnoreRTFUpdate = True

        rtfSource.Rtf = ReplaceFirstRTFFs(rtfSource.Rtf, CInt(rtfSource.Font.SizeInPoints))

        IgnoreRTFUpdate = False
    End Sub

End Class
