Partial Public Class ASRichText
    Inherits System.Windows.Forms.UserControl

    Partial Private Class TableEditInfo

        ''' <summary>
        ''' One cell of a table row in FHOut. StartPos is the index just past the "<row>" or "|"
        ''' that opens the cell, and EndPos the index of the "|" that closes it, or of the character
        ''' before "</row>" for the last cell of a row. The Ref fields hold the last opening or
        ''' closing tag of each kind found in the cell, or "" when the cell has none.
        ''' </summary>
        Private Class ClsCellInfo
            Public StartPos As Integer
            Public EndPos As Integer
            Public FontRef As String
            Public FontSizeRef As String
            Public ColourRef As String
            Public HighlightRef As String
            Public BoldRef As String
            Public ItalicRef As String
            Public UnderlineRef As String
            Public StrikeRef As String

            Public Sub New()
                StartPos = -1
                EndPos = -1
                FontRef = ""
                FontSizeRef = ""
                ColourRef = ""
                HighlightRef = ""
                BoldRef = ""
                ItalicRef = ""
                UnderlineRef = ""
                StrikeRef = ""
            End Sub
        End Class

        ''' <summary>
        ''' The cell's last tags in the order the row operations write them: font, size, colour,
        ''' highlight, bold, underline, italic, strike.
        ''' </summary>
        Private Function CellFormatting(ByVal Cell As ClsCellInfo) As String
            Return Cell.FontRef & Cell.FontSizeRef & Cell.ColourRef & Cell.HighlightRef & Cell.BoldRef & Cell.UnderlineRef & Cell.ItalicRef & Cell.StrikeRef
        End Function

        ''' <summary>
        ''' The index just past a cell's text: its closing "|", or the "</row>" after the last cell.
        ''' </summary>
        Private Function CellTextEnd(ByVal Row As Integer, ByVal Column As Integer) As Integer
            If Column = rowlist(Row).Count - 1 Then
                Return rowlist(Row)(Column).EndPos + 1
            End If
            Return rowlist(Row)(Column).EndPos
        End Function

        ''' <summary>
        ''' The column widths of the "<table="1500|2500|2000">" tag that starts at
        ''' TableDefinitionStart.
        ''' </summary>
        Private Function ColumnWidths() As List(Of String)
            ' The +8 skips <table=" to the first width.
            Dim WidthsStart As Integer = TableDefinitionStart + 8
            Return New List(Of String)(FHOut.Substring(WidthsStart, FHOut.IndexOf("""", WidthsStart) - WidthsStart).Split("|"c))
        End Function

        ''' <summary>
        ''' Writes the widths back into the table tag. It lies before every row, so this is done
        ''' after the rows are changed and their offsets are no longer needed.
        ''' </summary>
        Private Sub SetColumnWidths(ByVal Widths As List(Of String))
            Dim WidthsStart As Integer = TableDefinitionStart + 8
            FHOut = FHOut.Substring(0, WidthsStart) & String.Join("|", Widths) & FHOut.Substring(FHOut.IndexOf("""", WidthsStart))
        End Sub

        Public Sub DeleteColumn()
            If MaxCell.X = 0 Then
                ' With only one column, the whole table goes, as in DeleteRow with one row.
                FHOut = FHOut.Substring(0, TableDefinitionStart) & FHOut.Substring(TableDefinitionEnd + 8)
                FHOut = FHOut.Insert(TableDefinitionStart, SpecialMarker)
            Else
                Dim Column As Integer = CurrentCell.X
                ' Rows are changed from the last one up, so the offsets of the rows above still
                ' hold. The cell's last formatting tag of each kind stays where the cell was.
                For Row As Integer = MaxCell.Y To 0 Step -1
                    Dim Cells As List(Of ClsCellInfo) = rowlist(Row)
                    Dim Formatting As String = CellFormatting(Cells(Column))
                    If Column < MaxCell.X Then
                        ' The cell goes with its closing "|". In the current row the marker moves
                        ' into the next cell, past its leading space.
                        FHOut = FHOut.Substring(0, Cells(Column).StartPos) & Formatting & FHOut.Substring(Cells(Column + 1).StartPos)
                        If Row = CurrentCell.Y Then FHOut = FHOut.Insert(Cells(Column).StartPos + Formatting.Length + 1, SpecialMarker)
                    Else
                        ' The last cell goes with the "|" before it. In the current row the marker
                        ' moves into the previous cell, which lies before the cut.
                        FHOut = FHOut.Substring(0, Cells(Column - 1).EndPos) & Formatting & FHOut.Substring(CellTextEnd(Row, Column))
                        If Row = CurrentCell.Y Then FHOut = FHOut.Insert(Cells(Column - 1).StartPos + 1, SpecialMarker)
                    End If
                Next
                Dim Widths As List(Of String) = ColumnWidths()
                Widths.RemoveAt(Column)
                SetColumnWidths(Widths)
            End If
            UpdateRTF(False)
        End Sub

        ''' <summary>
        ''' Inserts ColumnCount empty columns to the right (Right True) or left of the current one.
        ''' The new columns take the current column's width. A ColumnCount of zero or less inserts
        ''' nothing.
        ''' </summary>
        Public Sub Insertcolumn(ByVal Right As Boolean, ByVal ColumnCount As Integer)
            Dim Column As Integer = CurrentCell.X
            Dim NewCells As String = ""
            For I As Integer = 1 To ColumnCount
                ' To the right, "| " goes in before the cell's closing "|" or "</row>", so " a | b "
                ' becomes " a | | b ". To the left, " |" goes in at the cell's start.
                If Right Then NewCells &= "| " Else NewCells &= " |"
            Next
            For Row As Integer = MaxCell.Y To 0 Step -1
                If Right Then
                    FHOut = FHOut.Insert(CellTextEnd(Row, Column), NewCells)
                Else
                    FHOut = FHOut.Insert(rowlist(Row)(Column).StartPos, NewCells)
                End If
            Next
            Dim Widths As List(Of String) = ColumnWidths()
            For I As Integer = 1 To ColumnCount
                Widths.Insert(If(Right, Column + 1, Column), Widths(Column))
            Next
            SetColumnWidths(Widths)
            UpdateRTF(False)
        End Sub

        ''' <summary>
        ''' Swaps the current column with the one to the right or left, in every row. Left needs
        ''' CurrentCell.X of at least 1, and right needs CurrentCell.X below MaxCell.X. The marker
        ''' moves with the current cell's text.
        ''' </summary>
        Public Sub MoveColumn(ByVal Right As Boolean)
            Dim LeftColumn As Integer = CurrentCell.X
            If Not Right Then
                LeftColumn = CurrentCell.X - 1
            End If
            For Row As Integer = MaxCell.Y To 0 Step -1
                Dim Cells As List(Of ClsCellInfo) = rowlist(Row)
                Dim LeftText As String = FHOut.Substring(Cells(LeftColumn).StartPos, Cells(LeftColumn).EndPos - Cells(LeftColumn).StartPos)
                Dim RightEnd As Integer = CellTextEnd(Row, LeftColumn + 1)
                Dim RightText As String = FHOut.Substring(Cells(LeftColumn + 1).StartPos, RightEnd - Cells(LeftColumn + 1).StartPos)
                ' As in MoveRow, the last tags of the left cell go in front of the pair, so the
                ' cell that moves left keeps the formatting it was shown with.
                FHOut = FHOut.Substring(0, Cells(LeftColumn).StartPos) & CellFormatting(Cells(LeftColumn)) & RightText & "|" & LeftText & FHOut.Substring(RightEnd)
            Next
            Dim Widths As List(Of String) = ColumnWidths()
            Dim LeftWidth As String = Widths(LeftColumn)
            Widths(LeftColumn) = Widths(LeftColumn + 1)
            Widths(LeftColumn + 1) = LeftWidth
            SetColumnWidths(Widths)
            UpdateRTF(False)
        End Sub

        ''' <summary>
        ''' Rebuilds the visible box from FHOut. The text is converted in the hidden box and copied
        ''' over in one step. Unless KeepMarker is True, the marker is removed and the caret left in
        ''' its place.
        ''' </summary>
        Private Sub UpdateRTF(ByVal KeepMarker As Boolean)
            Dim GedcomConverter As New clsGedcomtoRTFHandler(DefaultFontVal, RTFHiddencontrol)
            GedcomConverter.ConvertGedcomToRichText(FHOut)
            Dim MarkerPos As Integer = RTFHiddencontrol.Find(SpecialMarker)
            If MarkerPos >= 0 And Not KeepMarker Then
                RTFHiddencontrol.Select(MarkerPos, SpecialMarker.Length)
                RTFHiddencontrol.SelectedText = ""
            End If
            RTFNormalcontrol.Rtf = RTFHiddencontrol.Rtf
            If MarkerPos >= 0 Then RTFNormalcontrol.Select(MarkerPos, 0)
        End Sub

    End Class

End Class
