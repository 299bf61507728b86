Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents menAddNewUnrelatedIndividualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CustomiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbAddUnrelatedIndividual As System.Windows.Forms.ToolStripButton
    Friend WithEvents SpltMainLeft As clsExtendedSplitContainer
    Friend WithEvents GrdCensus As ASDataGridView
    Friend WithEvents tsbCensus As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbBirth As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbMarriage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeath As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbBurial As System.Windows.Forms.ToolStripButton
    Friend WithEvents menOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbBaptism As System.Windows.Forms.ToolStripButton
    Friend WithEvents menCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menSepEdit1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menCensus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menBirth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menBaptism As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menMarriage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menDeath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menBurial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenCensusTemplateEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConPlaceAddress As ASPlaceAddressControl
    Friend WithEvents MenAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menDonate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripProgressBar2 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents menRemoveSelectedIndividualFromEntry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenHelpGettingStarted As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenHelpIndex As System.Windows.Forms.ToolStripMenuItem

End Class
