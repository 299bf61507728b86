Public Module modImageFunctions
    Public Function SaveImageInformation(ByRef ASImages As clsImages, ByVal CurrentEntryType As String) As Boolean
        ' *********************************************************************************
        '   Procedure:      SaveImageInformation         
        '   Description:    Save image info - rename, move and link to the current entry
        ' *********************************************************************************   
        Dim i As Integer, NewFileName As String
        Dim ImageDetails As clsImages.ImageDetails

        For i = 0 To ASImages.ImageCount - 1
            ImageDetails = ASImages.GetImageDetails(i)

            ' Only newly added images are renamed or copied; images already in the tree are linked
            ' as they are.
            If (ImageDetails.RenameImage Or ImageDetails.CopyToFolder <> "") And ImageDetails.NewImage Then
                ' Pasted images exist only in memory, so the file check applies only to the
                ' others.
                If ImageDetails.PastedImage IsNot Nothing OrElse FileIO.FileSystem.FileExists(ImageDetails.Filepath) Then
                    If ImageDetails.RenameImage Then
                        'If we're renaming the image, build the new file name
                        NewFileName = GetNewFileName(ImageDetails.Filepath, ImageDetails.TitleOpt, _
                                                     ImageDetails.Title, CurrentEntryType, ImageDetails.ImageInfo)
                    ElseIf ImageDetails.PastedImage IsNot Nothing Then
                        NewFileName = ImageDetails.PastedImageFileName
                    Else
                        NewFileName = FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Name
                        ' Drops the extension, so "scan.JPG" becomes "scan"; the extension is
                        ' added back when the target path is built.
                        If FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Extension <> "" Then NewFileName = NewFileName.Substring(0, Len(NewFileName) - Len(FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Extension))
                    End If

                    'Strip any trailing spaces on the image title - it is impossible to specify
                    'file names that have these at the end!
                    NewFileName = NewFileName.TrimEnd

                    ' Also catches titles made only of spaces, which the TrimEnd above reduces to
                    ' "".
                    If NewFileName = "" Then
                        'This is an impossible file title - most likely the template didn't return
                        'any data
                        ASMessageBox("The image file '" & ImageDetails.Filepath & "' can't be renamed as the chosen title is blank. " & _
                                     "Please fix this issue before trying to save this record.", "Ancestral Sources", _
                                     MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                        ' Stops at the first problem, so later images in the list are not
                        ' processed.
                        Return False
                    End If

                    ' The comparison ignores case and reuses the original extension. A title that
                    ' differs from the current name only in letter case, such as "Smith.jpg"
                    ' against "smith.JPG", leaves the file untouched. When a copy-to folder is
                    ' set, the file is always copied.
                    If ImageDetails.CopyToFolder <> "" OrElse LCase(NewFileName & FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Extension) <> LCase(FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Name) Then
                        'Only actually perform a rename if there is a change to the existing name
                        Dim FileNumber As String = ""
                        ' Used only for pasted images in the copy branch. Copied files keep their
                        ' own extension, and renamed files keep their original one.
                        Dim Filetype As String = ".jpg"
                        Dim RenamedFileName As String
                        If ImageDetails.CopyToFolder <> "" Then
                            'Pasted images are saved as JPEG files, copied files keep their extension
                            If ImageDetails.PastedImage Is Nothing Then Filetype = FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Extension
                            ' A separator is added only when the folder lacks one. For example,
                            ' "C:\Media" and "Smith" give "C:\Media\Smith.jpg" for a pasted image.
                            RenamedFileName = Trim(ImageDetails.CopyToFolder & IIf(ImageDetails.CopyToFolder.EndsWith("\"), "", "\") & NewFileName) & FileNumber & Filetype
                        Else
                            RenamedFileName = Trim(FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).DirectoryName & "\" & NewFileName) & FileNumber & FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Extension
                        End If

                        ' Keeps trying numbered names until one is free. If "Smith 1881.jpg" is
                        ' taken, "Smith 1881 2.jpg" is tried next, then "Smith 1881 3.jpg".
                        ' FileNumber starts empty, so the first attempt has no number.
                        Do While FileIO.FileSystem.FileExists(RenamedFileName)
                            'If file already exists with this name, add "2" to the end
                            'If it still exists, add "3" instead of "2, and so on
                            If FileNumber = "" Then
                                FileNumber = " 2"
                            Else
                                ' Str puts a leading space before positive numbers, hence the
                                ' Trim. Val reads the number back from the suffix, so " 2" becomes
                                ' " 3", then " 4", and so on.
                                FileNumber = " " & Str(Val(FileNumber) + 1).Trim
                            End If

                            'Then check that that file name doesn't already exist
                            If ImageDetails.CopyToFolder <> "" Then
                                RenamedFileName = Trim(ImageDetails.CopyToFolder & IIf(ImageDetails.CopyToFolder.EndsWith("\"), "", "\") & NewFileName) & FileNumber & Filetype
                            Else
                                RenamedFileName = Trim(FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).DirectoryName & "\" & NewFileName) & FileNumber & FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Extension
                            End If
                        Loop

                        ' The number is carried into NewFileName so the rename below uses the same
                        ' name the existence loop checked.
                        NewFileName = NewFileName & FileNumber

                        Try
                            If ImageDetails.CopyToFolder <> "" Then
                                'This routine copies image files and renames the copy whereas the other
                                'routine renames the original
                                If ImageDetails.PastedImage Is Nothing Then
                                    FileIO.FileSystem.CopyFile(ImageDetails.Filepath, RenamedFileName)
                                Else
                                    'Must be a pasted image
                                    ImageDetails.PastedImage.Save(RenamedFileName, Drawing.Imaging.ImageFormat.Jpeg)
                                End If
                                ' In copy mode the image record points at the copy, and the
                                ' original file is left in place.
                                ASImages.FileRenamed(i, RenamedFileName)
                            Else
                                ' RenameFile takes a bare name, not a path, so the file stays in
                                ' its folder and keeps its original extension.
                                FileIO.FileSystem.RenameFile(ImageDetails.Filepath, NewFileName & FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Extension)
                                ' The folder and extension are the same before and after the
                                ' rename, so they can still be read from the old path to build the
                                ' new one.
                                ASImages.FileRenamed(i, FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).DirectoryName & "\" & NewFileName & FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Extension)
                            End If

                        Catch
                            If ImageDetails.CopyToFolder <> "" Then
                                'This routine copies image files and renames the copy whereas the other
                                'routine renames the original
                                If ImageDetails.PastedImage Is Nothing Then
                                    ASMessageBox("An error occurred copying the image file '" & ImageDetails.Filepath & _
                                                         " to '" & RenamedFileName & "': " & Err.Description & _
                                                         ". Please fix this issue before trying to save this entry again.", _
                                                         "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, _
                                                         MessageBoxDefaultButton.Button1, Nothing)
                                Else
                                    ASMessageBox("An error occurred saving the pasted image file to '" & RenamedFileName & _
                                                        "': " & Err.Description & _
                                                        ". Please fix this issue before trying to save this entry again.", _
                                                        "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, _
                                                        MessageBoxDefaultButton.Button1, Nothing)
                                End If

                            Else
                                ASMessageBox("An error occurred renaming the image file '" & ImageDetails.Filepath & _
                                             " to '" & FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).DirectoryName & _
                                             "\" & NewFileName & FileIO.FileSystem.GetFileInfo(ImageDetails.Filepath).Extension & _
                                             "': " & Err.Description & ". Please fix this issue before trying to save this record.", _
                                             "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, _
                                             MessageBoxDefaultButton.Button1, Nothing)

                            End If
                            ' Err.Description has already been used in the message above, and
                            ' clearing resets the Err object before returning.
                            Err.Clear()
                            Return False
                        End Try
                    End If
                Else
                    ASMessageBox("The image file '" & ImageDetails.Filepath & "' doesn't seem to exist and therefore can't be renamed or copied. " & _
                                 "Either go back to the Images screen and remove this image from the entry or ensure that the file does exist " & _
                                 "before attempting to save this record", "Ancestral Sources", _
                                 MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                    Return False
                End If
            End If
        Next

        ' This pass is reached only when every file operation above has succeeded. An earlier
        ' Return False means no object records are added for any image in this entry. Images
        ' handled before the failing one keep their new names and recorded paths.
        For i = 0 To ASImages.ImageCount - 1
            ' Reading the details again picks up the paths recorded by FileRenamed in the first
            ' pass.
            Dim ImageDetails2 As clsImages.ImageDetails = ASImages.GetImageDetails(i)
            If ImageDetails2.NewImage Then
                Dim ImageDate As String = ""
                Dim filepath As String
                ' The image date comes from the census date box for type "01", from the source
                ' fact date for "10", and from the event date control otherwise.
                If CurrentEntryType = "01" Then
                    ImageDate = frmMain.txtcensusdate.Text
                ElseIf CurrentEntryType = "10" Then
                    ImageDate = SourceEditInformation.FactDate.Trim
                Else
                    ImageDate = frmMain.ConEventDate.DateGedcomValue
                End If

                ' Paths under the tree's Media folder are stored relative to the media parent
                ' folder, and the prefix test ignores case. With parent "C:\Tree",
                ' "C:\Tree\Media\a.jpg" is stored as "Media\a.jpg", dropping the 7 characters of
                ' the parent plus the separator.
                If CurrentGEDCOMMediaParentPath <> "" And LCase(Left(ImageDetails2.Filepath, Len(CurrentGEDCOMMediaParentPath) + 6)) = _
                   LCase(CurrentGEDCOMMediaParentPath) & "\media" Then
                    filepath = Right(ImageDetails2.Filepath, Len(ImageDetails2.Filepath) - (Len(CurrentGEDCOMMediaParentPath) + 1))
                Else
                    filepath = ImageDetails2.Filepath
                End If
                'Record a new image
                ASImages.StoreNodePointer(i, GL.AddNewObjectNode(GetImageTitle(ImageDetails2.Filepath, ImageDetails2.TitleOpt, ImageDetails2.Title, CurrentEntryType, ImageDetails2.ImageInfo), GetObjectFileFormat(ImageDetails2.Filepath), filepath, ImageDate, ImageDetails2.Keywords))
                ' Read again after StoreNodePointer so ObjectID refers to the object just added.
                ImageDetails2 = ASImages.GetImageDetails(i)
                ' True logs a newly added object; linking an existing object below logs False.
                ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asObject, ImageDetails2.ObjectID.ToString.Trim, "", True)
            Else
                'Linking to an existing image
                ASImages.StoreNodePointer(i, GL.FindNodeByID(ImageDetails2.ObjectID, clsGEDCOMNode.TopLevelNodeTypes.gcObject))
                ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asObject, ImageDetails2.ObjectID.ToString.Trim, "", False)
            End If
        Next

        Return True
    End Function

    Public Function GetNewFileName(ByVal Filepath As String, ByVal TitleOpt As Integer, _
                                       ByVal Title As String, ByVal CurrentEntryType As String, ByVal ImageInfo As String) As String
        'Based on the current file, identify the new file name using the image title template
        '(or a free text string entered by the user, as appropriate)
        '(rather than duplicating all the image title templating code)

        Dim NewFileName As String = ""

        ' Title option 1 (file name) yields an empty name here, which SaveImageInformation reports
        ' as a blank title and refuses to save.
        If TitleOpt <> 1 Then
            NewFileName = GetImageTitle(Filepath, TitleOpt, Title, CurrentEntryType, ImageInfo)
            If NewFileName <> "" Then NewFileName = MakeFileNameValid(NewFileName)
        End If

        Return NewFileName

    End Function

    Public Function GetImageTitle(ByVal Filepath As String, ByVal TitleOpt As Integer, _
                                       ByVal Title As String, ByVal CurrentEntryType As String, ByVal ImageInfo As String) As String
        'Update the title box with the correct title option (user inputted, source title, formatted title)
        'The title may be stored back to the program in the GEDCOM tree or to an object record
        Dim ImageTitle As String = ""

        Select Case TitleOpt
            Case 1
                ImageTitle = FileNameTitle(Filepath)
            Case 2
                'Show main source title
                If CurrentEntryType = "10" Then
                    'If we are renumbering the source from within the Source screens then the
                    'source record is already available for use - use it
                    If frmMain.ddlEditSourceList.SelectedIndex = -1 Then
                        ' When this placeholder is used as a file name, its angle brackets become
                        ' underscores, giving "_No Source Title_".
                        ImageTitle = "<No Source Title>"
                    Else
                        Dim SourceDetails As strucListbox = frmMain.ddlEditSourceList.SelectedItem
                        Dim TitleString As String = "", TitleType As String = "", _
                            NoXref As Boolean = False, ShortTitle As String = ""
                        ' The full title is preferred, then the short title, then the placeholder.
                        GL.GetSourceTitleAndType(SourceDetails.Value, TitleString, TitleType, _
                                                 ShortTitle, NoXref, False, False, False, False)
                        If TitleString <> "" Then
                            ImageTitle = TitleString
                        ElseIf ShortTitle <> "" Then
                            ImageTitle = ShortTitle
                        Else
                            ImageTitle = "<No Source Title>"
                        End If
                    End If
                Else
                    ImageTitle = frmMain.CurrentLongTitle
                End If
            Case 3
                ImageTitle = GetImageTitleFromTemplate(CurrentEntryType, ImageInfo)
            Case Else
                'Free text title
                ImageTitle = Title
        End Select

        ' Runs on the title from every option, including the placeholder and free text.
        BMDFunctions.UpdateIndividualIDsInText(ImageTitle)

        Return ImageTitle
    End Function

    Public Function MakeFileNameValid(ByVal sFileName As String) As String
        ' *********************************************************************************
        '   Function:      MakeFileNameValid
        '   Description:   Puts in underscores for illegal file name characters
        '
        '   Parameters:
        '   sFileName:      Current file name    
        ' *********************************************************************************   
        Dim lFileNameChar As Long
        ' Each of these characters becomes "_", so the length never changes. For example, "Smith:
        ' 1881/2" becomes "Smith_ 1881_2".
        Const sIllegalFileNameChars As String = ":\/?*<>|" & "'" & """"

        MakeFileNameValid = sFileName
        For lFileNameChar = 1 To Len(sIllegalFileNameChars)
            MakeFileNameValid = Replace(MakeFileNameValid, Mid(sIllegalFileNameChars, _
                        lFileNameChar, 1), "_")
        Next lFileNameChar

    End Function

    Public Function GetObjectFileFormat(ByVal filepath As String) As String
        ' *********************************************************************************
        '   Function:      GetObjectFileFormat        
        '   Description:   Sets object format type from file name extension
        '
        '   Parameters:
        '   Filepath:      Object file path
        '
        '   Returns:       Object format 
        ' *********************************************************************************   

        Dim IPos As Integer
        Dim ObjectFormat As String

        IPos = InStrRev(filepath, ".")
        ObjectFormat = ""
        If IPos > 0 Then
            ' Takes the text after the last dot, lower-cased and with trailing spaces removed.
            ' "C:\x\Scan.JPG" gives "jpeg" after the mapping below, and a path with no dot gives
            ' "".
            ObjectFormat = RTrim(LCase(Right(filepath, Len(filepath) - IPos)))
            If ObjectFormat = "jpg" Then
                ObjectFormat = "jpeg"
            ElseIf ObjectFormat = "tif" Then
                ObjectFormat = "tiff"
            End If
        End If

        Return ObjectFormat
    End Function

    Public Function GetImagePath() As String
        ' *********************************************************************************
        '   Subroutine:     GetImagePath         
        '   Description:    Get the image path from the last image change
        '
        '   Parameters:     None
        ' *********************************************************************************   
        Dim filepath As String

        ' Order of preference: the census folder, then the folder for this entry type, then the
        ' general "00" folder, then the tree's Media folder, then the user's documents. Each
        ' folder is kept only if it exists. The IntelligentImagePath option is always read under
        ' key "01", including from the source screens.
        filepath = ""
        'Have we set a census to work with the option on?
        If CurrentEntryType = "01" AndAlso Opt.GetBooleanValue("IntelligentImagePath", "01") Then
            'Make this an "intelligent" path if possible
            If CurrentCensus IsNot Nothing Then
                filepath = CurrentCensus.GetImagePath()
                If Not FolderExists(filepath) Then filepath = ""
            End If
        ElseIf CurrentEntryType = "10" AndAlso SourceEditInformation.SourceType = "01" AndAlso Opt.GetBooleanValue("IntelligentImagePath", "01") Then
            If SourceEditInformation.CensusInfo IsNot Nothing Then
                filepath = SourceEditInformation.CensusInfo.GetImagePath()
                If Not FolderExists(filepath) Then filepath = ""
            End If
        End If
        If filepath = "" Then
            'If there is no preference for a census path then use the normal order of preference
            If CurrentEntryType = "10" Then
                ' In the source screens the source's own type selects the option key, so a source
                ' of type "01" shares its default folder with census entries.
                filepath = Opt.GetStringValue("ImagePath", SourceEditInformation.SourceType)
            Else
                filepath = Opt.GetStringValue("ImagePath", CurrentEntryType)
            End If
            If Not FolderExists(filepath) Then filepath = ""

            If filepath = "" Then
                filepath = Opt.GetStringValue("ImagePath", "00")
                If Not FolderExists(filepath) Then filepath = ""
                If filepath = "" Then
                    ' The Media folder is used only when a tree media parent is known and the
                    ' folder exists.
                    If CurrentGEDCOMMediaParentPath <> "" AndAlso FolderExists(CurrentGEDCOMMediaParentPath & "\Media") Then
                        filepath = CurrentGEDCOMMediaParentPath & "\Media"
                    Else
                        filepath = Opt.GetUserDocumentsPath
                    End If
                End If
            End If
        End If

        Return filepath

    End Function

    Public Function GetCopyToImagePath(ByVal MediaFolder As String) As String
        ' *********************************************************************************
        '   Subroutine:     GetCopyToImagePath         
        '   Description:    Get the copy image to path
        '
        '   Parameters:     Media folder the path must fall within
        ' *********************************************************************************   
        Dim CopyToFilepath As String = ""


        ' Same order of preference as GetImagePath, but every candidate must also exist and start
        ' with MediaFolder, ignoring case. The final fallback is MediaFolder itself.
        If CurrentEntryType = "01" Then
            'Have we set a census to work with?
            If CurrentCensus IsNot Nothing AndAlso Opt.GetBooleanValue("IntelligentImagePath", "01") Then
                'Make this an "intelligent" path if possible
                CopyToFilepath = CurrentCensus.GetCopyToImagePath()
            End If
        ElseIf CurrentEntryType = "10" AndAlso SourceEditInformation.SourceType = "01" AndAlso Opt.GetBooleanValue("IntelligentImagePath", "01") Then
            If SourceEditInformation.CensusInfo IsNot Nothing Then
                CopyToFilepath = SourceEditInformation.CensusInfo.GetCopyToImagePath()
            End If
        End If

        If CopyToFilepath <> "" Then
            'Have we got some alternate census data to use?
            If Not FolderExists(CopyToFilepath) Then
                CopyToFilepath = "" 'Default as we don't want to use this
            ElseIf CopyToFilepath <> "" AndAlso Not CopyToFilepath.ToLower.StartsWith(MediaFolder.ToLower) Then
                CopyToFilepath = "" 'Also default if it falls outside the media folder
            End If

        End If

        If CopyToFilepath = "" Then
            'If there is no preference for a census path then use the normal order of preference
            If CurrentEntryType = "10" Then
                CopyToFilepath = Opt.GetStringValue("CopyToImagePath", SourceEditInformation.SourceType)
            Else
                CopyToFilepath = Opt.GetStringValue("CopyToImagePath", CurrentEntryType)
            End If
            If Not FolderExists(CopyToFilepath) Then
                CopyToFilepath = "" 'Default as we don't want to use this
            ElseIf CopyToFilepath <> "" AndAlso Not CopyToFilepath.ToLower.StartsWith(MediaFolder.ToLower) Then
                CopyToFilepath = "" 'Also default if it falls outside the media folder
            End If

            If CopyToFilepath = "" Then
                CopyToFilepath = Opt.GetStringValue("CopyToImagePath", "00")
                If Not FolderExists(CopyToFilepath) Then
                    CopyToFilepath = "" 'Default as we don't want to use this
                ElseIf CopyToFilepath <> "" AndAlso Not CopyToFilepath.ToLower.StartsWith(MediaFolder.ToLower) Then
                    CopyToFilepath = "" 'Also default if it falls outside the media folder
                End If

                ' MediaFolder is returned without an existence check. With an empty MediaFolder,
                ' every existing candidate passes the prefix test, since any string starts with
                ' "".
                If CopyToFilepath = "" Then CopyToFilepath = MediaFolder

            End If
        End If

        Return CopyToFilepath

    End Function

    Public Sub SaveImagePath(ByVal filepath As String)
        ' *********************************************************************************
        '   Subroutine:     SaveImagePath         
        '   Description:    Set the file path chosen for this image
        '
        '   Parameters:     Image path to be used
        ' *********************************************************************************   
        'Is there a current census record to work with?  If so, we need to save the path/
        'template reference to the correct census year record rather than the 01 record
        If CurrentEntryType = "10" AndAlso SourceEditInformation.SourceType = "01" Then
            If SourceEditInformation.CensusInfo IsNot Nothing Then
                SourceEditInformation.CensusInfo.SetImagePath(filepath)
            End If
        ElseIf CurrentEntryType = "01" AndAlso CurrentCensus IsNot Nothing Then
            'Or  are we adding a new census entry?
            CurrentCensus.SetImagePath(filepath)
        End If

        If CurrentEntryType = "10" Then
            Opt.SetStringValue("ImagePath", filepath, SourceEditInformation.SourceType, True, True)
        Else
            Opt.SetStringValue("ImagePath", filepath, CurrentEntryType, True, True)
        End If
        ' The general "00" value is overwritten on every save, so it always follows the latest
        ' folder chosen for any entry type.
        Opt.SetStringValue("ImagePath", filepath, "00", True, True)

    End Sub

    Public Sub SaveCopyToImagePath(ByVal filepath As String)
        ' *********************************************************************************
        '   Subroutine:     SaveCopyToImagePath         
        '   Description:    Set the file path chosen for copy to
        '
        '   Parameters:     Image path to be used
        ' *********************************************************************************   
        'Is there a current census record to work with?  If so, we need to save the path/
        'template reference to the correct census year record rather than the 01 record
        If CurrentEntryType = "10" AndAlso SourceEditInformation.SourceType = "01" Then
            If SourceEditInformation.CensusInfo IsNot Nothing Then
                SourceEditInformation.CensusInfo.SetCopyToImagePath(filepath)
            End If
        ElseIf CurrentEntryType = "01" AndAlso CurrentCensus IsNot Nothing Then
            'Or  are we adding a new census entry?
            CurrentCensus.SetCopyToImagePath(filepath)
        End If

        If CurrentEntryType = "10" Then
            Opt.SetStringValue("CopyToImagePath", filepath, SourceEditInformation.SourceType, True, True)
        Else
            Opt.SetStringValue("CopyToImagePath", filepath, CurrentEntryType, True, True)
        End If
        ' As with the image path, the general "00" value always follows the latest copy-to folder
        ' chosen.
        Opt.SetStringValue("CopyToImagePath", filepath, "00", True, True)

    End Sub

End Module
