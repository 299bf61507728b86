' SKELETON - to be written in full
Public Class ASProbateMI
    Inherits UserControl
End Class
