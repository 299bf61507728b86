' Keeps a snapshot of a census DataGridView so the grid can be put back later, holding each data
' row's cell values, tag and header name, the selected cells, columns and rows, and a name-column
' index. SaveChanges copies the grid into private lists and replaces any earlier snapshot, and the
' constructor calls it straight away. SetGrid reverses the copy: it resizes the grid, writes the
' values back, reselects, and returns the stored name-column index through its ByRef argument.
' Adding columns and highlighting the first row go through the form's default instance.
Partial Public Class frmSourceConvert
    Inherits System.Windows.Forms.Form

    Partial Private Class clsGridSettings
        ''' <summary>
        ''' One inner list per saved row, holding that row's cell values in column order; dgridTag
        ''' and dgridName run parallel to it by row index.
        ''' </summary>
        Private dgrid As New List(Of List(Of String))
        Private dgridTag As New List(Of String)
        Private dgridName As New List(Of String)
        ''' <summary>
        ''' X holds the column index and Y the row index, which is how SetGrid reads them back.
        ''' </summary>
        Private dgridSelectedCells As New List(Of Point)
        Private dgridSelectedRows As New List(Of Integer)
        Private dgridSelectedColumns As New List(Of Integer)
        Private UndoNameCol As Integer = -1
        Public Sub New(ByRef grdcensus As DataGridView, CurrentNameCol As Integer)
            SaveChanges(grdcensus, CurrentNameCol)
        End Sub
        Public Sub SaveChanges(ByRef grdcensus As DataGridView, thisNameCol As Integer)
            dgrid.Clear()
            dgridTag.Clear()
            dgridName.Clear()
            dgridSelectedCells.Clear()
            dgridSelectedRows.Clear()
            dgridSelectedColumns.Clear()
            For Each r As DataGridViewRow In grdcensus.Rows
                ' The grid's placeholder new row is never saved, so the saved rows are only data
                ' rows, matching the RowCount - 1 arithmetic in SetGrid.
                If r.IsNewRow Then Continue For
                Dim thisrow As New List(Of String)
                For Each c As DataGridViewCell In r.Cells
                    If c Is Nothing Then
                        thisrow.Add("")
                    Else
                        thisrow.Add(c.Value)
                    End If
                Next
                dgrid.Add(thisrow)
                dgridTag.Add(CStr(r.Tag))
                dgridName.Add(CStr(r.HeaderCell.Value))
            Next
            ' Note: selected cells includes something in every selected column
            For Each c As DataGridViewCell In grdcensus.SelectedCells
                dgridSelectedCells.Add(New Point(c.ColumnIndex, c.RowIndex))
            Next
            For Each col As DataGridViewColumn In grdcensus.SelectedColumns
                dgridSelectedColumns.Add(col.Index)
            Next
            ' Note: selected rows includes something in every selected row
            For Each r As DataGridViewRow In grdcensus.SelectedRows
                dgridSelectedRows.Add(r.Index)
            Next
            UndoNameCol = thisNameCol
        End Sub

        Public Sub SetGrid(ByRef grdcensus As DataGridView, ByRef thisnamecol As Integer)
            While grdcensus.ColumnCount <= ColumnCount
                My.Forms.frmSourceConvert.AddGridColumn(grdcensus, -1)
            End While
            While grdcensus.ColumnCount > ColumnCount
                grdcensus.Columns.RemoveAt(grdcensus.ColumnCount - 1)
            End While
            ' RowCount - 1 leaves out the placeholder new row, so rows are removed from just above
            ' it.
            While grdcensus.RowCount - 1 > RowCount
                grdcensus.Rows.RemoveAt(grdcensus.RowCount - 2)
            End While
            Dim thisrow As Integer = 0
            For Each row As List(Of String) In dgrid
                ' Row indexes past RowCount - 2 have no data row yet, so a row is added before it
                ' is filled.
                If thisrow > grdcensus.RowCount - 2 Then
                    grdcensus.Rows.Add()
                End If
                grdcensus.Rows(thisrow).Tag = dgridTag(thisrow)
                grdcensus.Rows(thisrow).HeaderCell.Value = dgridName(thisrow)
                Dim thiscol As Integer = 0
                For Each v As String In row
                    ' Values are written only when they differ, so cells that already match are
                    ' left untouched.
                    If grdcensus.Rows(thisrow).Cells(thiscol) Is Nothing OrElse grdcensus.Rows(thisrow).Cells(thiscol).Value <> v Then
                        grdcensus.Rows(thisrow).Cells(thiscol).Value = v
                    End If
                    thiscol += 1
                Next
                thisrow += 1
            Next
            My.Forms.frmSourceConvert.HighlightFirstRow()

            grdcensus.ClearSelection()
            For Each p As Point In dgridSelectedCells
                grdcensus.Rows(p.Y).Cells(p.X).Selected = True
            Next
            For Each d As Integer In dgridSelectedColumns
                grdcensus.Columns(d).Selected = True
            Next
            For Each d As Integer In dgridSelectedRows
                grdcensus.Rows(d).Selected = True
            Next
            ' The ByRef argument gives the caller back the name column saved with this snapshot.
            thisnamecol = UndoNameCol
            For i = 0 To grdcensus.Columns.Count - 1
                grdcensus.Columns(i).HeaderText = ""
            Next
        End Sub
    End Class
End Class
