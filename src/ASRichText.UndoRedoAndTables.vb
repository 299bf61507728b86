' Keeps undo and redo history for the editor, paints checked toolbar buttons, and edits tables by
' working on a tagged text form of the document. clsUndoRedo holds two stacks of RTF snapshots
' with their selection. A push empties the redo stack, and Undo and Redo swap the caller's current
' state for the popped snapshot, raising events when availability or the next description changes.
' TableEditInfo copies the visible control into a hidden one, puts a marker string at the caret,
' converts the result into FHOut and scans it once to record each row's and cell's offsets and the
' cell holding the marker. Its row edits splice FHOut using those offsets and then call UpdateRTF,
' so each instance only describes the table as it stood when it was constructed.
Imports System.Windows
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Microsoft
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Collections.Generic

Partial Public Class ASRichText
    Inherits System.Windows.Forms.UserControl

    Partial Public Class clsUndoRedo
        ''' <summary>
        ''' One snapshot: the whole RTF text, the selection start and length, and the description
        ''' used in tooltips; both stacks hold this same type.
        ''' </summary>
        Private Class UndoItem
            Public _RTFText As String
            Public _SelectStart As Integer
            Public _SelectLength As Integer
            Public _Description As String

            Public Sub New(ByRef rtfText As String, ByVal SelectStart As Integer, ByVal SelectLength As Integer, ByRef Description As String)
                _RTFText = rtfText
                _SelectStart = SelectStart
                _SelectLength = SelectLength
                _Description = Description
            End Sub
        End Class

        ''' <summary>
        ''' These notifications carry no data, so a listener must read CanUndo, CanRedo or the
        ''' description properties to learn the new state.
        ''' </summary>
        Public Delegate Sub RedoEnableDisableStatusChangedEventHandler()
        Public Delegate Sub RedoToolTipChangeEventHandler()
        Public Delegate Sub UndoEnableDisableStatusChangedEventHandler()
        Public Delegate Sub UndoToolTipChangeEventHandler()

        Public Event RedoEnableDisableStatusChanged As RedoEnableDisableStatusChangedEventHandler
        Public Event RedoToolTipChange As RedoToolTipChangeEventHandler

        Public ReadOnly Property CanUndo As Boolean
            Get
                Return UndoStack.Count() > 0
            End Get
        End Property

        Public ReadOnly Property CanRedo As Boolean
            Get
                Return RedoStack.Count() > 0
            End Get
        End Property

        ''' <summary>
        ''' Tooltip text for the next undo; a top entry described as Typing gives "Undo Typing
        ''' (Ctrl+Z)".
        ''' </summary>
        Public ReadOnly Property UndoNextDescription As String
            Get
                If UndoStack.Count() > 0 Then
                    Return "Undo " & UndoStack.Peek()._Description & " (Ctrl+Z)"
                Else
                    Return "Can't Undo"
                End If
            End Get
        End Property

        Public ReadOnly Property RedoNextDescription As String
            Get
                If RedoStack.Count() > 0 Then
                    Return "Redo " & RedoStack.Peek()._Description & " (Ctrl+Y)"
                Else
                    Return "Can't Redo"
                End If
            End Get
        End Property

        ''' <summary>
        ''' Snapshots the control's current RTF and selection as the state a later Undo returns to.
        ''' </summary>
        Public Sub Push(ByRef rtfControl As RichTextBox, ByVal Description As String)
            Dim Undo As UndoItem
            With rtfControl
                ' The RTF is read once into temp so that the stored snapshot and the reloaded text
                ' are the same string.
                Dim temp As String = .Rtf
                Undo = New UndoItem(temp, .SelectionStart, .SelectionLength, Description)
                ' The control is reloaded from the exact string just stored. Mono's RichTextBox
                ' writes a \par after the last paragraph and reads it back as one more line, so
                ' there the reload would add a line (and move the caret to the end) on every key.
                If Not RunningOnMono Then .Rtf = temp
            End With

            Dim UndoDescriptionChanged As Boolean = False
            ' The tooltip event is raised only when the top description changes, so repeated
            ' pushes with one description leave the tooltip alone; an empty stack always counts as
            ' a change.
            If UndoStack.Count() = 0 OrElse Description <> UndoStack.Peek()._Description Then
                UndoDescriptionChanged = True
            End If

            UndoStack.Push(Undo)

            ' A count of 1 right after the push means the stack was empty before, so undo has just
            ' become available.
            If UndoStack.Count() = 1 Then
                RaiseEvent UndoEnableDisableStatusChanged()
            End If

            If UndoDescriptionChanged Then
                RaiseEvent UndoToolTipChange()
            End If

            ' A new edit invalidates the redo history; the redo events fire only when there was
            ' something to discard.
            If RedoStack.Count() > 0 Then
                RedoStack.Clear()

                RaiseEvent RedoEnableDisableStatusChanged()
                RaiseEvent RedoToolTipChange()
            End If
        End Sub

        ''' <summary>
        ''' Same bookkeeping as Push, but the before-state is supplied by the caller, for changes
        ''' where it had to be captured before the control was altered; the control is neither read
        ''' nor reloaded here.
        ''' </summary>
        Public Sub PushLayoutChange(ByVal RTFBefore As String, ByVal RTFSelectionStartBefore As Integer, ByVal RTFSelectionLengthBefore As Integer, ByVal Description As String)
            Dim Undo As UndoItem = New UndoItem(RTFBefore, RTFSelectionStartBefore, RTFSelectionLengthBefore, Description)

            Dim UndoDescriptionChanged As Boolean = False
            If UndoStack.Count() = 0 OrElse Description <> UndoStack.Peek()._Description Then
                UndoDescriptionChanged = True
            End If

            UndoStack.Push(Undo)

            If UndoStack.Count() = 1 Then
                RaiseEvent UndoEnableDisableStatusChanged()
            End If

            If UndoDescriptionChanged Then
                RaiseEvent UndoToolTipChange()
            End If

            If RedoStack.Count() > 0 Then
                RedoStack.Clear()

                RaiseEvent RedoEnableDisableStatusChanged()
                RaiseEvent RedoToolTipChange()
            End If
        End Sub

        ''' <summary>
        ''' Exchanges the caller's current state for the top undo snapshot: the current state goes
        ''' onto the redo stack under the popped entry's description, then the ByRef arguments are
        ''' overwritten for the caller to apply. The undo stack must hold an entry, which CanUndo
        ''' reports.
        ''' </summary>
        Public Sub Undo(ByRef rtfText As String, ByRef SelectStart As Integer, ByRef SelectLength As Integer)
            Dim Undo As UndoItem = UndoStack.Pop()
            Dim Redo As UndoItem = New UndoItem(rtfText, SelectStart, SelectLength, Undo._Description)
            RedoStack.Push(Redo)

            If RedoStack.Count() = 1 Then
                RaiseEvent RedoEnableDisableStatusChanged()
            End If
            ' The redo tooltip always changes, because the entry just pushed is now the top of the
            ' redo stack.
            RaiseEvent RedoToolTipChange()

            rtfText = Undo._RTFText
            SelectStart = Undo._SelectStart
            SelectLength = Undo._SelectLength

            ' An emptied stack disables undo; otherwise the tooltip changes only when the newly
            ' exposed entry has a different description.
            If UndoStack.Count() = 0 Then
                RaiseEvent UndoEnableDisableStatusChanged()
                RaiseEvent UndoToolTipChange()
            ElseIf Undo._Description <> UndoStack.Peek()._Description Then
                RaiseEvent UndoToolTipChange()
            End If
        End Sub

        ''' <summary>
        ''' Mirror of Undo: the current state moves to the undo stack and the top redo snapshot is
        ''' handed back through the ByRef arguments. The redo stack must hold an entry, which
        ''' CanRedo reports.
        ''' </summary>
        Public Sub Redo(ByRef rtfText As String, ByRef SelectStart As Integer, ByRef SelectLength As Integer)
            Dim Redo As UndoItem = RedoStack.Pop()
            Dim Undo As UndoItem = New UndoItem(rtfText, SelectStart, SelectLength, Redo._Description)
            UndoStack.Push(Undo)

            If UndoStack.Count() = 1 Then
                RaiseEvent UndoEnableDisableStatusChanged()
            End If
            RaiseEvent UndoToolTipChange()

            rtfText = Redo._RTFText
            SelectStart = Redo._SelectStart
            SelectLength = Redo._SelectLength

            If RedoStack.Count() = 0 Then
                RaiseEvent RedoEnableDisableStatusChanged()
                RaiseEvent RedoToolTipChange()
            ElseIf Redo._Description <> RedoStack.Peek()._Description Then
                RaiseEvent RedoToolTipChange()
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Fills a button that is both check-on-click and checked with solid cornflower blue over its
    ''' whole bounds; every other button is drawn by the standard professional renderer.
    ''' </summary>
    Public Class MyRenderer
        Inherits ToolStripProfessionalRenderer
        Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
            Dim button As ToolStripButton = e.Item

            If Not IsDBNull(button) And button.CheckOnClick = True And button.Checked = True Then
                Dim g As Graphics = e.Graphics
                ' The rectangle starts at the origin because the Graphics given to this handler is
                ' in the item's own coordinates.
                Dim r As New Rectangle(Point.Empty, e.Item.Size)
                g.FillRectangle(Brushes.CornflowerBlue, r)
            Else
                MyBase.OnRenderButtonBackground(e)
            End If

        End Sub
    End Class


    Partial Private Class TableEditInfo
        ''' <summary>
        ''' One list per row and one cell entry per column, holding offsets into FHOut from the
        ''' scan; indexed as (row)(column), matching CurrentCell.Y and X.
        ''' </summary>
        Private rowlist As New List(Of List(Of ClsCellInfo))
        ''' <summary>
        ''' Offset just past each row's closing row tag, indexed by row.
        ''' </summary>
        Private rowendlist As New List(Of Integer)
        ''' <summary>
        ''' Column (X) and row (Y) of the cell holding the marker, counted from 0.
        ''' </summary>
        Public CurrentCell As Point
        ''' <summary>
        ''' Highest row index, and the number of separators in the last row scanned; set to -1, -1
        ''' when no table was found.
        ''' </summary>
        Public MaxCell As Point
        Public TableDefinitionStart As Integer = -1
        ''' <summary>
        ''' Offset where the closing table tag begins; the tag is 8 characters long.
        ''' </summary>
        Public TableDefinitionEnd As Integer = -1
        Public CurrentMarkerPos As Integer = -1
        ''' <summary>
        ''' Inserted at the caret so its position survives the conversion and can be found again
        ''' with IndexOf; it must not otherwise occur in the text.
        ''' </summary>
        Public Const SpecialMarker As String = "##xxx#G#xxx##"
        Public FHOut As String = ""
        Private DefaultFontVal As Font

        Private RTFNormalcontrol As System.Windows.Forms.RichTextBox
        Private RTFHiddencontrol As System.Windows.Forms.RichTextBox
        Private _FontHashTable As Hashtable

        ''' <summary>
        ''' Scans the table at once, so the offsets and cell positions are ready as soon as the
        ''' object exists.
        ''' </summary>
        Public Sub New(ByRef DefFont As Font, ByRef RTFcont As System.Windows.Forms.RichTextBox, ByRef RTFHidcont As System.Windows.Forms.RichTextBox, ByRef FontHashTable As Hashtable)
            DefaultFontVal = DefFont
            RTFNormalcontrol = RTFcont
            RTFHiddencontrol = RTFHidcont
            _FontHashTable = FontHashTable
            TableRowColumn()
        End Sub

        Private Sub TableRowColumn()
            ' Only the hidden copy receives the marker, which replaces its selection at the caret
            ' position taken from the visible control; the visible document is left untouched.
            RTFHiddencontrol.Rtf = RTFNormalcontrol.Rtf
            RTFHiddencontrol.SelectionStart = RTFNormalcontrol.SelectionStart
            RTFHiddencontrol.SelectedText = SpecialMarker
            Dim RTFConverter As clsRTFtoGedcomHandler = New clsRTFtoGedcomHandler(DefaultFontVal, RTFHiddencontrol, _FontHashTable)
            RTFConverter.ConvertRTFtoFHFormat(RTFHiddencontrol.Rtf, FHOut)

            CurrentMarkerPos = FHOut.IndexOf(SpecialMarker)

            Dim tablestart As Integer
            tablestart = CurrentMarkerPos

            ' Searches backwards from the marker for the nearest table opening tag; one preceded
            ' by a backslash is escaped text, so the search repeats from that offset. Finding none
            ' shows an error and leaves MaxCell at -1, -1.
            Do
                tablestart = FHOut.LastIndexOf("<table=""", tablestart)
                If tablestart = -1 Then
                    MessageBox.Show("Unexpected Error: not actually in table?!")
                    MaxCell.X = -1
                    MaxCell.Y = -1
                    Exit Sub
                End If
            Loop While tablestart <> 0 AndAlso FHOut.Substring(tablestart - 1, 1) = "\" AndAlso tablestart >= 0

            TableDefinitionStart = tablestart

            ' Both counters start at -1 so the first row tag brings the row to 0 and its first
            ' cell to column 0.
            Dim rowcount As Integer = -1
            Dim celllcount As Integer = -1
            Dim currentcellstart As ClsCellInfo = Nothing

            Dim I As Integer = tablestart
            Dim inhiddencode As Boolean = False
            ' Single forward pass from the table tag until the closing tag. For "<row>a|b</row>"
            ' starting at offset 100, the cells start at 105 and 107 and rowendlist gets 114.
            Do
                ' Checked before any branch advances I, so the cell is recorded at the marker's
                ' first character; the marker's own characters fall through to the final Else.
                If I = CurrentMarkerPos Then
                    CurrentCell.X = celllcount
                    CurrentCell.Y = rowcount
                End If
                ' A backslash makes the next character literal, so an escaped "|" or "<" is not
                ' read as structure.
                If inhiddencode Then
                    I += 1
                    inhiddencode = False
                ElseIf FHOut.Substring(I, 1) = "\" Then
                    inhiddencode = True
                    I += 1
                ElseIf FHOut.Substring(I, 5) = "<row>" Then
                    rowcount += 1
                    celllcount = 0
                    I += 5
                    Dim rowlisttemp As List(Of ClsCellInfo) = New List(Of ClsCellInfo)
                    currentcellstart = New ClsCellInfo
                    currentcellstart.StartPos = I
                    rowlisttemp.Add(currentcellstart)
                    rowlist.Add(rowlisttemp)
                ElseIf FHOut.Substring(I, 1) = "|" And rowcount >= 0 Then
                    celllcount += 1
                    I += 1
                    If Not (currentcellstart Is Nothing) Then
                        currentcellstart.EndPos = I - 1
                    End If
                    currentcellstart = New ClsCellInfo
                    currentcellstart.StartPos = I
                    rowlist(rowcount).Add(currentcellstart)
                ElseIf FHOut.Substring(I, 6) = "</row>" Then
                    currentcellstart.EndPos = I - 1
                    I += 6
                    rowendlist.Add(I)
                ElseIf FHOut.Substring(I, 8) = "</table>" Then
                    TableDefinitionEnd = I
                    Exit Do
                ElseIf FHOut.Substring(I, 3) = "<fs" Or FHOut.Substring(I, 5) = "</fs>" Then
                    currentcellstart.FontSizeRef = FHOut.Substring(I, FHOut.IndexOf(">", I) + 1 - I)
                    I = FHOut.IndexOf(">", I) + 1
                ElseIf FHOut.Substring(I, 6) = "<font=" Or FHOut.Substring(I, 7) = "</font>" Then
                    currentcellstart.FontRef = FHOut.Substring(I, FHOut.IndexOf(">", I) + 1 - I)
                    I = FHOut.IndexOf(">", I) + 1
                ElseIf FHOut.Substring(I, 5) = "<clr=" Or FHOut.Substring(I, 6) = "</clr>" Then
                    currentcellstart.ColourRef = FHOut.Substring(I, FHOut.IndexOf(">", I) + 1 - I)
                    I = FHOut.IndexOf(">", I) + 1
                ElseIf FHOut.Substring(I, 4) = "<hl=" Or FHOut.Substring(I, 5) = "</hl>" Then
                    currentcellstart.HighlightRef = FHOut.Substring(I, FHOut.IndexOf(">", I) + 1 - I)
                    I = FHOut.IndexOf(">", I) + 1
                ElseIf FHOut.Substring(I, 3) = "<b>" Or FHOut.Substring(I, 4) = "</b>" Then
                    currentcellstart.BoldRef = FHOut.Substring(I, FHOut.IndexOf(">", I) + 1 - I)
                    I = FHOut.IndexOf(">", I) + 1
                ElseIf FHOut.Substring(I, 3) = "<i>" Or FHOut.Substring(I, 4) = "</i>" Then
                    currentcellstart.ItalicRef = FHOut.Substring(I, FHOut.IndexOf(">", I) + 1 - I)
                    I = FHOut.IndexOf(">", I) + 1
                ElseIf FHOut.Substring(I, 3) = "<u>" Or FHOut.Substring(I, 4) = "</u>" Then
                    currentcellstart.UnderlineRef = FHOut.Substring(I, FHOut.IndexOf(">", I) + 1 - I)
                    I = FHOut.IndexOf(">", I) + 1
                ElseIf FHOut.Substring(I, 3) = "<s>" Or FHOut.Substring(I, 4) = "</s>" Then
                    currentcellstart.StrikeRef = FHOut.Substring(I, FHOut.IndexOf(">", I) + 1 - I)
                    I = FHOut.IndexOf(">", I) + 1
                Else
                    I += 1
                End If
            Loop While I <= FHOut.Length

            MaxCell.X = celllcount
            MaxCell.Y = rowcount
        End Sub

        ''' <summary>
        ''' Builds RowCount empty rows with as many cells as the first row; three columns give
        ''' "&lt;row&gt; |  | &lt;/row&gt;" plus a newline per row. They go before the current row's
        ''' tag, before the next row's tag, or before the closing table tag when the current row is
        ''' the last.
        ''' </summary>
        Public Sub InsertRow(ByVal above As Boolean, ByVal RowCount As Integer)
            Dim NewRow As String = ""
            For I As Integer = 1 To RowCount
                NewRow &= "<row>"
                For J As Integer = 1 To rowlist(0).Count - 1
                    NewRow &= " | "
                Next
                NewRow &= "</row>" & vbNewLine
            Next
            If above Then
                FHOut = FHOut.Insert(rowlist(CurrentCell.Y).Item(0).StartPos - 5, NewRow)
            Else
                If CurrentCell.Y = MaxCell.Y Then
                    FHOut = FHOut.Insert(TableDefinitionEnd, NewRow)
                Else
                    FHOut = FHOut.Insert(rowlist(CurrentCell.Y + 1).Item(0).StartPos - 5, NewRow)
                End If
            End If
            UpdateRTF(False)
        End Sub

        ''' <summary>
        ''' Swaps the current row with the row above or below by rebuilding FHOut around the two
        ''' rows' text. The first row cannot be moved up nor the last moved down, since the
        ''' neighbour index would fall outside rowlist.
        ''' </summary>
        Public Sub MoveRow(ByVal Up As Boolean)
            Dim targetrow As Integer = CurrentCell.Y
            If Up Then
                targetrow = CurrentCell.Y - 1
            End If
            Dim firstrowformatting As String = ""
            Dim firstrowcontent As String
            Dim format As New ClsCellInfo
            Dim temp As ClsCellInfo
            ' Keeps, for each kind, the last non-empty formatting tag found in the upper row of
            ' the pair, so it can be restated at the start of the pair after the swap.
            For Each temp In rowlist(targetrow)
                format.FontRef = IIf(temp.FontRef = "", format.FontRef, temp.FontRef)
                format.FontSizeRef = IIf(temp.FontSizeRef = "", format.FontSizeRef, temp.FontSizeRef)
                format.ColourRef = IIf(temp.ColourRef = "", format.ColourRef, temp.ColourRef)
                format.HighlightRef = IIf(temp.HighlightRef = "", format.HighlightRef, temp.HighlightRef)
                format.BoldRef = IIf(temp.BoldRef = "", format.BoldRef, temp.BoldRef)
                format.UnderlineRef = IIf(temp.UnderlineRef = "", format.UnderlineRef, temp.UnderlineRef)
                format.ItalicRef = IIf(temp.ItalicRef = "", format.ItalicRef, temp.ItalicRef)
                format.StrikeRef = IIf(temp.StrikeRef = "", format.StrikeRef, temp.StrikeRef)
            Next
            firstrowformatting = format.FontRef & format.FontSizeRef & format.ColourRef & format.HighlightRef & format.BoldRef & format.UnderlineRef & format.ItalicRef & format.StrikeRef
            format = Nothing
            ' The current row's text, from one past its first cell's start up to the end of its
            ' closing row tag.
            firstrowcontent = FHOut.Substring(rowlist(CurrentCell.Y)(0).StartPos + 1, rowendlist(CurrentCell.Y) - (rowlist(CurrentCell.Y)(0).StartPos + 1))
            If Up Then
                Dim secondrowcontent As String = FHOut.Substring(rowlist(CurrentCell.Y - 1)(0).StartPos + 1, rowendlist(CurrentCell.Y - 1) - (rowlist(CurrentCell.Y - 1)(0).StartPos + 1))
                ' Result: text up to the upper row, the carried formatting, the lower row's text
                ' ending with its closing tag, a newline and a new "<row>", then the former upper
                ' row and everything after the pair.
                FHOut = FHOut.Substring(0, rowlist(CurrentCell.Y - 1)(0).StartPos + 1) & firstrowformatting & firstrowcontent & vbNewLine & "<row>" & secondrowcontent & FHOut.Substring(rowendlist(CurrentCell.Y))
            Else
                Dim secondrowcontent As String = FHOut.Substring(rowlist(CurrentCell.Y + 1)(0).StartPos + 1, rowendlist(CurrentCell.Y + 1) - (rowlist(CurrentCell.Y + 1)(0).StartPos + 1))
                FHOut = FHOut.Substring(0, rowlist(CurrentCell.Y)(0).StartPos + 1) & firstrowformatting & secondrowcontent & vbNewLine & "<row>" & firstrowcontent & FHOut.Substring(rowendlist(CurrentCell.Y + 1))
            End If
            UpdateRTF(False)
        End Sub

        ''' <summary>
        ''' Removes the current row and places the marker where the caret should land. In a one-row
        ''' table the whole table, from its opening tag through the 8-character closing tag, is cut
        ''' and the marker takes its place; otherwise the marker goes into the same column of the
        ''' following row, or of the previous row when the last row is deleted.
        ''' </summary>
        Public Sub DeleteRow()
            If MaxCell.Y = 0 Then
                FHOut = FHOut.Substring(0, TableDefinitionStart) & FHOut.Substring(TableDefinitionEnd + 8)
                FHOut = FHOut.Insert(TableDefinitionStart, SpecialMarker)
            Else
                If CurrentCell.Y < MaxCell.Y Then
                    Dim firstrowformatting As String = ""
                    Dim format As New ClsCellInfo
                    Dim temp As ClsCellInfo
                    ' Collects the last formatting tag of each kind in the deleted row, so that
                    ' state can be restated at the start of the next row.
                    For Each temp In rowlist(CurrentCell.Y)
                        format.FontRef = IIf(temp.FontRef = "", format.FontRef, temp.FontRef)
                        format.FontSizeRef = IIf(temp.FontSizeRef = "", format.FontSizeRef, temp.FontSizeRef)
                        format.ColourRef = IIf(temp.ColourRef = "", format.ColourRef, temp.ColourRef)
                        format.HighlightRef = IIf(temp.HighlightRef = "", format.HighlightRef, temp.HighlightRef)
                        format.BoldRef = IIf(temp.BoldRef = "", format.BoldRef, temp.BoldRef)
                        format.UnderlineRef = IIf(temp.UnderlineRef = "", format.UnderlineRef, temp.UnderlineRef)
                        format.ItalicRef = IIf(temp.ItalicRef = "", format.ItalicRef, temp.ItalicRef)
                        format.StrikeRef = IIf(temp.StrikeRef = "", format.StrikeRef, temp.StrikeRef)
                    Next
                    firstrowformatting = format.FontRef & format.FontSizeRef & format.ColourRef & format.HighlightRef & format.BoldRef & format.UnderlineRef & format.ItalicRef & format.StrikeRef
                    If Not firstrowformatting = "" Then
                        FHOut = FHOut.Insert(rowlist(CurrentCell.Y + 1)(0).StartPos, firstrowformatting)
                    End If
                    format = Nothing
                    ' The marker offset is shifted by the length of the formatting just inserted.
                    ' Both insertions lie after the next row's tag, so the cut below, computed
                    ' from the unchanged rowlist offsets, still lands on the right row tags.
                    FHOut = FHOut.Insert(rowlist(CurrentCell.Y + 1)(CurrentCell.X).StartPos + 1 + firstrowformatting.Length, SpecialMarker)
                    FHOut = FHOut.Substring(0, rowlist(CurrentCell.Y)(0).StartPos - 5) & FHOut.Substring(rowlist(CurrentCell.Y + 1)(0).StartPos - 5)
                Else
                    ' Cuts from the last row's tag up to the closing table tag, keeping a newline;
                    ' the marker then goes into the previous row, whose offsets lie before the cut
                    ' and are unchanged.
                    FHOut = FHOut.Substring(0, rowlist(CurrentCell.Y)(0).StartPos - 5) & vbNewLine & FHOut.Substring(TableDefinitionEnd)
                    FHOut = FHOut.Insert(rowlist(CurrentCell.Y - 1)(CurrentCell.X).StartPos + 1, SpecialMarker)
                End If
            End If
            UpdateRTF(False)
        End Sub

    End Class

End Class
