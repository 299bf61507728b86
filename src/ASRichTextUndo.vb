' Keeps undo and redo items in two stacks and declares events reporting enable-state and tooltip
' changes for the rich text control.
Partial Public Class ASRichText

    Partial Public Class clsUndoRedo

        Public Event UndoEnableDisableStatusChanged As UndoEnableDisableStatusChangedEventHandler
        Public Event UndoToolTipChange As UndoToolTipChangeEventHandler

        Private UndoStack As New Stack(Of UndoItem)
        Private RedoStack As New Stack(Of UndoItem)

        Private ReadOnly _CanUndo As Boolean

    End Class

End Class
