' Handles the toolbar buttons, font combos, clipboard commands, keyboard shortcuts and context
' menu of a rich text editor built on rtfSource. Most edits first push the current state of
' rtfSource onto UndoRedo with a description, then change the selection, so Undo and Redo can put
' back both the RTF and the selection. rtfHidden is a scratch box: paste sends clipboard RTF
' through it and two converter classes, and InTable and InLink type a marker into a copy of the
' document to inspect the RTF around the caret. PreviewKeyDown sets PreviewHandled for the
' shortcuts it handles, and KeyDown reads that flag to swallow the same key; MouseDown and MouseUp
' together record a layout change.
Imports System.Text

Partial Public Class ASRichText
    Inherits UserControl


    ''' <summary>
    ''' Keeps one alignment button current in CurrentAlign. Clicking the button that is already
    ''' current only sets it checked again, with no undo entry and no change to the text.
    ''' </summary>
    Private Sub tsbAlign_Click(sender As Object, e As EventArgs) Handles tsbLeftAlign.Click, tsbCentreAlign.Click, tsbRightAlign.Click, tsbJustify.Click
        Dim alignbutton As ToolStripButton
        Dim cPos As Integer
        Dim cLen As Integer
        Dim findStart As Integer

        alignbutton = sender
        If alignbutton Is CurrentAlign Then
            CurrentAlign.Checked = True
        Else
            ' The undo entry is pushed before the old button is unchecked and the alignment
            ' changes, so it holds the prior alignment.
            UndoRedo.Push(rtfSource, "Alignment Change")
            CurrentAlign.Checked = False
            CurrentAlign = DirectCast(sender, ToolStripButton)

            ' SelectionAlignment offers only Left, Right and Center, so justify is done by
            ' rewriting RTF control words in the branch below.
            If CurrentAlign Is tsbLeftAlign Then
                rtfSource.SelectionAlignment = HorizontalAlignment.Left
            ElseIf CurrentAlign Is tsbRightAlign Then
                rtfSource.SelectionAlignment = HorizontalAlignment.Right
            ElseIf CurrentAlign Is tsbCentreAlign Then
                rtfSource.SelectionAlignment = HorizontalAlignment.Center
            ElseIf CurrentAlign Is tsbJustify Then
                ' Justify acts only when the selection has RTF to rewrite.
                If rtfSource.SelectedRtf <> "" Then
                    ' Need to replace \qr with \qj
                    cPos = rtfSource.SelectionStart
                    cLen = rtfSource.SelectionLength
                    Do
                        ' Each pass finds the next "\qr". One preceded by a backslash is an
                        ' escaped backslash followed by plain text, so it is skipped by moving
                        ' past its three characters. A real one is swapped in place for "\qj", for
                        ' example "\pard\qr Text" becomes "\pard\qj Text". findStart does not move
                        ' after a swap, because the next search from that index can no longer
                        ' match the replaced word.
                        findStart = rtfHidden.Rtf.IndexOf("\qr", findStart)
                        If findStart <> -1 Then
                            If findStart = 0 OrElse rtfHidden.Rtf.Substring(findStart - 1, 1) <> "\" Then
                                rtfHidden.Rtf = rtfHidden.Rtf.Remove(findStart, 3)
                                rtfHidden.Rtf = rtfHidden.Rtf.Insert(findStart, "\qj")
                            Else
                                findStart += 3
                            End If
                        Else
                            Exit Do
                        End If
                    Loop Until findStart >= rtfHidden.Rtf.Length
                    ' Setting SelectedRtf moves the caret, so the saved start and length are
                    ' restored afterwards.
                    rtfSource.SelectedRtf = rtfHidden.Rtf
                    rtfSource.SelectionStart = cPos
                    rtfSource.SelectionLength = cLen
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' One ColFont dialog serves both buttons. It is preloaded with the selection's current
    ''' foreground or background colour so the user starts from it.
    ''' </summary>
    Private Sub tsbTextColour_Click(sender As Object, e As EventArgs) Handles tsbTextColour.Click, tsbHighlightColour.Click
        If sender Is tsbTextColour Then
            ColFont.Color = rtfSource.SelectionColor
        Else
            ColFont.Color = rtfSource.SelectionBackColor
        End If
        ' VB's RGB returns red + green * 256 + blue * 65536, the blue-green-red order CustomColors
        ' expects. For example, RGB(255, 0, 0) is 255. The dialog keeps 16: Windows drops the rest
        ' and Mono throws on a longer array.
        ColFont.CustomColors = New Integer() {RGB(0, 0, 0), RGB(128, 0, 0), RGB(128, 0, 0), RGB(0, 128, 0), RGB(128, 128, 0), RGB(0, 0, 128), RGB(128, 0, 128), RGB(0, 128, 128), RGB(192, 192, 192), RGB(192, 208, 192), RGB(166, 202, 240), RGB(255, 251, 240), RGB(160, 160, 164), RGB(128, 128, 128), RGB(255, 0, 0), RGB(0, 255, 0), RGB(255, 255, 0), RGB(0, 0, 255), RGB(255, 0, 255), RGB(0, 255, 255), RGB(255, 255, 255)}.Take(16).ToArray
        ColFont.FullOpen = True
        ' The dialog result is not checked. The colour is applied only when the returned Color
        ' differs from the selection's current one.
        ColFont.ShowDialog()
        If sender Is tsbTextColour Then
            ' An undo entry is pushed only when text is selected. With no selection, the change
            ' only sets the formatting at the insertion point.
            If ColFont.Color <> rtfSource.SelectionColor Then
                If rtfSource.SelectionLength > 0 Then UndoRedo.Push(rtfSource, "Colour Change")
                rtfSource.SelectionColor = ColFont.Color
            End If
        Else
            If ColFont.Color <> rtfSource.SelectionBackColor Then
                If rtfSource.SelectionLength > 0 Then UndoRedo.Push(rtfSource, "Highlight Colour Change")
                rtfSource.SelectionBackColor = ColFont.Color
            End If
        End If
    End Sub


    ''' <summary>
    ''' The button's Checked state sets the direction: checked adds 24 to the indent and unchecked
    ''' takes 24 away, so on then off returns the indent to where it was. SelectionBullet then
    ''' follows the same state.
    ''' </summary>
    Private Sub tsbBullet_Click(sender As Object, e As EventArgs) Handles tsbBullet.Click
        UndoRedo.Push(rtfSource, "Bullet")
        If tsbBullet.Checked = True Then
            rtfSource.SelectionIndent += 24
        Else
            rtfSource.SelectionIndent -= 24
        End If
        rtfSource.SelectionBullet = tsbBullet.Checked
    End Sub


    ''' <summary>
    ''' Indent steps are 48, twice the bullet step. The undo entry is pushed unconditionally.
    ''' </summary>
    Private Sub tsbIndentInc_Click(sender As Object, e As EventArgs) Handles tsbIndentInc.Click
        UndoRedo.Push(rtfSource, "Indent Increase")
        rtfSource.SelectionIndent += 48
    End Sub

    ''' <summary>
    ''' The undo entry is pushed even when the guard below makes no change.
    ''' </summary>
    Private Sub tsbIndentDec_Click(sender As Object, e As EventArgs) Handles tsbIndentDec.Click
        UndoRedo.Push(rtfSource, "Indent Decrease")
        ' The guard keeps this button from taking the indent below zero. An indent between 1 and
        ' 47 is left as it is.
        If rtfSource.SelectionIndent >= 48 Then
            rtfSource.SelectionIndent -= 48
        End If
    End Sub
    ''' <summary>
    ''' The current RTF and selection are handed to UndoRedo.Undo in three variables, which are then
    ''' applied to rtfSource. Setting Rtf resets the selection, so start and length must be set
    ''' after it. The tooltip then names the next step to undo.
    ''' </summary>
    Private Sub tsbUndo_Click(sender As Object, e As EventArgs) Handles tsbUndo.Click
        Dim cPos As Integer, sLength As Integer, sRtf As String

        If UndoRedo.CanUndo Then
            sRtf = rtfSource.Rtf
            cPos = rtfSource.SelectionStart
            sLength = rtfSource.SelectionLength
            UndoRedo.Undo(sRtf, cPos, sLength)
            rtfSource.Rtf = sRtf
            rtfSource.SelectionStart = cPos
            rtfSource.SelectionLength = sLength
            tsbUndo.ToolTipText = UndoRedo.UndoNextDescription
        End If
    End Sub
    ''' <summary>
    ''' This mirrors tsbUndo_Click, using Redo and the next redo description.
    ''' </summary>
    Private Sub tsbRedo_Click(sender As Object, e As EventArgs) Handles tsbRedo.Click
        Dim cPos As Integer, sLength As Integer, sRtf As String

        If UndoRedo.CanRedo Then
            sRtf = rtfSource.Rtf
            cPos = rtfSource.SelectionStart
            sLength = rtfSource.SelectionLength
            UndoRedo.Redo(sRtf, cPos, sLength)
            rtfSource.Rtf = sRtf
            rtfSource.SelectionStart = cPos
            rtfSource.SelectionLength = sLength
            tsbRedo.ToolTipText = UndoRedo.RedoNextDescription
        End If
    End Sub
    ''' <summary>
    ''' Entry 0 of the font list stands for the control's default font, DefaultFontVal.Name. Any
    ''' other entry uses its own text as the font name. An undo entry is pushed only when text is
    ''' selected.
    ''' </summary>
    Private Sub cmbFontList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFontList.SelectedIndexChanged
        If cmbFontList.SelectedIndex = 0 Then
            If rtfSource.SelectionLength > 0 Then UndoRedo.Push(rtfSource, "Font Change")
            ApplyFontOrStyleToSelection(DefaultFontVal.Name, FontStyle.Regular, False, -1)
        Else
            If rtfSource.SelectionLength > 0 Then UndoRedo.Push(rtfSource, "Font Change")
            ApplyFontOrStyleToSelection(cmbFontList.SelectedItem.ToString, FontStyle.Regular, False, -1)
        End If
        ' Focus goes back to the editor only while the toolbar is shown.
        If ToolbarVisible Then rtfSource.Focus()
    End Sub

    ''' <summary>
    ''' Size entries may carry a suffix, so only the leading digits are kept. For example, "12
    ''' (default)" gives "12". An entry that does not start with a digit leaves sizeVal empty, and
    ''' nothing is applied.
    ''' </summary>
    Private Sub cmbFontSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFontSize.SelectedIndexChanged

        Dim tmpVal As String
        Dim sizeVal As String = ""

        tmpVal = CType(cmbFontSize.SelectedItem, String)
        For Each c As Char In tmpVal
            If IsNumeric(c) Then
                sizeVal &= c
            Else
                Exit For
            End If
        Next

        If sizeVal.Length > 0 And IsNumeric(sizeVal) Then
            If rtfSource.SelectionLength > 0 Then UndoRedo.Push(rtfSource, "Font Change")
            ' An empty font name is passed with the size, so only the size changes.
            ApplyFontOrStyleToSelection("", FontStyle.Regular, False, CSng(sizeVal))
            If ToolbarVisible Then rtfSource.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the size box turns typed text into a list entry. Setting SelectedItem then raises
    ''' SelectedIndexChanged, which applies the size. The key is marked handled and suppressed so it
    ''' goes no further.
    ''' </summary>
    Private Sub cmbFontSize_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbFontSize.KeyDown

        Dim val As String, newText As String = ""
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            val = cmbFontSize.Text
            ' The leading digits are kept, so "14pt" becomes "14".
            For Each c As Char In val
                If IsNumeric(c) Then
                    newText &= c
                Else
                    Exit For
                End If
            Next
            If newText.Length > 0 And IsNumeric(newText) Then
                ' An exact entry is chosen first, then the same number with the " (default)"
                ' suffix. Only if neither exists is a new entry added, so a default size is not
                ' listed twice.
                If cmbFontSize.Items.Contains(newText) Then
                    cmbFontSize.SelectedItem = newText
                Else
                    If cmbFontSize.Items.Contains(newText & " (default)") Then
                        cmbFontSize.SelectedItem = newText & " (default)"
                    Else
                        cmbFontSize.Items.Add(newText)
                        cmbFontSize.SelectedItem = newText
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cut changes the document, so an undo entry is pushed. Nothing happens when no text is
    ''' selected.
    ''' </summary>
    Private Sub tsbCut_Click(sender As Object, e As EventArgs) Handles tsbCut.Click
        If rtfSource.SelectedText <> "" Then
            UndoRedo.Push(rtfSource, "Cut Text")
            rtfSource.Cut()
        End If
    End Sub

    ''' <summary>
    ''' Copy leaves the document unchanged, so no undo entry is pushed.
    ''' </summary>
    Private Sub tsbCopy_Click(sender As Object, e As EventArgs) Handles tsbCopy.Click
        If rtfSource.SelectedText <> "" Then
            rtfSource.Copy()
        End If
    End Sub

    Private Sub tsbPaste_Click(sender As Object, e As EventArgs) Handles tsbPaste.Click
        HandlePaste()
    End Sub

    ''' <summary>
    ''' Looks for "\nestcell" anywhere in the whole document's RTF, not just near the caret.
    ''' </summary>
    Private Function CheckTableInTable() As Boolean
        If rtfSource.Rtf.Contains("\nestcell") Then
            CheckTableInTable = True
        Else
            CheckTableInTable = False
        End If
    End Function


    ''' <summary>
    ''' Builds an RTF table of y rows by x columns and inserts it at the caret. The undo entry is
    ''' pushed before the size test, so a call with zero rows or columns still records one.
    ''' </summary>
    Public Sub DrawTable(ByVal x As Integer, ByVal y As Integer, ByVal PerformTableCheck As Boolean, Optional ByRef TableColumns As List(Of Integer) = Nothing, Optional ByRef TableText As List(Of String) = Nothing)
        Dim i As Integer, j As Integer, tblRTF As StringBuilder, cellPosDefault As Integer, textEntryCount As Integer = -1
        'TableColumns defines the width of each column in relation to 1000. So column 1 could be 500, which means it is half the width of the normal column
        'This will quite possibly lead to the table spilling over onto the edge of the page they don't add up to 1000 (personal experience of being too leizurely when importing a large table!)

        UndoRedo.Push(rtfSource, "Create Table")
        If x > 0 And y > 0 Then

            tblRTF = New StringBuilder
            tblRTF.Append("{\rtf1")
            For i = 1 To y
                tblRTF.Append("\trowd\trgaph108\trpaddl108\trpaddr108\trpaddfl3\trpaddfr3" & vbNewLine)
                ' The \cellx values are running right-hand edges, so each column's width is added
                ' to the last edge. Without TableColumns the edges are 1000, 2000, 3000. With
                ' TableColumns {500, 1000, 750} and x = 3, the edges are 500, 1500 and 2250.
                ' TableColumns therefore needs at least x entries.
                cellPosDefault = 1000
                If TableColumns IsNot Nothing Then cellPosDefault = TableColumns(0)
                For j = 1 To x
                    tblRTF.Append("\cellx" & cellPosDefault) 'Edge of the cell
                    If TableColumns IsNot Nothing And j < x Then ' If values are in the TableColumns list then we step up by TableColumns(j) that user requested for the user. The message at the top 
                        ' might confuse, but say if we want a table with cell sizes 500, 1000, 750 but only have 750, 1000 , 500 then we swap the order round and this works brilliantly!
                        cellPosDefault += (TableColumns(j))
                    Else
                        cellPosDefault += 1000
                    End If
                Next j
                ' Cell text is taken from TableText in row order. textEntryCount starts at -1, so
                ' the first cell reads index 0. For a 2 by 2 table, row 1 uses entries 0 and 1 and
                ' row 2 uses 2 and 3, so TableText needs x * y entries.
                If PerformTableCheck = False Then 'Therefore adding the contents for the table
                    tblRTF.Append("\intbl ")
                    For j = 1 To x
                        tblRTF.Append(TableText(textEntryCount + 1) & "\cell ")
                        textEntryCount += 1
                    Next j
                    tblRTF.Append("\row")
                Else
                    tblRTF.Append("\intbl\cell\row ")
                End If
            Next i
            tblRTF.Append("}")
            ' The selection is collapsed first so the table is inserted at the caret rather than
            ' replacing selected text.
            rtfSource.Select(rtfSource.SelectionStart, 0)
            rtfSource.SelectedRtf = tblRTF.ToString
            ' When checking is requested and the document now has a nested cell anywhere, the
            ' control's own Undo reverses the insertion.
            If PerformTableCheck = True Then
                If CheckTableInTable() Then rtfSource.Undo()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Removes table markup from FHString, which is passed by reference: "&lt;row&gt;",
    ''' "&lt;/row&gt;", "&lt;table=...&gt;" and "&lt;/table&gt;". It then puts a backslash before
    ''' every "|". A tag preceded by a backslash is skipped, and strings of 10 characters or fewer
    ''' are left unchanged.
    ''' </summary>
    Private Sub RemoveTableFromFHGedcom(ByRef FHString As String)
        Dim pos As Integer, pos2 As Integer
        'First remove any Table strings
        'Made amendments as link was escaped incorrectly in the first place - ie. \"  \\" but should be just "

        If FHString.Length > 10 Then

            ' The row searches start at index 5, so a tag wholly inside the first five characters
            ' is not found.
            pos = 5
            Do
                pos = FHString.IndexOf("<row>", pos)

                If pos <> -1 Then
                    If pos = 0 Or FHString.Substring(pos - 1, 1) <> "\" Then ' Only want \"
                        If pos + 5 < FHString.Length Then
                            ' A space directly after "<row>" is removed with the tag, 6 characters
                            ' instead of 5.
                            If FHString.Substring(pos + 5, 1) = " " Then
                                FHString = FHString.Remove(pos, 6)
                            Else
                                FHString = FHString.Remove(pos, 5)
                            End If
                        Else
                            FHString = FHString.Remove(pos, 5)
                        End If
                    Else
                        pos += 5
                        Continue Do
                    End If

                Else
                    Exit Do
                End If
            Loop While pos < FHString.Length

            pos = 5
            Do
                pos = FHString.IndexOf("</row>", pos)
                If pos <> -1 Then
                    If pos > 0 And FHString.Substring(pos - 1, 1) <> "\" Then ' Previously read a \"
                        ' A space directly before "</row>" is removed with it, 7 characters
                        ' starting one place earlier.
                        If FHString.Substring(pos - 1, 1) = " " Then '"\row\par" probably
                            FHString = FHString.Remove(pos - 1, 7)
                        Else
                            FHString = FHString.Remove(pos, 6)
                        End If
                        pos += 2
                    Else
                        pos += 5
                        Continue Do
                    End If
                Else
                    Exit Do
                End If
            Loop While pos < FHString.Length

            pos = 0
            Do
                pos = FHString.IndexOf("<table=""", pos)
                If pos <> -1 Then
                    If pos = 0 OrElse FHString.Substring(pos - 1, 1) <> "\" Then ' Only want \"
                        ' Everything from "<table=" through the next ">" is removed, attributes
                        ' included. If no ">" follows, the loop stops and the rest is left as it
                        ' is.
                        pos2 = FHString.IndexOf(">", pos)
                        If pos2 <> -1 Then
                            FHString = FHString.Remove(pos, (pos2 - pos) + 1)
                        Else
                            Exit Do
                        End If
                    Else
                        pos += 8
                        Continue Do
                    End If
                Else
                    Exit Do
                End If
            Loop While pos < FHString.Length

            pos = 0
            Do
                pos = FHString.IndexOf("</table>", pos)
                If pos <> -1 Then
                    If pos = 0 OrElse FHString.Substring(pos - 1, 1) <> "\" Then ' Only want \"
                        FHString = FHString.Remove(pos, 8)
                    Else
                        pos += 8
                        Continue Do
                    End If
                Else
                    Exit Do
                End If
            Loop While pos < FHString.Length

            pos = 0
            Do
                ' Inserting "\" at pos moves the "|" to pos + 1, which pos then steps onto. The
                ' next search finds the same "|", now escaped, and moves past it. So "a|b" becomes
                ' "a\|b", and an existing "\|" is left alone.
                pos = FHString.IndexOf("|", pos)
                If pos <> -1 Then
                    If pos = 0 OrElse FHString.Substring(pos - 1, 1) <> "\" Then
                        FHString = FHString.Insert(pos, "\")
                    End If
                    pos += 1
                Else
                    Exit Do
                End If
            Loop While pos < FHString.Length
        End If
    End Sub

    ''' <summary>
    ''' Formatted paste happens only when the clipboard has RTF and no text is passed in. Otherwise
    ''' plain text is inserted, either PastedText or the clipboard text. If the clipboard has
    ''' neither format and nothing is passed in, nothing happens and no undo entry is pushed.
    ''' </summary>
    Private Sub HandlePaste(Optional ByVal PastedText As String = "")
        Dim nestedTableInTable As Boolean, FHString As String = "", gedconverter As clsGedcomtoRTFHandler, fhConverter As clsRTFtoGedcomHandler
        If Clipboard.ContainsData(DataFormats.Rtf) And PastedText = "" Then
            UndoRedo.Push(rtfSource, "Paste formatted text")
            ' The clipboard RTF is first tried at the current selection in a copy of the document,
            ' only to see whether the combined result holds "\nestcell".
            rtfHidden.Rtf = rtfSource.Rtf
            rtfHidden.SelectionStart = rtfSource.SelectionStart
            rtfHidden.SelectionLength = rtfSource.SelectionLength
            If Clipboard.ContainsData(DataFormats.Rtf) Then rtfHidden.SelectedRtf = CStr(Clipboard.GetData(DataFormats.Rtf))

            'Compare version below to Ancestral Sources on if table is already present to prevent nested tables
            nestedTableInTable = False
            If rtfHidden.Rtf.Contains("\nestcell") Then
                nestedTableInTable = True
            End If
            ' rtfHidden is then reset to the clipboard RTF alone. It is converted to an FH string
            ' and back to RTF, with table markup stripped when nesting was found, and the result
            ' replaces rtfSource's selection.
            rtfHidden.Rtf = CStr(Clipboard.GetData(DataFormats.Rtf))
            fhConverter = New clsRTFtoGedcomHandler(DefaultFontVal, rtfHidden, FontHashTable)

            FHString = ""
            fhConverter.ConvertRTFtoFHFormat(rtfHidden.Rtf, FHString)

            If nestedTableInTable Then
                RemoveTableFromFHGedcom(FHString)
            End If
            gedconverter = New clsGedcomtoRTFHandler(DefaultFontVal, rtfHidden)
            gedconverter.ConvertGedcomToRichText(FHString)
            rtfSource.SelectedRtf = rtfHidden.Rtf
            Exit Sub
        ElseIf Clipboard.ContainsData(DataFormats.Text) Or PastedText <> "" Then
            UndoRedo.Push(rtfSource, "Paste text")
            If PastedText = "" Then
                ' Setting SelectedText inserts the text without formatting.
                rtfSource.SelectedText = CStr(Clipboard.GetData(DataFormats.Text))
            Else
                rtfSource.SelectedText = PastedText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any exception from reading the clipboard is ignored, and tsbPaste keeps its previous Enabled
    ''' state.
    ''' </summary>
    Private Sub CheckClipboardPasteEnable()
        Try
            If Clipboard.ContainsData(DataFormats.Rtf) Or Clipboard.ContainsData(DataFormats.Text) Then ' Enable Paste
                tsbPaste.Enabled = True
            Else ' Disable paste
                tsbPaste.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' This pushes its own undo entry, and HandlePaste pushes a further "Paste text" entry. If the
    ''' Unicode text is empty, HandlePaste falls back to the clipboard formats, including the
    ''' formatted RTF path.
    ''' </summary>
    Private Sub menPasteUnformatted_Click(sender As Object, e As EventArgs) Handles menPasteUnformatted.Click
        Dim clipString As String
        UndoRedo.Push(rtfSource, "Paste unformatted text")
        clipString = Clipboard.GetText(TextDataFormat.UnicodeText)
        HandlePaste(clipString)
    End Sub


    Private Sub menPasteWebsite_Click(sender As Object, e As EventArgs) Handles menPasteWebsite.Click
        Dim HTML As String, httpStart As Integer, urlStart As Integer, httpEnd As Object, SourceText As String, HyperLink As String, NewString As String
        If Clipboard.ContainsText(TextDataFormat.Html) Then
            ' Version: A
            'StartHTML: 000000232
            'EndHTML: 000000612
            'StartFragment: 000000262
            'EndFragment: 000000546
            'StartSelection: 000000262
            'EndSelection: 000000536
            'SourceURL: Link

            HTML = Clipboard.GetText(TextDataFormat.Html)
            ' The clipboard HTML header carries a "SourceURL:" line. urlStart skips its 10
            ' characters. Searching for "//" from 14 characters on starts just after
            ' "SourceURL:http", so both http and https addresses are found.
            httpStart = HTML.IndexOf("SourceURL:http")
            If httpStart > -1 Then
                urlStart = httpStart + 10
                httpStart = HTML.IndexOf("//", httpStart + 14)
                If httpStart > -1 Then
                    httpStart = httpStart + 2
                    ' The host name is the text between "//" and the next "/", and it becomes the
                    ' visible link text. The full address runs from urlStart to the end of its
                    ' line. An address with no "/" after the host, or no line break after it,
                    ' pastes nothing.
                    httpEnd = HTML.IndexOf("/", httpStart)

                    If httpEnd > -1 And httpEnd > httpStart Then
                        SourceText = HTML.Substring(httpStart, httpEnd - httpStart) ' Link
                        httpEnd = HTML.IndexOf(vbNewLine, httpEnd)
                        If httpEnd > -1 Then
                            UndoRedo.Push(rtfSource, "Paste text with web link")
                            HyperLink = HTML.Substring(urlStart, httpEnd - urlStart)
                            ' Inserts "Pasted From " followed by a HYPERLINK field, then collapses
                            ' the selection and lets the control's own Paste put the clipboard
                            ' content after it.
                            NewString = "{\rtf1 Pasted From {{\field{\*\fldinst{HYPERLINK """ & HyperLink & """}}{\fldrslt{" & SourceText & "\ul0\cf0}}}}\par}"
                            rtfSource.SelectedRtf = NewString
                            rtfSource.SelectionLength = 0
                            rtfSource.Paste()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub menCut_Click(sender As Object, e As EventArgs) Handles menCut.Click
        tsbCut.PerformClick()
    End Sub

    Private Sub menCopy_Click(sender As Object, e As EventArgs) Handles menCopy.Click
        tsbCopy.PerformClick()
    End Sub

    Private Sub menPaste_Click(sender As Object, e As EventArgs) Handles menPaste.Click
        tsbPaste.PerformClick()
    End Sub

    ''' <summary>
    ''' Read-only boxes record nothing. A right-button press focuses the box and saves the caret and
    ''' selection for the context menu. A left-button press saves the full RTF and selection so
    ''' MouseUp can see whether the mouse action changed the document.
    ''' </summary>
    Private Sub rtfSource_MouseDown(sender As Object, e As MouseEventArgs) Handles rtfSource.MouseDown
        If rtfSource.ReadOnly = False Then
            If e.Button = MouseButtons.Right Then
                If rtfSource.Focused = False Then rtfSource.Focus()
                _MouseRightDownStart = True ' This is reset in the rtfSource_MouseUp event
                _CurrentCharIndex = rtfSource.SelectionStart
                _SelectStartMouseDown = rtfSource.SelectionStart
                _SelectLengthMouseDown = rtfSource.SelectionLength
                mouseDownPoint = e.Location
            Else
                ' Store Prior State
                _MouseDownStart = True
                _RTFMouseDown = rtfSource.Rtf
                _SelectStartMouseDown = rtfSource.SelectionStart
                _SelectLengthMouseDown = rtfSource.SelectionLength
            End If
        End If
    End Sub


    ''' <summary>
    ''' If the RTF changed between press and release, the state saved at MouseDown is pushed as one
    ''' "Layout change" entry. The flags and saved RTF are always cleared, so a MouseUp without a
    ''' MouseDown pushes nothing.
    ''' </summary>
    Private Sub rtfSource_MouseUp(sender As Object, e As MouseEventArgs) Handles rtfSource.MouseUp
        If _MouseDownStart Then
            ' undo layout change
            If rtfSource.Rtf <> _RTFMouseDown Then
                UndoRedo.PushLayoutChange(_RTFMouseDown, _SelectStartMouseDown, _SelectLengthMouseDown, "Layout change")
            End If
        End If
        _MouseDownStart = False
        _MouseRightDownStart = False
        _RTFMouseDown = ""
    End Sub

    Private Sub rtfSource_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles rtfSource.PreviewKeyDown
        ' Special case for paste from clipboard that ignore's Rich Text Boxes Paste Function
        ' This must perform additional processing with the data from RTFHidden box returned

        If (e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.V) OrElse (e.Modifiers = Keys.Shift AndAlso e.KeyCode = Keys.Insert) Then
            ' Paste goes through HandlePaste so pasted RTF is converted rather than inserted raw.
            ' PreviewHandled makes the KeyDown that follows swallow the key.
            PreviewHandled = True
            HandlePaste()
            e.IsInputKey = False
        Else
            ' Keys.Control and Keys.Shift are compared as exact modifier sets, so Ctrl+Shift+V
            ' reaches this branch rather than the Ctrl+V test above.
            If e.KeyCode = Keys.V And e.Modifiers = (Keys.Shift Or Keys.Control) Then
                PreviewHandled = True
                menPasteUnformatted_Click(Nothing, Nothing)
                e.IsInputKey = False
            ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.Z Then
                PreviewHandled = True
                ' Undo and redo run only when their toolbar buttons are enabled.
                If tsbUndo.Enabled Then tsbUndo.PerformClick()
                e.IsInputKey = False
            ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.Y Then
                PreviewHandled = True
                If tsbRedo.Enabled Then tsbRedo.PerformClick()
                e.IsInputKey = False
            ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.C Then
                PreviewHandled = True
                tsbCopy.PerformClick()
                e.IsInputKey = False
            ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.X Then
                PreviewHandled = True
                tsbCut.PerformClick()
                e.IsInputKey = False
            ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.A Then
                ' Want to ensure this is also captured for Undo on mouseselect
                PreviewHandled = True
                rtfSource.SelectAll()
                e.IsInputKey = False
            Else
                ' Clearing the flag lets KeyDown apply its own rules to every other key.
                PreviewHandled = False
                ' Other Key (Ascii/ Cursors etc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shortcut keys already handled in PreviewKeyDown are marked handled here and go no further.
    ''' </summary>
    Private Sub rtfSource_KeyDown(sender As Object, e As KeyEventArgs) Handles rtfSource.KeyDown
        ' This will store before Editing Key, eg " "
        If PreviewHandled Then
            e.Handled = True
            Exit Sub
        End If

        If e.Modifiers = Keys.Control And e.KeyCode = Keys.B Then
            e.Handled = True
            tsbBold.PerformClick()
        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.I Then
            e.Handled = True
            e.SuppressKeyPress = True
            tsbItalics.PerformClick()
        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.U Then
            e.Handled = True
            tsbUnderline.PerformClick()
        ElseIf e.Modifiers = Keys.Control Then 'Control Only
            e.Handled = False
        Else
            ' Every other key, including cursor keys, pushes a "Typing" entry before the key
            ' changes the text, so the entry holds the state before the edit.
            UndoRedo.Push(rtfSource, "Typing") 'Retained in KeyDown so isn't regarded as a prior state
            ' Other Key (Ascii/ Cursors etc)
        End If
    End Sub

    ''' <summary>
    ''' Types the marker at the caret in a copy of the document, finds it in the RTF, then walks
    ''' back one character at a time. An unescaped "\row" reached first means the caret is past a
    ''' finished row, so the result is False. An unescaped "\intbl" reached first gives True. If the
    ''' marker is not found, pos is -1 and the result is False.
    ''' </summary>
    Private Function InTable() As Boolean
        ' Checks if in Table
        Dim pos As Integer

        rtfHidden.Rtf = rtfSource.Rtf
        rtfHidden.SelectionStart = rtfSource.SelectionStart
        rtfHidden.SelectedText = TableEditInfo.SpecialMarker

        pos = rtfHidden.Rtf.IndexOf(TableEditInfo.SpecialMarker)
        InTable = False
        While pos > 1
            If rtfHidden.Rtf.Substring(pos, 4) = "\row" AndAlso rtfHidden.Rtf.Substring(pos - 1, 1) <> "\" Then
                Exit While
            ElseIf rtfHidden.Rtf.Substring(pos, 6) = "\intbl" AndAlso rtfHidden.Rtf.Substring(pos - 1, 1) <> "\" Then
                'In table (only if not part of a table in table)
                InTable = True
                Exit While
            Else
                pos -= 1
            End If
        End While
        Return InTable
    End Function

    ''' <summary>
    ''' Uses the same marker search as InTable, walking back from the marker. "}}}", the close of a
    ''' field group, reached first gives False. "{HYPERLINK" reached first gives True.
    ''' </summary>
    Private Function InLink() As Boolean
        ' Checks if in Link
        Dim pos As Integer, c As Boolean


        rtfHidden.Rtf = rtfSource.Rtf
        rtfHidden.SelectionStart = rtfSource.SelectionStart
        rtfHidden.SelectedText = TableEditInfo.SpecialMarker

        pos = rtfHidden.Rtf.IndexOf(TableEditInfo.SpecialMarker)
        If pos = -1 Then 'Indicates the end of the document 
            Return True
        End If
        c = False
        While pos > 1
            If rtfHidden.Rtf.Substring(pos, 3) = "}}}" Then
                Exit While
            ElseIf rtfHidden.Rtf.Substring(pos, 10) = "{HYPERLINK" Then
                c = True
                'Must now be a real hyperlink (ignore intbl as could be overriden by table in table)
                Exit While
            Else
                pos -= 1
            End If
        End While
        Return c
    End Function


    ''' <summary>
    ''' Copy needs a selection, and Cut needs a selection in a writable box. The web paste item is
    ''' shown whenever the clipboard has HTML, even in a read-only box.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles menRTFcontext.Opening
        menCopy.Enabled = rtfSource.SelectedText.Length > 0
        ' Paste starts enabled only for RTF in a writable box. In a writable box, any plain text
        ' or HTML on the clipboard then enables it too.
        menCut.Enabled = (rtfSource.SelectedText.Length > 0) And (rtfSource.ReadOnly = False)
        menPaste.Enabled = (Clipboard.ContainsText(TextDataFormat.Rtf) And rtfSource.ReadOnly = False)

        If Clipboard.ContainsText() = True Then
            menPasteUnformatted.Enabled = True
            menPaste.Enabled = (rtfSource.ReadOnly = False)
        Else
            menPasteUnformatted.Enabled = False
        End If
        If Clipboard.ContainsText(TextDataFormat.Html) Then
            menPasteWebsite.Visible = True
            menPaste.Enabled = (rtfSource.ReadOnly = False)
        Else
            menPasteWebsite.Visible = False
        End If

        'Now to check if in Table
        menTableSubMenu.Enabled = (rtfSource.SelectionLength = 0)
        ' The nested If calls InTable only while the table submenu is still enabled, so the
        ' document is copied into rtfHidden only when there is no selection. The submenu is filled
        ' only when the caret is in a table.
        If menTableSubMenu.Enabled Then If Not InTable() Then menTableSubMenu.Enabled = False
        If menTableSubMenu.Enabled = True Then DisplayTableSubMenu()
    End Sub

End Class
