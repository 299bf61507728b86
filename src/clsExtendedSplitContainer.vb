''' <summary>
''' Split container that sets the mouse cursor itself. On each move it shows the resize arrow that
''' matches Orientation while the pointer is inside SplitterRectangle, edges included. Elsewhere,
''' and when the mouse leaves, it shows the default cursor, then passes the event to the base class.
''' </summary>
Public Class clsExtendedSplitContainer
    Inherits SplitContainer

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Orientation = Orientation.Vertical Then
            If e.X >= Me.SplitterRectangle.Left And e.X <= Me.SplitterRectangle.Right Then
                Cursor = Cursors.SizeWE
            Else
                Cursor = Cursors.Default
            End If
        ElseIf Orientation = Orientation.Horizontal Then
            If e.Y >= Me.SplitterRectangle.Top And e.Y <= Me.SplitterRectangle.Bottom Then
                Cursor = Cursors.SizeNS
            Else
                Cursor = Cursors.Default
            End If
        End If
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        Cursor = Cursors.Default
        MyBase.OnMouseLeave(e)
    End Sub

End Class
