' Tree view that, after raising DrawNode, draws every node by default.
Imports System.Windows.Forms

Public Class clsExtendedTreeView
    Inherits TreeView

    Protected Overrides Sub OnDrawNode(e As DrawTreeNodeEventArgs)
        MyBase.OnDrawNode(e)
        e.DrawDefault = True
    End Sub

End Class
