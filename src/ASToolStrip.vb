' On message 33, a tool strip able to take focus gives focus to frmMain when neither of them holds
' it.
Imports System

Public Class ASToolStrip
  Inherits ToolStrip

  Public Sub New()
    MyBase.new()
  End Sub
  Public Sub New(ByVal ParamArray items As ToolStripItem())
    MyBase.new(items)
  End Sub

  Protected Overrides Sub WndProc(ByRef m As Message)
    If m.Msg = 33 AndAlso Me.CanFocus AndAlso Not Me.Focused And Not frmMain.Focused Then frmMain.Focus()
    MyBase.WndProc(m)
  End Sub
End Class
