''' <summary>
''' Lists what the program knows about itself and the file it has loaded, for reporting problems.
''' The text can be selected and copied.
''' </summary>
Public Class frmDebug

    Private Sub frmDebug_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        ' Built once on load; the text does not refresh while the form stays open.
        txtDebug.Text = GetDebugInformation()
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
    End Sub

    ''' <summary>
    ''' Returns one line per fact as label and value, with a blank line separating program-wide
    ''' settings from the loaded file's details; the tree counts appear only when GL exists.
    ''' </summary>
    Private Function GetDebugInformation() As String
        Dim Info As New System.Text.StringBuilder
        Info.AppendLine("Ancestral Sources version: " & Application.ProductVersion)
        Info.AppendLine("Program: " & Application.ExecutablePath)
        Info.AppendLine("Operating system: " & Environment.OSVersion.ToString)
        Info.AppendLine("Runtime version: " & Environment.Version.ToString)
        Info.AppendLine("64-bit process: " & Environment.Is64BitProcess.ToString)
        Info.AppendLine("Windows Store app: " & IsWindowsStoreApp.ToString)
        Info.AppendLine("Settings folder: " & Opt.GetStringValue("Settings Folder", "00"))
        Info.AppendLine("Saves made: " & Opt.GetIntegerValue("SaveCount", "00").ToString)
        Info.AppendLine("Font: " & ASFont.Name & ", " & ASFont.SizeInPoints.ToString & " pt")
        Info.AppendLine("Colour scheme: " & ColourSchemeCurrent.Title)
        Info.AppendLine()
        ' These four lines are written even with no file loaded, showing whatever the globals hold
        ' at that time.
        Info.AppendLine("File loaded: " & CurrentGEDCOMFilePath)
        Info.AppendLine("Media folder: " & CurrentGEDCOMMediaParentPath)
        Info.AppendLine("Project: " & CurrentIsProject.ToString)
        Info.AppendLine("Project options file: " & ProjectOptionsFilePath)
        ' The tree exists only once a file has been loaded.
        If GL IsNot Nothing Then
            Info.AppendLine("Family Historian version: " & GL.VersionFHMajor.ToString)
            Info.AppendLine("Individuals: " & GL.individuals.Count.ToString)
            Info.AppendLine("Families: " & GL.families.Count.ToString)
            Info.AppendLine("Sources: " & GL.sources.Count.ToString)
            Info.AppendLine("Repositories: " & GL.repositories.Count.ToString)
            Info.AppendLine("Source templates: " & GL.sourcetemplates.Count.ToString)
        End If
        ' Written after the tree block, so it appears whether or not a file is loaded.
        Info.AppendLine("Current entry type: " & CurrentEntryType)
        Return Info.ToString
    End Function

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Order matters: the button is placed at the bottom and centred first, because the text box's
    ''' height is then sized to end 5 px before the button's new position.
    ''' </summary>
    Private Sub frmDebug_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetControlLocationBottomAligned(cmdOK, 5)
        SetControlLocationCentreAlignedHorizontal(cmdOK)
        SetControlSizeToRight(txtDebug, 7)
        SetControlSizeToBottomBeforeOtherControl(txtDebug, cmdOK, 5)
    End Sub

    Private Sub frmDebug_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Centres over frmMain, not over Me.Owner as frmAbout does.
        MoveFormToCentre(Me, frmMain)
        ' Clears any selection the box has when the form first appears, so nothing is highlighted
        ' until the user selects text to copy.
        txtDebug.SelectionLength = 0
    End Sub
End Class
