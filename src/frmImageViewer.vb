' Declares the designer-maintained half of the frmImageViewer form, holding its control fields and
' the disposal of its component container. The other half of the partial class supplies the
' behaviour that uses these fields. Dispose releases the designer's components container before
' handing over to the base form's own cleanup.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmImageViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base form's Dispose run even when disposing the container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True) and only if a
            ' container was created; a finalizer call skips straight to the base.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents keeps handlers declared with Handles attached to whatever control is assigned to
    ''' each field.
    ''' </summary>
    Friend WithEvents Label9 As Label
    Friend WithEvents lstdebug As ListBox
    Friend WithEvents chkAlwaysOnTop As CheckBox
    Friend WithEvents txtKeywords As clsExtendedTextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtFilter As clsExtendedTextBox
    Friend WithEvents chkExistingFilter As CheckBox
    Friend WithEvents TxtAdditionalInformation As clsExtendedTextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents FitToPictureWidthToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CmdZoomIn As clsExtendedButton
    Friend WithEvents CmdZoomOut As clsExtendedButton
    Friend WithEvents CmdFitToScreen As clsExtendedButton
    Friend WithEvents cmdPrevImage As clsExtendedButton
    Friend WithEvents cmdNextImage As clsExtendedButton
    Friend WithEvents cmdAddImage As clsExtendedButton
    Friend WithEvents CmdHideShowPanel As clsExtendedButton
    Friend WithEvents CmdSelectFile As clsExtendedButton
    Friend WithEvents cmdCancel As clsExtendedButton
    Friend WithEvents cmdSaveImage As clsExtendedButton
    Friend WithEvents cmdHelp As clsExtendedButton
    Friend WithEvents cmdClose As clsExtendedButton
    Friend WithEvents cmdUnlink As clsExtendedButton
    Friend WithEvents cmdEditTemplateItems As clsExtendedButton
    Friend WithEvents cmdKeyFlatButtonwords As clsExtendedButton
    Friend WithEvents cmdSaveAndCloseImage As clsExtendedButton
    Friend WithEvents CmdFitToPictureWidth As clsExtendedButton
    Friend WithEvents cmdPasteImage As clsExtendedButton
    Friend WithEvents lblFileName As Label
    Friend WithEvents txtFileName As clsExtendedTextBox

    ''' <summary>
    ''' These instance fields keep their values between calls for the form's whole lifetime.
    ''' </summary>
    Private prevmagnifierpos As Rectangle
    Private prevDragpos As Point
    Private Const MagnifySize As Integer = 400
    Private Const MagnifyTarget As Integer = 50
    ''' <summary>
    ''' Dim and Const at class level without a modifier are Private, like the explicitly Private
    ''' fields above.
    ''' </summary>
    Dim ImageTouchWindow As ImageTouchWindow
    Const ImageSidePanelStandardWidth As Integer = 335
    Dim PrevMousePosition As Point
End Class
