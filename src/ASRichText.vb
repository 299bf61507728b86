Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports AncestralSources.GlobalData.General_Functions
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ASRichText
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Hidden second rich text box, kept private while rtfSource is exposed as Friend.
    ''' </summary>
    Private WithEvents rtfHidden As FullRichtextBox
    Friend WithEvents rtfSource As FullRichtextBox
    Friend WithEvents tsbIndividual As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents InsertIndividualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbTable As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents cmbFontSize As clsExtendedComboBox
    Private WithEvents cmbFontList As clsExtendedComboBox

#Disable Warning CA1416
    ''' <summary>
    ''' Sends a Windows message straight to a window handle; wParam, lParam and the result are
    ''' IntPtr, so they are pointer-sized on both 32-bit and 64-bit processes.
    ''' </summary>
    <DllImport("user32.dll")> Private Shared Function SendMessage(hWnd As IntPtr, msg As Integer, _
                       wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function

    Private Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As Integer)

    ''' <summary>
    ''' Table editing state, held in a single field for the control.
    ''' </summary>
    Private TableInfo As TableEditInfo

    ''' <summary>
    ''' Fixed marker string shared as a constant.
    ''' </summary>
    Private Const TableDummyCellValue As String = "==XX+=+XX=="

#Region "Events"

    Public Event TextUpdated As TextUpdatedEventHandler

    Public Event Loaded As LoadedEventHandler

    ''' <summary>
    ''' Both event delegates take no parameters, so handlers get neither a sender nor event data.
    ''' </summary>
    Public Delegate Sub TextUpdatedEventHandler()

    Public Delegate Sub LoadedEventHandler()

#End Region

#Region "Menu events"

#End Region
    Private DefaultFontVal As System.Drawing.Font

    Private mouseDownPoint As System.Drawing.Point
    ''' <summary>
    ''' Returns the DPI Windows reports for the given window handle, as an unsigned value.
    ''' </summary>
    <DllImport("user32.dll")> Private Shared Function GetDpiForWindow(hWnd As IntPtr) As UInteger
    End Function

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The component list is disposed only on an explicit Dispose call, not during
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base control is still disposed if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
