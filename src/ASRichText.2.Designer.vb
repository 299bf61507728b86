Partial Public Class ASRichText
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents tsbLeftAlign As ToolStripButton
    Friend WithEvents tsbCentreAlign As ToolStripButton
    Friend WithEvents tsbRightAlign As ToolStripButton
    Friend WithEvents tsbTextColour As ToolStripButton
    Friend WithEvents tsbHighlightColour As ToolStripButton
    Friend WithEvents tsbBullet As ToolStripButton
    Friend WithEvents tsbIndentInc As ToolStripButton
    Friend WithEvents tsbIndentDec As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsbUndo As ToolStripButton
    Friend WithEvents tsbRedo As ToolStripButton
    Friend WithEvents tsbCut As ToolStripButton
    Friend WithEvents tsbCopy As ToolStripButton
    Friend WithEvents tsbPaste As ToolStripButton
    Friend WithEvents tsbJustify As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsbBold As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents menRTFcontext As ContextMenuStrip
    Friend WithEvents menCut As ToolStripMenuItem
    Friend WithEvents menCopy As ToolStripMenuItem
    Friend WithEvents menPaste As ToolStripMenuItem
    Friend WithEvents menPasteWebsite As ToolStripMenuItem
    Friend WithEvents menPasteUnformatted As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents menTableSubMenu As ToolStripMenuItem
    Friend WithEvents menTableInsertAbove As ToolStripMenuItem
    Friend WithEvents menTableInsertBelow As ToolStripMenuItem
    Friend WithEvents menTableInsertLeft As ToolStripMenuItem
    Friend WithEvents menTableInsertRight As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents menTableMoveUp As ToolStripMenuItem
    Friend WithEvents menTableMoveDown As ToolStripMenuItem
    Friend WithEvents menTableMoveLeft As ToolStripMenuItem
    Friend WithEvents menTableMoveRight As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents menTableDeleteRow As ToolStripMenuItem
    Friend WithEvents menTableDeleteColumn As ToolStripMenuItem
    Friend WithEvents ColFont As ColorDialog
    Friend WithEvents Panel1 As Panel
    Friend WithEvents MenIndividual As ContextMenuStrip
End Class
