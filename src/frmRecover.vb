' Lets the user pick which options files to restore from a backup zip and then restores them.
' Callers must use the ShowDialog overload that takes the zip path: it stores the path and scans
' the archive before the form appears, so the checkboxes and any error panel are already set when
' the dialog opens. OK extracts each ticked file in a fixed order, and the local settings file is
' routed through the temp folder into Opt. If anything was restored, the app is flagged to shut
' down.
Imports System.IO
Imports System.IO.Compression
Public Class frmRecover
    ''' <summary>
    ''' Zip path given to ShowDialog; each RestoreFile call reopens the archive from this path
    ''' rather than keeping it open.
    ''' </summary>
    Private RecoverZip As String

    Private Sub frmRecover_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddDpiHandler(Me, "frmRecover_Resize", "DpiChangedAfterParent", PanRecover)
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
    End Sub
    Public Overloads Function ShowDialog(ZipFilePath As String) As DialogResult
        RecoverZip = ZipFilePath
        GetZipContents(RecoverZip)
        Return MyBase.ShowDialog()
    End Function
    Private Sub GetZipContents(ZipFilePath As String)
        Try
            Dim FileCount As Integer = 0
            Dim LocalSettingsArchiveEntry As ZipArchiveEntry = Nothing
            'Open the zip archive
            Using archive As ZipArchive = ZipFile.OpenRead(ZipFilePath)
                For Each entry As ZipArchiveEntry In archive.Entries
                    ' The whole FullName is compared lower-cased, so only entries at the zip root
                    ' match; an entry such as "x/settings.xml" is ignored.
                    If entry.FullName.ToLower = "associated.xml" Then
                        chkAssociated.Enabled = True
                        FileCount += 1
                    ElseIf entry.FullName.ToLower = "autotext.xml" Then
                        chkAutotext.Enabled = True
                        FileCount += 1
                    ElseIf entry.FullName.ToLower = "settings.xml" Then
                        chkSettings.Enabled = True
                        FileCount += 1
                    ElseIf entry.FullName.ToLower = "sourcetemplate.xml" Then
                        chkSourceTemplate.Enabled = True
                        FileCount += 1
                    ElseIf entry.FullName.ToLower = "regsettings.xml" Then
                        ' No checkbox is enabled here; chkLocal depends on the computer-name check
                        ' made after the scan.
                        FileCount += 1
                        LocalSettingsArchiveEntry = entry
                    End If
                Next
                ' Five is the number of recognised names, so a zip holding only the four shared
                ' files fails this test and the error panel replaces the choices.
                If FileCount <> 5 Then
                    DisplayError("Not a valid Ancestral Sources options backup", "There are no files in the zip file that can be restored - this is not an Ancestral Sources options backup.")
                Else
                    If CheckLocalSettingsBackupMatchesComputer(LocalSettingsArchiveEntry) Then
                        chkLocal.Enabled = True
                    End If
                End If
            End Using

        Catch ex As Exception
            ' Also catches XML load failures raised inside
            ' CheckLocalSettingsBackupMatchesComputer, since that runs within this Try.
            DisplayError("There was an error accessing the Zip File", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Expects root OptionsBackupv3 with a LocalOptions child carrying a Computer attribute. It
    ''' returns True only when that attribute equals Environment.MachineName (case-sensitive
    ''' comparison), and it appends a note to chkLocal's text whether or not they match.
    ''' </summary>
    Private Function CheckLocalSettingsBackupMatchesComputer(LocalSettingsArchiveEntry As ZipArchiveEntry) As Boolean
        Dim xDoc As New Xml.XmlDocument
        Dim MatchesComputer As Boolean = False
        Using stream As Stream = LocalSettingsArchiveEntry.Open()
            xDoc.Load(stream)
            Dim rootNode As Xml.XmlNode = xDoc.DocumentElement
            If rootNode.Name <> "OptionsBackupv3" Then
                DisplayError("Not a valid Ancestral Sources options backup", "The local settings backup is corrupted (no OptionsBackupv3 node).")
                ' Exit Function disposes the stream and returns False, because the implicit return
                ' value has never been set.
                Exit Function
            End If
            Dim LocalOptionsNode As Xml.XmlNode
            LocalOptionsNode = rootNode.SelectSingleNode("LocalOptions")
            If LocalOptionsNode Is Nothing Then
                DisplayError("Not a valid Ancestral Sources options backup", "The local settings backup is corrupted (no LocalOptions node).")
                Exit Function
            End If
            Dim ComputerNode As Xml.XmlAttribute
            ComputerNode = LocalOptionsNode.Attributes("Computer")
            If ComputerNode Is Nothing Then
                DisplayError("Not a valid Ancestral Sources options backup", "The local settings backup is corrupted (no ComputerName node).")
                Exit Function
            End If
            Dim BackupComputerName As String = ComputerNode.InnerText
            Dim ThisComputerName = Environment.MachineName
            If BackupComputerName <> ThisComputerName Then
                ' Appended rather than assigned, so the designer text stays as the prefix.
                chkLocal.Text &= " (Not applicable: from computer '" & BackupComputerName & "')"
            Else
                chkLocal.Text &= " (from this computer)"
                MatchesComputer = True
            End If
        End Using
        Return MatchesComputer
    End Function

    ''' <summary>
    ''' Hides the recovery panel and top message and disables OK, so nothing can be restored from
    ''' this zip.
    ''' </summary>
    Private Sub DisplayError(Title As String, Detail As String)
        lblErrorTitleFont.Text = Title
        lblErrorDetail.Text = Detail
        panError.Visible = True
        cmdOK.Enabled = False
        lblTopMessage.Visible = False
        PanRecover.Visible = False
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanRecover.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        'Restore the files checked from the backup zip.

        Dim FileCount As Integer = 0
        Dim ErrorFound As Boolean = False

        ' Once a file fails, ErrorFound skips every later file, but files already extracted stay
        ' on disk.
        If chkAssociated.Checked Then
            If RestoreFile(RecoverZip, "Associated.xml") Then FileCount += 1 Else ErrorFound = True
        End If
        If chkAutotext.Checked And Not ErrorFound Then
            If RestoreFile(RecoverZip, "AutoText.xml") Then FileCount += 1 Else ErrorFound = True
        End If
        If chkSettings.Checked And Not ErrorFound Then
            If RestoreFile(RecoverZip, "Settings.xml") Then FileCount += 1 Else ErrorFound = True
        End If
        If chkSourceTemplate.Checked And Not ErrorFound Then
            If RestoreFile(RecoverZip, "SourceTemplate.xml") Then FileCount += 1 Else ErrorFound = True
        End If
        ' Unlike the others, RegSettings.xml is extracted to the temp folder and applied through
        ' Opt. A failure here only leaves FileCount unchanged.
        If chkLocal.Checked And Not ErrorFound Then
            Dim TempFolderPath = Path.GetTempPath()
            If RestoreFile(RecoverZip, "RegSettings.xml", TempFolderPath) Then
                Opt.SaveOrLoadOptionsXML(False, Path.Combine(TempFolderPath, "RegSettings.xml"))
                Opt.SaveRegistryValues()
                FileCount += 1
            End If
        End If
        ' Shutdown is requested only if something was restored; for example, if the first file
        ' fails, FileCount stays 0 and the form simply closes.
        If FileCount > 0 Then
            ShutDownFollowingSettingRestore = True
            ASMessageBox("Data has been restored successfully." & vbCrLf & vbCrLf & "Ancestral Sources will now close.", _
                         "Ancestral Sources - Data restored", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' An empty TempFolderPath means the target is the settings folder read from Opt. The method
    ''' returns True even when the entry is absent and nothing is extracted; it returns False only
    ''' when an exception is caught.
    ''' </summary>
    Private Function RestoreFile(ByRef ZipFilePath As String, ByRef FileName As String, Optional TempFolderPath As String = "") As Boolean
        Try
            Dim RestoreFolderPath = If(TempFolderPath = "", Opt.GetStringValue("Settings Folder", "00"), TempFolderPath)
            'go into the zip file and get the file
            Using archive As ZipArchive = ZipFile.OpenRead(ZipFilePath)
                'get file entry from zip (a ByRef parameter cannot be used in a lambda)
                Dim EntryName = FileName
                ' Matching ignores case, so the mixed-case names passed in find entries whatever
                ' their case in the zip.
                Dim entry As ZipArchiveEntry = archive.Entries.FirstOrDefault(Function(x) String.Equals(x.FullName, EntryName, StringComparison.OrdinalIgnoreCase))
                If entry IsNot Nothing Then
                    'save the entry file to disk
                    entry.ExtractToFile(Path.Combine(RestoreFolderPath, FileName), True)
                End If
            End Using

        Catch ex As Exception
            ASMessageBox("Error restoring " & FileName & vbCrLf & vbCrLf & "Error: " & ex.Message, "Error restoring file", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        End Try
        Return True
    End Function

    Private Sub checkboxes_CheckedChanged(sender As Object, e As EventArgs) Handles chkSourceTemplate.CheckedChanged, chkSettings.CheckedChanged, _
                                                                                    chkAutotext.CheckedChanged, chkAssociated.CheckedChanged, chkLocal.CheckedChanged
        ' OK is usable whenever at least one box is ticked.
        If chkAssociated.Checked Or chkSettings.Checked Or chkSourceTemplate.Checked Or chkAutotext.Checked Or chkLocal.Checked Then
            cmdOK.Enabled = True
        Else
            cmdOK.Enabled = False
        End If
    End Sub

    Private Sub frmRecover_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        SetControlLocationBottomAligned(PanControls, 5)
        SetControlSizeToRight(PanControls, 16)
        ' Centres the OK/Cancel pair with a 10-pixel gap. For example, with a panel 300 wide and
        ' buttons 75 wide, OK.Left = (300 - 160) / 2 = 70 and Cancel then sits at 155. The Double
        ' result of / is rounded into the Integer property.
        cmdOK.Left = ((PanControls.Width - (cmdOK.Width + cmdCancel.Width + 10)) / 2)
        SetControlLocationToRightOfOtherControl(cmdCancel, cmdOK, 10)
        SetControlSizeToRight(PanRecover, 16)
        SetControlSizeToBottomBeforeOtherControl(PanRecover, PanControls, 5)
    End Sub

    Private Sub frmRecover_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, frmMain)
        ' The layout is redone after centring, with the shown form's real size.
        frmRecover_Resize(Nothing, Nothing)
    End Sub
End Class
