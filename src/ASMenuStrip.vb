''' <summary>
''' Activates the main form on mouse-activation messages when it lacks focus, before normal menu
''' handling.
''' </summary>
Public Class ASMenuStrip
    Inherits MenuStrip

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' 33 is the value of WM_MOUSEACTIVATE
        If m.Msg = 33 AndAlso CanFocus AndAlso frmMain.Focused = False Then frmMain.Activate()
        MyBase.WndProc(m)
    End Sub
End Class
