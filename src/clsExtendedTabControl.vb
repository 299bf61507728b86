''' <summary>
''' Tab control subclass that adds nothing to TabControl's behaviour.
''' </summary>
Public Class clsExtendedTabControl
    Inherits TabControl

End Class
