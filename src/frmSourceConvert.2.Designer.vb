Partial Class frmSourceConvert
    Inherits System.Windows.Forms.Form

    Friend WithEvents conFilter As ASSourcePicker
    Friend WithEvents spltBottom As clsExtendedSplitContainer
    Friend WithEvents GrdCensus As ASDataGridView
    Friend WithEvents TabSourceText As clsExtendedTabControl
    Friend WithEvents TabOriginal As System.Windows.Forms.TabPage
    Friend WithEvents txtOriginal As clsExtendedTextBox
    Friend WithEvents TabRTF As System.Windows.Forms.TabPage
    Friend WithEvents conRTF As ASRichText
    Friend WithEvents lblAfterGrid As System.Windows.Forms.Label
    Friend WithEvents lblBeforeGrid As System.Windows.Forms.Label
    Friend WithEvents panDatePlaceAddress As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRefID As clsExtendedTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblcensus As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents lvwPeople As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAge As System.Windows.Forms.ColumnHeader
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colConfidence As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsbLeftSplit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRightSplit As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents conPlaceAddress As ASPlaceAddressControl
    Friend WithEvents txtOther As clsExtendedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents spltTop As clsExtendedSplitContainer
    Friend WithEvents tsbInsertColumn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteColumn As System.Windows.Forms.ToolStripButton
    Friend WithEvents panBeforeAfter As System.Windows.Forms.Panel
    Friend WithEvents tssInsertHeaders As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsmGedcomCensusInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panSave As System.Windows.Forms.Panel
    Friend WithEvents lnkText As System.Windows.Forms.LinkLabel
    Friend WithEvents chkAuto As System.Windows.Forms.CheckBox
    Friend WithEvents lnkPlainText As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkImages As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSourceImage As System.Windows.Forms.Label
    Friend WithEvents lnkSourceTemplate As System.Windows.Forms.LinkLabel
    Friend WithEvents ContextMenuCensusIndividuals As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsbFillDown As System.Windows.Forms.ToolStripButton
End Class
