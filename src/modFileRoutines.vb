Module modFileRoutines

    '   Routines to perform various folder and file operations


    Public Function FileChoose(Optional ProjectFile As Boolean = False) As String

        '   Prompts the user to select a gedcom or Family Historian project file
        '   The function returns "" if cancelled or the gedcom file path if not

        Dim GEDCOMFolderPath As String = modFileRoutines.GetGEDCOMFolderPath

        If GEDCOMFolderPath <> "" Then frmMain.dlgOpenFile.InitialDirectory = GEDCOMFolderPath

        If ProjectFile Then

            '  Open project dialog

            frmMain.dlgOpenFile.Title = "Select a Family Historian Project File"
            ' The dialog is shared with other routines, so Title, FileName and Filter are reset
            ' each time to stop an earlier choice or filter carrying over.
            frmMain.dlgOpenFile.FileName = ""
            frmMain.dlgOpenFile.Filter = "Family Historian Project Files (*.fh_proj)|*.fh_proj"
            frmMain.dlgOpenFile.FilterIndex = 0

        Else

            '   Open gedcom file dialog

            frmMain.dlgOpenFile.Title = "Select a GEDCOM File"
            frmMain.dlgOpenFile.FileName = ""
            frmMain.dlgOpenFile.Filter = "GEDCOM Files (*.ged)|*.ged|All Files (*.*)|*.*"
            frmMain.dlgOpenFile.FilterIndex = 0

        End If

        Dim RetVal As String = ""

        Call ImageViewerOnTopCheckBefore()
        If frmMain.dlgOpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then

            '   File(s) selected
            Dim TempPath As String

            ' The option is restored here so that the early Return in the project branch still
            ' restores it. The final call below covers the other paths.
            Call ImageViewerOnTopCheckAfter()

            TempPath = frmMain.dlgOpenFile.FileName

            If Not FileIO.FileSystem.FileExists(TempPath) Then

                '   This file doesn't exist. Show a message
                Call ASMessageBox("The selected file does not exist!", "Ancestral Sources")

            ElseIf ProjectFile Then

                '   Code for Family Historian Project File chosen
                Dim ProjParent As String = FileIO.FileSystem.GetParentPath(TempPath)
                ' This strips the extension from the file name. For example, "Smith.fh_proj" (13
                ' characters) minus ".fh_proj" (8) gives "Smith".
                Dim ProjRoot As String = FileIO.FileSystem.GetFileInfo(TempPath).Name.Substring(0, FileIO.FileSystem.GetFileInfo(TempPath).Name.Length - FileIO.FileSystem.GetFileInfo(TempPath).Extension.Length)
                Dim ProjParentName As String = FileIO.FileSystem.GetName(ProjParent)

                ' A project's GEDCOM lives at <folder>\<name>.fh_data\<name>.ged, next to
                ' <folder>\<name>.fh_proj.
                RetVal = ProjParent & "\" & ProjRoot & ".fh_data\" & ProjRoot & ".ged"

                If Not FileIO.FileSystem.FileExists(RetVal) Then

                    Call ASMessageBox("Error: This is not a valid Family Historian project: the names of the project file, fh_data and .ged file do not match.", "Ancestral Sources")
                    RetVal = ""

                ElseIf FileIO.FileSystem.GetFileInfo(RetVal).IsReadOnly Then

                    ' This read-only test is on the project's .ged file, not on the chosen .fh_proj
                    ' file.
                    Call ASMessageBox("Error: The selected project is 'read only' and therefore will not be opened. Change this attribute and try again", "Ancestral Sources")
                    RetVal = ""

                End If

                Return RetVal


            ElseIf FileIO.FileSystem.GetFileInfo(TempPath).IsReadOnly Then

                Call ASMessageBox("The selected file is 'read only' and therefore will not be opened. Change this attribute and try again", "Ancestral Sources")

            Else

                '   Save new input GEDCOM folder path to options
                Opt.SetStringValue("GEDCOMFolderPath", FileIO.FileSystem.GetParentPath(TempPath))
                ' Only a plain GEDCOM choice updates the remembered folder. Choosing a project
                ' leaves it unchanged.
                RetVal = TempPath

            End If

        End If

        '   Re-set this option if it has been reset
        Call ImageViewerOnTopCheckAfter()
        Return RetVal

    End Function

    Public Function ImportTemplatesChoose(CensusTemplate As Boolean) As String

        '   Prompts the user to import either autotext categories and entries or census templates. Fails quietly. Returns "" if cancelled
        '   or the templates file path if not

        Dim TemplatesFolderPath As String

        If CensusTemplate Then
            TemplatesFolderPath = Opt.GetStringValue("TemplateImportPath", "01")
        Else
            TemplatesFolderPath = Opt.GetStringValue("AutoTextTemplateImportPath")
        End If
        If TemplatesFolderPath = "" OrElse Not FileIO.FileSystem.DirectoryExists(TemplatesFolderPath) Then

            '   Try the My Documents path instead
            TemplatesFolderPath = Opt.GetUserDocumentsPath

        End If
        ' When no folder is found, InitialDirectory keeps whatever the shared dialog last used.
        If TemplatesFolderPath <> "" Then frmMain.dlgOpenFile.InitialDirectory = TemplatesFolderPath
        frmMain.dlgOpenFile.FileName = ""

        If CensusTemplate Then
            frmMain.dlgOpenFile.Filter = "Census Template Files (.xml)|*.xml|All Files (*.*)|*.*"
        Else
            frmMain.dlgOpenFile.Filter = "Auotext Template Files (.xml)|*.xml|All Files (*.*)|*.*"
        End If

        frmMain.dlgOpenFile.FilterIndex = 0

        '   Now show the dialog
        Dim RetVal As String = ""
        If frmMain.dlgOpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then

            '   File(s) selected
            Dim TempPath As String = frmMain.dlgOpenFile.FileName

            If Not FileIO.FileSystem.FileExists(TempPath) Then

                '   This file doesn't exist. Show a message
                Call ASMessageBox("The selected file does not exist!", "Ancestral Sources")

            Else

                '   Save chosen file path for next time
                If CensusTemplate Then
                    Opt.SetStringValue("TemplateImportPath", FileIO.FileSystem.GetFileInfo(TempPath).DirectoryName, "01")
                Else
                    Opt.SetStringValue("AutoTextTemplateImportPath", FileIO.FileSystem.GetFileInfo(TempPath).DirectoryName)
                End If

                RetVal = TempPath

            End If

        End If

        Return RetVal

    End Function

    Public Function ExportTemplatesChoose(Census As Boolean) As String

        '   Prompts the user to export either autotext categories and entries or census templates.

        Dim TemplatesFolderPath As String = Opt.GetStringValue("TemplateExportPath", "01")
        ' Census and autotext exports share this one remembered folder, while imports keep a
        ' separate key for each kind.
        If TemplatesFolderPath = "" OrElse Not FileIO.FileSystem.DirectoryExists(TemplatesFolderPath) Then

            '   Try the My Documents path instead
            TemplatesFolderPath = Opt.GetUserDocumentsPath

        End If
        If TemplatesFolderPath <> "" Then frmMain.dlgSaveFile.InitialDirectory = TemplatesFolderPath
        frmMain.dlgSaveFile.FileName = ""

        If Census Then
            frmMain.dlgSaveFile.Filter = "Census Template Files (.xml)|*.xml|All Files (*.*)|*.*"
        Else
            frmMain.dlgSaveFile.Filter = "Autotext Template Files (.xml)|*.xml|All Files (*.*)|*.*"
        End If

        frmMain.dlgSaveFile.FilterIndex = 0

        '   Now show the dialog
        Dim RetVal As String = ""
        If frmMain.dlgSaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then

            '   File chosen
            Dim TempPath As String = frmMain.dlgSaveFile.FileName

            '   Save chosen file path for next time
            Opt.SetStringValue("TemplateExportPath", FileIO.FileSystem.GetFileInfo(TempPath).DirectoryName, "01")

            RetVal = TempPath

        End If

        Return RetVal

    End Function

    Public Function BackupOptionsFileChoose() As String

        '   Prompts the user to select a zip file for the backup of the application option files
        '   The function returns "" if cancelled or the options file path if not

        Dim BackupFolderPath As String = Opt.GetStringValue("Backup Settings Folder")
        If BackupFolderPath = "" OrElse Not FileIO.FileSystem.DirectoryExists(BackupFolderPath) Then

            '   No saved settings backup folder path or it no longer exists. Use the backup folder path
            BackupFolderPath = Opt.GetStringValue("Backup Folder")

            If BackupFolderPath = "" OrElse Not FileIO.FileSystem.DirectoryExists(BackupFolderPath) Then

                '   No saved backup folder path either or it no longer exists. Try the My Documents folder path instead
                BackupFolderPath = Opt.GetUserDocumentsPath
                ' The Documents path is checked too, so that a missing folder is never passed to
                ' the dialog.
                If Not FileIO.FileSystem.DirectoryExists(BackupFolderPath) Then BackupFolderPath = ""

            End If

        End If

        If BackupFolderPath <> "" Then frmMain.dlgSaveFile.InitialDirectory = BackupFolderPath
        ' The default name carries a timestamp to the second, so repeated backups in one folder
        ' get distinct names that sort by time.
        frmMain.dlgSaveFile.FileName = "AS Options Backup " & Now.ToString("yyyy-MM-dd HH-mm-ss") & ".zip"
        frmMain.dlgSaveFile.Filter = "AS Options Backup Files (.zip)|*.zip|All Files (*.*)|*.*"
        frmMain.dlgSaveFile.FilterIndex = 0

        Dim RetVal As String = ""
        If frmMain.dlgSaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then

            '   File chosen. Save it to options
            Opt.SetStringValue("Backup Settings Folder", FileIO.FileSystem.GetFileInfo(frmMain.dlgSaveFile.FileName).DirectoryName)

            RetVal = frmMain.dlgSaveFile.FileName

        End If

        Return RetVal

    End Function

    Public Function RestoreOptionsFileChoose() As String

        '   Prompts the user to select a zip file for the restore of the application option files
        '   The function returns "" if cancelled or the options file path if not

        Dim BackupFolderPath As String = Opt.GetStringValue("Backup Settings Folder")
        If BackupFolderPath = "" OrElse Not FileIO.FileSystem.DirectoryExists(BackupFolderPath) Then

            '   No saved settings backup folder path or it no longer exists. Use the backup folder path
            BackupFolderPath = Opt.GetStringValue("Backup Folder")

            If BackupFolderPath = "" OrElse Not FileIO.FileSystem.DirectoryExists(BackupFolderPath) Then

                '   No saved backup folder path either or it no longer exists. Try the My Documents folder path instead
                BackupFolderPath = Opt.GetUserDocumentsPath
                If Not FileIO.FileSystem.DirectoryExists(BackupFolderPath) Then BackupFolderPath = ""

            End If

        End If

        If BackupFolderPath <> "" Then frmMain.dlgOpenFile.InitialDirectory = BackupFolderPath
        frmMain.dlgOpenFile.FileName = "*.zip"
        frmMain.dlgOpenFile.Filter = "AS Options Backup Files (.zip)|*.zip|All Files (*.*)|*.*"
        frmMain.dlgOpenFile.FilterIndex = 0

        Dim RetVal As String = ""
        If frmMain.dlgOpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then

            '   File chosen
            RetVal = frmMain.dlgOpenFile.FileName

        End If

        Return RetVal

    End Function

    Public Function FileCheckIfProject(GedcomFile As String) As strucReturnMultiValue

        '   If the supplied string contains a gedcom filepath which is part of a Family Historian project,
        '   returns Return.Boolean1 as True and the folder holding the project's media folder in Return.String1.
        '   The project's fh_data folder path is returned in Return.String2.
        '   Otherwise returns "" in Return.String1 and Return.Boolean1 as False

        Dim RetVal As New strucReturnMultiValue
        RetVal.Boolean1 = False
        RetVal.String1 = ""
        RetVal.String2 = ""

        Dim IsProject As Boolean = False

        If FileIO.FileSystem.FileExists(GedcomFile) Then

            '   File exists

            Dim FilePath As String = FileIO.FileSystem.GetParentPath(GedcomFile)
            Dim FileParent As String = FileIO.FileSystem.GetName(FilePath)
            ' The length test guarantees a name before ".fh_data", so Len - 8 is never negative
            ' below. String2 is set from here on, even if the later checks fail.
            If Len(FileParent) > 8 AndAlso Right(FileParent.ToLower, 8) = ".fh_data" Then

                '   Possible Family Historian project
                RetVal.String2 = FilePath

                Dim GedcomFileName As String = FileIO.FileSystem.GetName(GedcomFile)
                If Len(GedcomFileName) > 4 AndAlso Right(GedcomFileName.ToLower, 4) = ".ged" Then

                    '   Extension ok

                    If Left(FileParent, Len(FileParent) - 8) = Left(GedcomFileName, Len(GedcomFileName) - 4) Then

                        '   Names match

                        Dim ProjParent As String = FileIO.FileSystem.GetParentPath(FilePath)
                        ' The .fh_proj file must sit beside the .fh_data folder, in the folder
                        ' that contains it, with the same base name.
                        If FileIO.FileSystem.FileExists(ProjParent & "\" & Left(FileParent, Len(FileParent) - 8) & ".fh_proj") Then

                            '   This project exists
                            '   Check files and folder. Set the project flag and create the media folder as necessary
                            RetVal.Boolean1 = True
                            If IsProject Then Call frmErrorViewer.ShowDialog("This is a project!", True) : frmErrorViewer.Close()

                            If FileIO.FileSystem.DirectoryExists(FilePath & "\Media") Then

                                '   media folder exists
                                RetVal.String1 = FilePath

                            Else


                                Try

                                    FileIO.FileSystem.CreateDirectory(FilePath & "\Media")
                                    RetVal.String1 = FilePath


                                Catch ex As Exception

                                    ' On failure Boolean1 stays True but String1 stays "", so
                                    ' callers must not take Boolean1 alone to mean a usable media
                                    ' folder.
                                    Call ASMessageBox("Media folder missing and could not be created at this path: '" & FilePath & "\Media'. Error: " & ex.Message, "Ancestral Sources")

                                End Try

                            End If


                        ElseIf IsProject Then

                            Call frmErrorViewer.ShowDialog("Not a project: This proj file does not exist: " & ProjParent & "\" & Left(FileParent, Len(FileParent) - 8) & ".fh_proj", True)
                            frmErrorViewer.Close()

                        End If

                    ElseIf IsProject Then

                        '   Names don't match
                        Call frmErrorViewer.ShowDialog("Not a project: These do not match: " & Left(FileParent, Len(FileParent) - 8) & " and " & Left(GedcomFileName, Len(GedcomFileName) - 4), True)
                        frmErrorViewer.Close()

                    End If

                ElseIf IsProject Then

                    '   Not a .ged file
                    Call frmErrorViewer.ShowDialog("Not a project: File does not end in .ged: " & GedcomFileName, True)
                    frmErrorViewer.Close()

                End If

            ElseIf IsProject Then

                '   Not a valid folder name
                Call frmErrorViewer.ShowDialog("Not a project: Parent Folder does not end in fh_data: " & FileParent, True)
                frmErrorViewer.Close()

            End If

        ElseIf IsProject Then

            '   File does not exist
            Call frmErrorViewer.ShowDialog("Not a project: File does not exist: " & GedcomFile, True)
            frmErrorViewer.Close()

        End If

        Return RetVal

    End Function

    Public Sub FolderCheckIfProject(FolderPath As String, ByRef Text As String, ByRef GEDCOMFilePath As String)

        '   Checks if the folder contains a family Historian project file.
        '   Also ensures the project's fh_proj and .ged files are present.
        '   If not, the .Text property is set to "".
        '   Otherwise sets it to the project title

        '   Initialise values
        Text = ""
        GEDCOMFilePath = ""

        ' Any exception leaves Text and GEDCOMFilePath at "", because they were set before the
        ' Try, so a failure reads as "not a project".
        Try


            If FileIO.FileSystem.DirectoryExists(FolderPath) Then

                '   Directory exists

                Dim ParentName As String = FileIO.FileSystem.GetName(FolderPath)
                Dim ProjName As String = ""

                '   Check if a fh_proj file exists with a filename that matches the folder

                For Each filepath As String In FileIO.FileSystem.GetFiles(FolderPath)

                    ' This matches on the whole path, case-insensitively. Any file ending in
                    ' "<folder name>.fh_proj" qualifies, including a longer name that ends with
                    ' the folder name, and the first such file returned wins.
                    If filepath.ToLower.EndsWith(ParentName.ToLower & ".fh_proj") Then

                        ProjName = FileIO.FileSystem.GetName(filepath).Remove(Len(FileIO.FileSystem.GetName(filepath)) - 8, 8)

                        Exit For

                    End If

                Next

                If ProjName <> "" Then

                    '   Found a project file. Check that it has a gedcom file

                    If FileIO.FileSystem.FileExists(FolderPath & "\" & ProjName & ".fh_proj") AndAlso FileIO.FileSystem.FileExists(FolderPath & "\" & ProjName & ".fh_data\" & ProjName & ".ged") Then

                        ' The comparison ignores case, so the "(Folder: ...)" form only appears
                        ' when the project name is longer than the folder name.
                        If ParentName.ToLower = ProjName.ToLower Then
                            Text = ParentName
                        Else
                            Text = ProjName & " (Folder: " & ParentName & ")"
                        End If
                        GEDCOMFilePath = FolderPath & "\" & ProjName & ".fh_data\" & ProjName & ".ged"

                    End If

                End If

            End If

        Catch ex As Exception


        End Try

    End Sub

    Public Function FileIsInProjectMedia(Filepath As String) As Boolean

        '   If a project is loaded, returns True if the file is in the project's media folder and False otherwise

        If CurrentGEDCOMMediaParentPath.Trim = "" Then
            Return False
        End If

        If Filepath.Trim.ToLower.StartsWith(CurrentGEDCOMMediaParentPath.ToLower & "\media") Then Return True Else Return False

    End Function

    Public Sub UpdateRecentFiles()

        '   Called on startup or when the last file opened changes.  Updates the recently opened files and folders menus from settings

        Dim RecentFiles(4) As String        '   List of recently opened files (up to a maximum of 4)
        Dim RecentProjects(4) As String     '   List of recently opened projects (up to a maximum of 4)

        Dim NewText As String               '   Text of new file entry
        Dim NewProjectText As String        '   Text of new project entry

        Dim NewEnabled As Boolean           '   True if new file entry shown
        Dim NewProjectEnabled As Boolean    '   True if new project entry shown

        ' Starting at 4 means that when the current file is not in the list, items 1 to 3 shift
        ' down, item 4 drops off, and the current file goes to the top. If several entries match,
        ' the last one wins.
        Dim SelectedMenItem As Integer = 4   '   Index of existing item in menu which matches the most recently selected item 
        '   (initialise so that the item gets added if not present)
        Dim RecentsModified As Boolean = False  '   True if there has been a change and the recent settings need to be saved

        Dim ProjectsFound As Boolean        '   True if at least one project shown
        Dim FilesFound As Boolean           '   True if at least one file shown

        '   Load menu from settings

        For i As Integer = 1 To 4

            RecentFiles(i) = Opt.GetStringValue("Recent" & Trim(Str(i)))
            RecentProjects(i) = Opt.GetStringValue("RecentProject" & Trim(Str(i)))

            If CurrentGEDCOMFilePath <> "" Then

                '   Look for match with most recently selected item
                If Not CurrentIsProject Then

                    If String.Compare(RecentFiles(i), CurrentGEDCOMFilePath, True) = 0 Then SelectedMenItem = i

                Else

                    If String.Compare(RecentProjects(i), CurrentGEDCOMFilePath, True) = 0 Then SelectedMenItem = i

                End If

            End If

        Next

        ' Each item above the match moves down one place and overwrites the old copy of the
        ' current file. For a match at 3: item 2 goes to 3, item 1 goes to 2, and the current file
        ' goes to 1. A match at 1 moves nothing.
        If CurrentGEDCOMFilePath <> "" And SelectedMenItem <> 0 Then

            '   Recalculate order of menu items

            For i As Integer = SelectedMenItem - 1 To 1 Step -1

                '   Scroll every item presently above the selected item down 1

                If Not CurrentIsProject Then

                    RecentFiles(i + 1) = RecentFiles(i)

                Else

                    RecentProjects(i + 1) = RecentProjects(i)

                End If

            Next

            If Not CurrentIsProject Then

                RecentFiles(1) = CurrentGEDCOMFilePath

            Else

                RecentProjects(1) = CurrentGEDCOMFilePath

            End If

            RecentsModified = True

        End If

        '   Set the new menu text and items as necessary
        ProjectsFound = False
        FilesFound = False

        For i As Integer = 1 To 4

            If RecentFiles(i) <> "" Then

                ' Only the last 40 characters are shown. The "..." is added even when the path is
                ' shorter, and the full path is kept in the tooltip.
                NewText = "..." & Right(RecentFiles(i), 40)
                NewEnabled = True

            Else

                NewText = ""
                NewEnabled = False

            End If

            If RecentProjects(i) <> "" Then

                NewProjectText = FileIO.FileSystem.GetName(RecentProjects(i))
                ' This drops the last 4 characters, which is the ".ged" ending of a project's
                ' GEDCOM path. For example, "...\Smith.fh_data\Smith.ged" is shown as "Smith".
                NewProjectText = Left(NewProjectText, Len(NewProjectText) - 4)
                NewProjectEnabled = True

            Else

                NewProjectText = ""
                NewProjectEnabled = False

            End If

            Dim FileMen As ToolStripMenuItem = Nothing
            Dim ProjectMen As ToolStripMenuItem = Nothing

            Select Case i

                Case 1
                    FileMen = frmMain.menRecentFiles1
                    ProjectMen = frmMain.menRecentProjects1
                Case 2
                    FileMen = frmMain.menRecentFiles2
                    ProjectMen = frmMain.menRecentProjects2
                Case 3
                    FileMen = frmMain.menRecentFiles3
                    ProjectMen = frmMain.menRecentProjects3
                Case 4
                    FileMen = frmMain.menRecentFiles4
                    ProjectMen = frmMain.menRecentProjects4

            End Select

            FileMen.Text = NewText
            FileMen.Visible = NewEnabled

            If NewEnabled Then
                FileMen.ToolTipText = RecentFiles(i)
                FilesFound = True
            End If

            ProjectMen.Text = NewProjectText
            ProjectMen.Visible = NewProjectEnabled

            If NewProjectEnabled Then
                ProjectMen.ToolTipText = RecentProjects(i)
                ProjectsFound = True
            End If

            ' Only the list matching CurrentIsProject is written back. It is rewritten on every
            ' call that has a current file, even when its order did not change.
            If RecentsModified Then

                '  Update the recent file settings

                If Not CurrentIsProject Then
                    Opt.SetStringValue("Recent" & Trim(Str(i)), RecentFiles(i))
                Else
                    Opt.SetStringValue("RecentProject" & Trim(Str(i)), RecentProjects(i))
                End If

            End If

        Next

        If ProjectsFound Then
            frmMain.menRecentProjectsTop.Enabled = True
        Else
            frmMain.menRecentProjectsTop.Enabled = False
        End If

        If FilesFound Then
            frmMain.menRecentFilesTop.Enabled = True
        Else
            frmMain.menRecentFilesTop.Enabled = False
        End If

    End Sub

    Public Function BackupFile(FilePath As String) As Boolean

        '   Copies file at the gedcom file path to the backup folder as long as the
        '   backup folder exists in the filesystem
        '   Returns True if successful, False if not

        Dim FileName As String = IO.Path.GetFileNameWithoutExtension(FilePath)
        ' The timestamp is placed first so the name matches the cull pattern in BackupCull. The
        ' copy always gets a .ged extension, whatever the source file's extension is.
        Dim BackupFilePath As String = "Backup " & Format(Now, "yyyy-MM-dd_HH-mm-ss ") & FileName & ".ged"
        Dim NewFilePath As String = Opt.GetStringValue("Backup Folder") & "\" & BackupFilePath

        Dim FileDone As Boolean = True
        ' The target name is fixed before the loop, so a retry copies to the same path. File.Copy
        ' without overwrite fails if that name already exists, for example from two backups in the
        ' same second.
        Do

            FileDone = True

            Try

                '   Copy the file
                IO.File.Copy(FilePath, NewFilePath)


            Catch ex As Exception

                FileDone = False

                If ASMessageBox("An error occurred creating the backup file. Attempted to copy " & FilePath & " to " & NewFilePath & ". Error: " & ex.Message, "Ancestral Sources", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Cancel Then

                    '   Exit This function and mark as unsuccessful 
                    Return False

                End If

            End Try

        Loop Until FileDone

        '   The file was backed up successfully

        BackupCull()
        Return True

    End Function

    Private Sub BackupCull()

        '   Delete the oldest backup as necessary to ensure the number of backups is no more
        '   than the user's chosen backup count

        Dim BackupCount As Integer = Opt.GetIntegerValue("Backup Count")
        If BackupCount <= 0 Then

            '   Don't cull - the backup count is not set yet or set to zero
            Exit Sub

        End If

        Dim BackupFolderPath As String = Opt.GetStringValue("Backup Folder")
        Dim BackupFileList As New List(Of String)

        ' Every file named "Backup <timestamp>*.ged" counts, so the backup limit applies to the
        ' whole folder and not to each GEDCOM file separately.
        For Each filepath As String In FileIO.FileSystem.GetFiles(BackupFolderPath, FileIO.SearchOption.SearchTopLevelOnly, "Backup ????-??-??_??-??-??*.ged")

            '   Add backup files to the list and then sort it 

            BackupFileList.Add(filepath)

        Next

        ' Sorting by full path is oldest first, because all entries share one folder and the
        ' year-first timestamp has a fixed width.
        BackupFileList.Sort()

        '   Now delete any files above the backup count

        Dim LastFileToDelete As Integer = BackupFileList.Count - BackupCount - 1

        ' If 7 backups are found and the count is 5, this is 7 - 5 - 1 = 1, so indices 0 and 1
        ' (the two oldest) are deleted. A negative value means there is nothing to cull.
        If LastFileToDelete >= 0 Then

            For i As Integer = 0 To LastFileToDelete

                Dim FileDone As Boolean = True
                Do

                    FileDone = True

                    Try

                        ' Read-only files are sent to the same Abort/Retry/Ignore prompt with a
                        ' clear reason, instead of being deleted.
                        If FileIO.FileSystem.GetFileInfo(BackupFileList(i)).IsReadOnly Then Throw New ApplicationException("This file is read-only")
                        FileIO.FileSystem.DeleteFile(BackupFileList(i))

                    Catch ex As Exception

                        ' Retry is the default button. Abort leaves the remaining older backups in
                        ' place until the next successful backup.
                        Select Case ASMessageBox("An error occurred deleting older backups. File: " & BackupFileList(i) & " Error: " & ex.Message & vbNewLine & "Choose Abort to give up deleting backups on this occasion, Retry to try deleting this file again or Ignore to try to delete other backups where applicable" _
                                                 , "Ancestral Sources", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

                            Case Windows.Forms.DialogResult.Retry

                                FileDone = False

                            Case Windows.Forms.DialogResult.Abort

                                '   Abort the whole routine
                                Exit Sub

                            ' Ignore, or closing the box, moves on to the next file. That backup
                            ' stays, so the folder can hold more files than the backup count.
                            Case Else

                                '   Ignore this error and carry on deleting backups where possible


                        End Select

                    End Try

                Loop Until FileDone

            Next

        End If

    End Sub

    Public Function StripLastBackSlash(path As String) As String

        '   Returns a path with the last backslash removed if there is one

        If path.EndsWith("\") Then path = path.TrimEnd("\"c)
        Return path

    End Function

    Public Function GetGEDCOMFolderPath() As String

        '   Returns the folder path stored in settings when the last gedcom file was opened.
        '   Defaults to My Documents if not found.
        '   If this is also not found, returns ""

        Dim GEDCOMFolderPath As String = Opt.GetStringValue("GEDCOMFolderPath")
        If GEDCOMFolderPath = "" OrElse Not FileIO.FileSystem.DirectoryExists(GEDCOMFolderPath) Then

            '   Try the My Documents path instead
            GEDCOMFolderPath = Opt.GetUserDocumentsPath
            If Not FileIO.FileSystem.DirectoryExists(GEDCOMFolderPath) Then GEDCOMFolderPath = ""

        End If

        Return GEDCOMFolderPath

    End Function

    Public Function FolderExists(filepath) As Boolean

        '   Returns True if the folder path exists, else False

        If filepath <> "" AndAlso FileIO.FileSystem.DirectoryExists(filepath) Then Return True Else Return False

    End Function

    Public Function FileNameTitle(Filepath As String) As String

        '   This function returns the filename with no extension or path from the Filepath provided.

        Dim Offset As Integer = InStrRev(Filepath, "\")
        Dim TempStr As String = ""

        ' A path with no backslash returns "", even if it holds a file name. For example,
        ' "Smith.ged" gives "".
        If Offset > 0 Then

            '   A backslash was found
            TempStr = Right(Filepath, Len(Filepath) - Offset)
            Offset = InStrRev(TempStr, ".")
            
            ' Only the last extension is removed: "C:\a\x.y.ged" gives "x.y". A name whose only
            ' dot is its first character, such as ".ged", is kept whole.
            If Offset > 1 Then

                TempStr = Left(TempStr, Offset - 1)

            End If

        End If

        Return TempStr

    End Function

    Public Function IsValidFileName(fileName As String) As Boolean

        '   Checks that filename contains no invalid file name characters and isn't empty.

        '   Empty?
        If String.IsNullOrWhiteSpace(fileName) Then Return False

        '   Invalid characters?
        Dim illegalChars As Object = New HashSet(Of Char)(System.IO.Path.GetInvalidFileNameChars())
        ' Path separators are invalid file-name characters, so a full path is rejected here.
        Dim containsIllegalChars As Boolean = fileName.Any(Function(a) illegalChars.Contains(a))

        '   Return the result
        Return Not containsIllegalChars

    End Function

End Module
