''' <summary>
''' The program's own DataGridView, used for the census grid and the source converter grid.
''' </summary>
Public Class ASDataGridView
    Inherits DataGridView

End Class
