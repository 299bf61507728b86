<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSourceConvert
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' In Visual Basic, field initializers run after MyBase.New and before InitializeComponent, so
    ''' they cannot use any designer control.
    ''' </summary>
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' components stays Nothing when the form has no components that need a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsbFillRight As ToolStripButton
    Friend WithEvents tsbUndo As ToolStripButton
    Friend WithEvents tsbRedo As ToolStripButton
    Friend WithEvents tsbCut As ToolStripButton
    Friend WithEvents tsbCopy As ToolStripButton
    Friend WithEvents tsbPaste As ToolStripButton
    Friend WithEvents lblSourceTemplate As Label
    Friend WithEvents chkAutoNextSource As CheckBox
    Friend WithEvents lblSourceConverted As Label
    Friend WithEvents TimSave As Timer
    Friend WithEvents lblNoWorkToDo As Label
    Friend WithEvents picHelp As PictureBox
    Friend WithEvents ContextMenuColumnHeader As ContextMenuStrip
    Friend WithEvents menNameColumn As ToolStripMenuItem
    Friend WithEvents MenFillGender As ToolStripMenuItem
    Friend WithEvents PanRTFHolder As Panel
    Friend WithEvents txtPreGrid As clsExtendedTextBox
    Friend WithEvents txtAfterGrid As clsExtendedTextBox
    Friend WithEvents ddlCensus As clsExtendedComboBox
    Friend WithEvents txtDate As clsExtendedTextBox
    Friend WithEvents ddlAutoTemplate As clsExtendedComboBox
    Friend WithEvents cmdConfirm As clsExtendedButton
    Friend WithEvents cmdScan As clsExtendedButton
    Friend WithEvents cmdFit As clsExtendedButton

#End Region

    ''' <summary>
    ''' Stacks give last-in, first-out order, so the most recent grid state is always the first one
    ''' restored.
    ''' </summary>
    Dim UndoQueue As New Stack(Of clsGridSettings)
    Dim RedoQueue As New Stack(Of clsGridSettings)
    Dim NormalCellBackColor As Color
    ''' <summary>
    ''' Read once when the form is built. Color is a structure, so a later change to
    ''' ColourSchemeCurrent does not reach this field unless it is assigned again.
    ''' </summary>
    Dim HighlightCellBackColor As Color = ColourSchemeCurrent.ColourDataGridRowHighlight
    ''' <summary>
    ''' -1 is never a valid column index, so it stands for no name column until one is assigned.
    ''' </summary>
    Dim NameColumn As Integer = -1
    Dim ConvertCount As Integer = 0
    Dim UpdatingRTFSource As Boolean = False ' used to flag that processing is taking place that affects RTF Edit box - if FALSE then a change in RTF edit box is being directly made by user
    Dim RTFTextManuallyEdited As Boolean = False 'has text been manually edited
    Dim ConvertRTF As Boolean = True  'only convert text if it has changed
    Dim FitClicked As Boolean = False 'when true then don't need to confirm correct page is displayed because FIT forces correct display
    Dim PreviousCountry As String = "" 'used to identify when the country changes
    Dim AutoTextGedcom As String = "" 'the template's text last put into the rich text box
    Dim AutoTextRTF As String = "" 'the box's RTF just after that
    ''' <summary>
    ''' Set once when the form is built, before InitializeComponent runs. DeviceDpi is 96 at 100%
    ''' scaling and 144 at 150%, so moving from the first monitor to the second changes the ratio
    ''' from 1.0 to 1.5.
    ''' </summary>
    Public PreviousScalingApplied As Integer = DeviceDpiOf(Me) 'used to store the scaling previous applied before a change of screen, eg if rapidly shifting screens between primary and external monitor eg docking station
    Dim RTFTextManuallyEditedTime As DateTime
    Dim RTFTextManuallyEditedPreviousAutoStatus As Boolean
    Dim RTFTextManuallyEditedPreviousText As String
    Dim RTFTextManuallyEditedPreviousValue As Boolean
    Dim PreviewHandled As Boolean = False
    Dim GrdCensustextplacedown As Boolean = False
    ''' <summary>
    ''' ChrW(0) marks that no key press is being held.
    ''' </summary>
    Dim GrdCensusCurrentKeyDown As Char = ChrW(0)
    Dim GrdCensusInsertPressed As Boolean = False
    Dim GrdCensuslastkeydownpos As Integer = 0
    Dim GrdCensusIgnoreKeyDown As Boolean = False
End Class
