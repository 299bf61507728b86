Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents PanBMDMain As System.Windows.Forms.Panel
    Friend WithEvents TabMainDetails As AncestralSources.clsExtendedTabControl
    Friend WithEvents TabMainTab As System.Windows.Forms.TabPage
    Friend WithEvents TabResidence As System.Windows.Forms.TabPage
    Friend WithEvents ConIndividualNameID As AncestralSources.ASIndividualNameID
    Friend WithEvents TabReference As System.Windows.Forms.TabPage
    Friend WithEvents ConMotherNameID As AncestralSources.ASIndividualNameID
    Friend WithEvents ConFatherNameID As AncestralSources.ASIndividualNameID
    Friend WithEvents ConIndividualAgeBirthDay As AncestralSources.ASAgeBirthDay
    Friend WithEvents ConFatherOccupation As AncestralSources.ASOccupationControl
    Friend WithEvents ConMotherOccupation As AncestralSources.ASOccupationControl
    Friend WithEvents ContextMenuIndividualSelect As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuIndividualIndividual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuIndividualFather As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuIndividualMother As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConMotherResidence As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents ConFatherResidence As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents ConIndividualResidence As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents ConIndividualBirthPlace As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents menAutoTextTemplateEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuAutoText As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConMinister As AncestralSources.ASMinister
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConLinkedIndividuals As AncestralSources.ASLinkedIndividuals
    Friend WithEvents ConEventDate As AncestralSources.ASEventDate
    Friend WithEvents LabRepository As System.Windows.Forms.Label
    Friend WithEvents LabRepositoryLabel As System.Windows.Forms.Label
    Friend WithEvents lnkRepository As System.Windows.Forms.LinkLabel
    Friend WithEvents chkAuto As System.Windows.Forms.CheckBox
    Friend WithEvents TabParents As System.Windows.Forms.TabPage
    Friend WithEvents ConSpouseMotherOccupation As AncestralSources.ASOccupationControl
    Friend WithEvents ConSpouseFatherOccupation As AncestralSources.ASOccupationControl
    Friend WithEvents ConSpouseMotherNameID As AncestralSources.ASIndividualNameID
    Friend WithEvents ConSpouseFatherNameID As AncestralSources.ASIndividualNameID
    Friend WithEvents ConSpouseResidence As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents ConSpouseMarriageStatus As AncestralSources.ASMarriageStatus
    Friend WithEvents ConIndividualMarriageStatus As AncestralSources.ASMarriageStatus
    Friend WithEvents ConSpouseNameID As AncestralSources.ASIndividualNameID
    Friend WithEvents ConSpouseAgeBirthDay As AncestralSources.ASAgeBirthDay
    Friend WithEvents ConIndividualOccupation As AncestralSources.ASOccupationControl
    Friend WithEvents ConSpouseOccupation As AncestralSources.ASOccupationControl
    Friend WithEvents ConSpouseBirthPlace As AncestralSources.ASIndividualBirthPlace
    Friend WithEvents ContextMenuIndividualSpouse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConMarriageType As AncestralSources.ASMarriageType
    Friend WithEvents ConRegistrationOrDeathDate As AncestralSources.ASEventDate
    Friend WithEvents ConBurialCremation As AncestralSources.ASMainDoubleOption
    Friend WithEvents menProjectComputerReferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConCauseofDeath As AncestralSources.ASCauseofDeath
    Friend WithEvents ConInformant As AncestralSources.ASInformant
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator

End Class
