' Fills the class's settings store with default values and repairs stored folder paths.
' SetDefaultValues is the entry point: it writes a few initialisation values, then calls the
' general, source-text, per-record-type and translation setters in a fixed order. Every value goes
' through SetStringValue, SetIntegerValue or SetBooleanValue under a group argument of "00" or
' "01", so the same key name can hold separate values in each group. Folder paths are written
' empty by the defaults, and CheckFolderAndFilePaths gives them real values: it clears a missing
' default file and recreates any empty or missing log, settings or backup folder under the user's
' Documents folder. If one of those folders can't be created, it shows the error and ends the
' process.
Imports System.Windows.Forms
Imports System.IO
Imports System.Xml
Imports Microsoft.VisualBasic.FileIO
Imports System.Globalization

Partial Public Class clsOptions

#Region "Miscellaneous"
#Region "Check FolderAndFile Paths"
    ''' <summary>
    ''' Runs the same three-step pattern for the log, settings and backup folders: read the stored
    ''' path, rebuild it under Documents when it is empty or missing, and store the new path. For
    ''' example, a stored log folder of "D:\Old\Logs" that no longer exists produces an information
    ''' message and is replaced by the Documents path followed by the program folder and "\Logs". A
    ''' stored folder that exists is left as it is and is not written back.
    ''' </summary>
    Public Sub CheckFolderAndFilePaths()

        Dim logfilefolder As String
        Dim SettingsFolder As String
        Dim BackupFolder As String
        Dim FoldererrorMessage As String
        Dim DocumentsFolder As String
        'check exiting values
        'check default file
        If GetStringValue("Default File", "00") <> "" AndAlso Not File.Exists(GetStringValue("Default File", "00")) Then
            ' The empty-string test on the line above means no message appears when no default
            ' file has been chosen; only a set path that is now gone triggers it.
            ASMessageBox("The default GEDCOM file does not exist and therefore can't be loaded: " _
                & GetStringValue("Default File", "00"), "Ancestral Sources", MessageBoxButtons.OK,
                MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            ' Clearing the stored value stops the same message from appearing on every start and
            ' stops any later attempt to load the missing file.
            SetStringValue("Default File", "", "00", True, True)
        End If
        'check current log file folder
        logfilefolder = GetStringValue("Logfile Folder", "00")
        ' Or, unlike OrElse, evaluates both sides, but Directory.Exists returns False for an empty
        ' string rather than throwing, so an empty value safely takes the creation path.
        If logfilefolder = "" Or Not Directory.Exists(logfilefolder) Then
            ' The message is shown only when a previously stored folder has disappeared; an empty
            ' value, as left by the defaults, is filled in silently.
            If logfilefolder <> "" Then
                ASMessageBox("The current log file folder does not exist and therefore a new log file folder will be created", "Ancestral Sources", MessageBoxButtons.OK,
                             MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            End If
            'create new log file folder
            DocumentsFolder = GetUserDocumentsPath() & "\" & "Ancestral Sources"
            ' The parent program folder is created first so that a failure there is reported
            ' before the subfolder is attempted. Directory.CreateDirectory also builds any missing
            ' parent folders itself.
            If Not Directory.Exists(DocumentsFolder) Then
                Try
                    Directory.CreateDirectory(DocumentsFolder)
                Catch ex As Exception
                    ' The exception text is included so the user can see why creation failed, for
                    ' example a permission or path error.
                    FoldererrorMessage = "Error: creating log file folder, Ancestral Sources can not start until this error is corrected. Error: " & ex.Message & ". Folder: '" & DocumentsFolder
                    ASMessageBox(FoldererrorMessage, "Ancestral Sources", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                    End
                End Try
            End If
            ' The log folder is always the fixed "Logs" subfolder of the program folder under
            ' Documents; any custom location that was lost is not restored.
            logfilefolder = DocumentsFolder & "\" & "Logs"
            If Not Directory.Exists(logfilefolder) Then
                Try
                    Directory.CreateDirectory(logfilefolder)
                Catch ex As Exception
                    FoldererrorMessage = "Error: creating log file folder, Ancestral Sources can not start until this error is corrected. Error: " & ex.Message & ". Folder: '" & DocumentsFolder
                    ASMessageBox(FoldererrorMessage, "Ancestral Sources", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                    End
                End Try
            End If
            ' Written only inside this branch, so a valid existing folder keeps its stored path
            ' unchanged.
            SetStringValue("Logfile Folder", logfilefolder, "00", True, True)
        End If
        'check settings folder
        SettingsFolder = GetStringValue("Settings Folder", "00")
        ' Same rule as the log folder: an empty path or a missing directory leads to re-creation,
        ' and the message is shown only for a non-empty path.
        If SettingsFolder = "" Or Not Directory.Exists(SettingsFolder) Then
            If SettingsFolder <> "" Then
                ASMessageBox("The current settings folder does not exist and therefore a new settings folder will be created", "Ancestral Sources", MessageBoxButtons.OK,
                             MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            End If
            'create new settings folder
            DocumentsFolder = GetUserDocumentsPath() & "\" & "Ancestral Sources"
            If Not Directory.Exists(DocumentsFolder) Then
                Try
                    Directory.CreateDirectory(DocumentsFolder)
                Catch ex As Exception
                    FoldererrorMessage = "Error: creating settings folder, Ancestral Sources can not start until this error is corrected. Error: " & ex.Message & ". Folder: '" & DocumentsFolder
                    ASMessageBox(FoldererrorMessage, "Ancestral Sources", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                    End
                End Try
            End If
            ' The settings folder is rebuilt as the fixed "Settings" subfolder beside "Logs" and
            ' "Backups".
            SettingsFolder = DocumentsFolder & "\" & "Settings"
            If Not Directory.Exists(SettingsFolder) Then
                Try
                    Directory.CreateDirectory(SettingsFolder)
                Catch ex As Exception
                    FoldererrorMessage = "Error: creating settings folder, Ancestral Sources can not start until this error is corrected. Error: " & ex.Message & ". Folder: '" & DocumentsFolder
                    ASMessageBox(FoldererrorMessage, "Ancestral Sources", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                    End
                End Try
            End If
            ' Persists the rebuilt settings path so the next call finds an existing folder and
            ' skips this branch.
            SetStringValue("Settings Folder", SettingsFolder, "00", True, True)
        End If
        'check backup folder
        BackupFolder = GetStringValue("Backup Folder", "00")
        ' The backup folder follows the same rule as the other two folders.
        If BackupFolder = "" Or Not Directory.Exists(BackupFolder) Then
            If BackupFolder <> "" Then
                ASMessageBox("The current backup folder does not exist and therefore a new backup folder will be created", "Ancestral Sources", MessageBoxButtons.OK,
                             MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            End If
            'create new backup folder
            DocumentsFolder = GetUserDocumentsPath() & "\" & "Ancestral Sources"
            If Not Directory.Exists(DocumentsFolder) Then
                Try
                    Directory.CreateDirectory(DocumentsFolder)
                Catch ex As Exception
                    FoldererrorMessage = "Error: creating settings folder, Ancestral Sources can not start until this error is corrected. Error: " & ex.Message & ". Folder: '" & DocumentsFolder
                    ASMessageBox(FoldererrorMessage, "Ancestral Sources", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                    End
                End Try
            End If
            ' The backup folder is rebuilt as the fixed "Backups" subfolder.
            BackupFolder = DocumentsFolder & "\" & "Backups"
            If Not Directory.Exists(BackupFolder) Then
                Try
                    Directory.CreateDirectory(BackupFolder)
                Catch ex As Exception
                    FoldererrorMessage = "Error: creating backup folder, Ancestral Sources can not start until this error is corrected. Error: " & ex.Message & ". Folder: '" & DocumentsFolder
                    ASMessageBox(FoldererrorMessage, "Ancestral Sources", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                    End
                End Try
            End If
            ' Persists the rebuilt backup path only when it was replaced.
            SetStringValue("Backup Folder", BackupFolder, "00", True, True)
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Writes every default in a fixed order. Later setters can write the same key name under a
    ''' different group without clashing: "ImagePath" and "WarnIfNoSourceText" are written under
    ''' both "00" and "01", and each group keeps its own value. "SaveCount" is reset to zero here,
    ''' and the FH4 flag takes whatever IsFH4 returns at the time of the call.
    ''' </summary>
    Public Sub SetDefaultValues()

        'general initialisation values
        SetIntegerValue("SaveCount", 0, "00", True, True)
        ' Unlike most keys, this value and the FH4 flag are written with both trailing flags
        ' False.
        SetStringValue("FH Root Value", "", "00", False, False)
        SetBooleanValue("FH4", IsFH4(), "00", False, False)

        'general
        SetColourSchemeDefaults()
        SetGeneralAutoTextFormatDefaultValues()
        SetGeneralDefaultValues()
        'source text
        SetGeneralSourceTextSettings()
        SetCensusDefaultValues()
        SetBaptismDefaultValues()
        SetMarriageDefaultValues()
        SetDeathDefaultValues()
        SetBurialDefaultValues()
        SetBirthDefaultValues()
        SetProbateDefaultValues()
        SetMIDefaultValues()
        'translations
        SetAccentDefaults()

    End Sub
    ''' <summary>
    ''' Writes the options shown on the general tab, starting with SaveASPath. The four folder paths
    ''' are deliberately left empty, so CheckFolderAndFilePaths must run afterwards to replace them
    ''' with real folders. "Version" takes the running application's ProductVersion, while "Version
    ''' Registry" starts at "0.0.0".
    ''' </summary>
    Public Sub SetGeneralOptionsDefaultValues()

        'options on general tab
        SaveASPath()
        SetBooleanValue("Use XML Settings", True, "00", True, False)
        SetStringValue("Logfile Folder", "", "00", True, False)
        SetStringValue("Settings Folder", "", "00", True, False)
        SetStringValue("Backup Folder", "", "00", True, False)
        SetStringValue("Backup Settings Folder", "", "00", True, False)
        SetIntegerValue("ToolbarSize", 0, "00", True, False)
        SetIntegerValue("Backup Count", 10, "00", True, True)
        SetBooleanValue("Show Startup", True, "00", True, True)
        SetStringValue("Version", Application.ProductVersion, "00", True, True)
        SetStringValue("Version Registry", "0.0.0", "00", True, False)
        SetStringValue("CustomDocumentsFolder", "", "00", True, False)
        SetBooleanValue("ID Only", False, "00", True, True)
        SetBooleanValue("Date and ID", True, "00", True, True)
        SetBooleanValue("Custom ID", False, "00", True, True)
        SetBooleanValue("BirthEventsMultiple", False, "00", True, True)
        SetBooleanValue("WarnIfNoSourceText", True, "00", True, True)
        SetBooleanValue("WarnIfNoImages", True, "00", True, True)
        SetBooleanValue("WarnIfNoRefID", True, "00", True, True)
        SetBooleanValue("SmartDateEstimate", True, "00", True, True)
        SetIntegerValue("WholePersonCitations", 0, "00", True, True)
        SetIntegerValue("NameCitations", 1, "00", True, True)

        ' Derives the day/month order from the current culture's short date pattern. For
        ' "dd/MM/yyyy", IndexOf("d") is 0 and IndexOf("M") is 3, so 0 > 3 is False and
        ' ShortDateDDMM becomes True. For "M/d/yyyy" the indices are 2 and 0, so the flag becomes
        ' False.
        Try
            'check date format
            Dim CultureObject As DateTimeFormatInfo
            CultureObject = DateTimeFormatInfo.CurrentInfo
            ' If the pattern has no "d", IndexOf returns -1, which is never greater than the "M"
            ' index. Day-first is then chosen, which is the same result the Catch block gives when
            ' reading the culture fails.
            If CultureObject.ShortDatePattern.IndexOf("d") > CultureObject.ShortDatePattern.IndexOf("M") Then
                SetBooleanValue("ShortDateDDMM", False, "00", True, True)
            Else
                SetBooleanValue("ShortDateDDMM", True, "00", True, True)
            End If
        Catch ex As Exception
            SetBooleanValue("ShortDateDDMM", True, "00", True, True)
        End Try
        SetBooleanValue("RepositorySupport", True, "00", True, True)
        SetBooleanValue("AddressMultiline", False, "00", True, True)
        SetBooleanValue("AssociatedIndividualNoteNewLines", True, "00", True, True)
        SetBooleanValue("SameSexRelationships", False, "00", True, True)
        SetBooleanValue("DeathEventsMultiple", False, "00", True, True)
        SetBooleanValue("OccupationNone", False, "00", True, True)
        SetBooleanValue("ProjectBasedSettings", True, "00", True, True)
        SetBooleanValue("BirthPlaceParentSupport", False, "00", True, True)
        SetBooleanValue("WitnessCheckFH6", True, "00", True, True)
        SetBooleanValue("WitnessConvertFH6", True, "00", True, True)
        SetBooleanValue("AlwaysShowToolBarLabels", False, "00", True, True)
        ' The "s" format gives a sortable, ISO-style UTC timestamp with no offset, so the stored
        ' update-check time starts at the moment the defaults are written.
        SetStringValue("UpdateCheckDateTime", DateTime.UtcNow.ToString("s"), "00", True, False)
        ' The address UpdateCheck loads update.xml from; kept in the registry of this computer only.
        SetStringValue("UpdateCheckAddress", "https://updates.example/version/update.xml", "00", True, False)
        SetBooleanValue("NoFlagSupportWarning", False, "00", True, True)
        SetBooleanValue("TemplatedSources", False, "00", True, True)
        SetBooleanValue("TemplatedSourcesDuplicateRepository", False, "00", True, True)
        SetIntegerValue("TemplatedSourcesWarn", 1, "00", True, True)
        SetIntegerValue("TemplatedSourcesTitleOption", 2, "00", True, True)
        SetBooleanValue("TemplatedSourcesAllowShortTitle", False, "00", True, True)
        SetBooleanValue("DebugMode", False, "00", True, True)
        SetIntegerValue("TreeLocation", 0, "00", True, True)
        SetBooleanValue("RepositoryBookmark", False, "00", True, True)
        SetBooleanValue("RepositoryRetainAcrossSources", False, "00", True, True)
        SetIntegerValue("CloseOnExit", 0, "00", True, True)
        SetBooleanValue("RepositoryContainsChecked", False, "00", True, True)
        SetBooleanValue("TreeViewShowStepChildren", True, "00", True, True)
        SetBooleanValue("PlacePickerPlaceContains", False, "00", True, True)
        SetBooleanValue("PlacePickerAddressContains", False, "00", True, True)
        SetBooleanValue("BetaWillProbateSourceSupport", False, "00", True, True)

    End Sub
    ''' <summary>
    ''' Stores a blank default size and position for each listed form. Only frmMain and
    ''' frmSourceConvert pass True as the second argument; all other forms pass False. A form
    ''' missing from this list gets no default entry from this method.
    ''' </summary>
    Public Sub SetGeneralFormSizePositions()
        'form sizes and positions
        Dim FormName As String
        FormName = "frmMain"
        SaveDefaultBlankFormSize(FormName, True)
        FormName = "frmImageViewer"
        SaveDefaultBlankFormSize(FormName, False)
        FormName = "frmCensusCreator"
        SaveDefaultBlankFormSize(FormName, False)
        FormName = "frmCountries"
        SaveDefaultBlankFormSize(FormName, False)
        FormName = "frmLogFileViewer"
        SaveDefaultBlankFormSize(FormName, False)
        FormName = "frmOptions"
        SaveDefaultBlankFormSize(FormName, False)
        FormName = "frmAutoTextTemplate"
        SaveDefaultBlankFormSize(FormName, False)
        FormName = "frmSourceTemplateEditor"
        SaveDefaultBlankFormSize(FormName, False)
        FormName = "frmNoteText"
        SaveDefaultBlankFormSize(FormName, False)
        FormName = "frmSourceTemplate"
        SaveDefaultBlankFormSize(FormName, False)
        FormName = "frmSourceConvert"
        SaveDefaultBlankFormSize(FormName, True)
        FormName = "frmErrorViewer"
        SaveDefaultBlankFormSize(FormName, False)

    End Sub
    ''' <summary>
    ''' Colours are stored as ARGB integers from ToArgb, so readers must convert them back with
    ''' Color.FromArgb. With full alpha the top bit is set, which makes the numbers negative:
    ''' Color.Black gives -16777216. The four nesting colours are separate keys from Nest1 to Nest4,
    ''' and the nesting flag below turns them on by default.
    ''' </summary>
    Public Sub SetGeneralAutoTextFormatDefaultValues()
        SetIntegerValue("ColourAutoTextText", Color.Black.ToArgb, "00", True, True)
        SetIntegerValue("ColourAutoTextKeyword", Color.Purple.ToArgb, "00", True, True)
        SetIntegerValue("ColourAutoTextFunction", Color.Red.ToArgb, "00", True, True)
        SetIntegerValue("ColourAutoTextAnnotation", Color.DarkBlue.ToArgb, "00", True, True)
        SetIntegerValue("ColourAutoTextFunctionNest1", Color.Green.ToArgb, "00", True, True)
        SetIntegerValue("ColourAutoTextFunctionNest2", Color.DarkOrange.ToArgb, "00", True, True)
        SetIntegerValue("ColourAutoTextFunctionNest3", Color.Blue.ToArgb, "00", True, True)
        SetIntegerValue("ColourAutoTextFunctionNest4", Color.DarkGoldenrod.ToArgb, "00", True, True)
        SetBooleanValue("ColourAutoTextFunctionNesting", True, "00", True, True)
        SetStringValue("FontAutoTextEditor", "Consolas", "00", True, True)
        ' The integer 11 is passed where a string is expected and is implicitly converted, so the
        ' stored value is the text "11".
        SetStringValue("FontSizeAutoTextEditor", 11, "00", True, True)
        SetBooleanValue("AnnotationItalic", True, "00", True, True) 'default to italic
    End Sub
    ''' <summary>
    ''' Writes the rich-text and source-text defaults. The keys are split between the "00" and "01"
    ''' groups, so a key's group must be matched exactly when it is read back. The transcriber name
    ''' defaults to the current Windows account name.
    ''' </summary>
    Public Sub SetGeneralSourceTextSettings()
        'general source text options
        Dim strTranscriber As String
        SetBooleanValue("UseRTFSourceText", True, "00", True, True)
        SetBooleanValue("UseRTFByDefault", True, "00", True, True)
        SetBooleanValue("RTFTemplatesOnly", False, "00", True, True)
        SetBooleanValue("RTFUseFHFont", True, "00", True, True)
        SetStringValue("RTFDefaultFont", "Tahoma", "00", True, True)
        SetStringValue("RTFDefaultFontSize", "10", "00", True, True)
        ' Starts empty so that any failure to read the Windows identity leaves "Transcriber"
        ' stored as an empty string rather than stopping the defaults.
        strTranscriber = ""
        Try
            strTranscriber = Security.Principal.WindowsIdentity.GetCurrent.Name
            Dim position As Integer = strTranscriber.IndexOf("\")
            If position > -1 Then strTranscriber = strTranscriber.Substring(position + 1)
        Catch ex As Exception

        End Try
        ' The keys from here to "ColumnSizeMode", and the two census where-born keys, use group
        ' "01", the same group the census setter writes to, instead of "00".
        SetBooleanValue("RTFFullTitle", False, "01", True, True)
        SetIntegerValue("RTFFontSize", 0, "01", True, True)
        SetIntegerValue("RTFFontSizeHeading", 0, "01", True, True)
        SetBooleanValue("RTFFontBoldHeading", False, "01", True, True)
        SetStringValue("RTFFontColourHeading", "00007F", "01", True, True)
        SetStringValue("RTFFontColour", "", "01", True, True)
        SetStringValue("ColumnSeparator", ",", "01", True, True)
        SetBooleanValue("AutoTextBlankLine", False, "01", True, True)
        SetBooleanValue("AutoTextQuotes", False, "01", True, True)
        SetBooleanValue("WarnIfNoFit", False, "01", True, True)
        SetStringValue("GridAdjustmentPercent", "10", "01", True, False)
        SetIntegerValue("ColumnSizeMode", 0, "01", True, True)
        SetStringValue("Transcriber", strTranscriber, "00", True, True)
        SetBooleanValue("AutoTextPlaceTidy", True, "00", True, True)
        SetBooleanValue("CensusWhereBornShorten", False, "01", True, True)
        SetBooleanValue("CensusWhereBornReverse", False, "01", True, True)
        ' The title and heading styles use the same dark blue hex colour string as
        ' "RTFFontColourHeading". An empty font name or colour string is the value used for "no
        ' override".
        SetStringValue("RTFTitleColour", "00007F", "00", True, True) 'same defaults as header section
        SetBooleanValue("RTFTitleBold", True, "00", True, True)
        SetBooleanValue("RTFTitleUnderline", False, "00", True, True)
        SetBooleanValue("RTFTitleItalics", False, "00", True, True)
        SetStringValue("RTFTitleFont", "", "00", True, True)
        SetIntegerValue("RTFTitleFontSize", 1, "00", True, True)
        SetStringValue("RTFHeadColour", "00007F", "00", True, True) 'same defaults as header section
        SetBooleanValue("RTFHeadBold", False, "00", True, True)
        SetBooleanValue("RTFHeadUnderline", False, "00", True, True)
        SetBooleanValue("RTFHeadItalics", False, "00", True, True)
        SetStringValue("RTFHeadFont", "", "00", True, True)
        SetIntegerValue("RTFHeadFontSize", 0, "00", True, True)
        ' normal must be default colour
        SetStringValue("RTFNormalColour", "", "00", True, True)
        SetBooleanValue("RTFNormalBold", False, "00", True, True)
        SetBooleanValue("RTFNormalUnderline", False, "00", True, True)
        SetBooleanValue("RTFNormalItalics", False, "00", True, True)
        SetStringValue("RTFNormalFont", "", "00", True, True)
        SetIntegerValue("RTFNormalFontSize", 0, "00", True, True)
        'grid widths
        SetStringValue("Width1", "600", "00", True, True)
        SetStringValue("Width2", "850", "00", True, True)
        SetStringValue("Width3", "1100", "00", True, True)
        SetStringValue("Width4", "1350", "00", True, True)
        SetStringValue("Width5", "1600", "00", True, True)
        SetStringValue("Width6", "1850", "00", True, True)
        SetStringValue("Width7", "2100", "00", True, True)
        SetStringValue("Width8", "2300", "00", True, True)
        SetStringValue("Width9", "2500", "00", True, True)
        SetStringValue("Width10", "2700", "00", True, True)
        SetBooleanValue("RTFLinkIndividuals", True, "00", True, True)
        SetIntegerValue("AutoTextTemplateView", 0, "00", True, True)
        SetIntegerValue("AutoTextVisibility", 2, "00", True, True)
        SetBooleanValue("AutoTextDefaultOnly", False, "00", True, True)
        SetBooleanValue("RTFAutoConvertURLs", True, "00", True, True)
        SetBooleanValue("TidySpaces", True, "00", True, True)

    End Sub
    ''' <summary>
    ''' Clears four recent-file and four recent-project slots. Every slot is written with the last
    ''' flag False, like the other path values in this file.
    ''' </summary>
    Public Sub SetGeneralRecentFileProjectDefaultValues()
        'Recent Files to open
        SetStringValue("Recent1", "", "00", True, False)
        SetStringValue("Recent2", "", "00", True, False)
        SetStringValue("Recent3", "", "00", True, False)
        SetStringValue("Recent4", "", "00", True, False)
        'recent projects
        SetStringValue("RecentProject1", "", "00", True, False)
        SetStringValue("RecentProject2", "", "00", True, False)
        SetStringValue("RecentProject3", "", "00", True, False)
        SetStringValue("RecentProject4", "", "00", True, False)

    End Sub
    ''' <summary>
    ''' Private, and reached only through SetGeneralDefaultValues. It clears "Default File", the
    ''' same key CheckFolderAndFilePaths tests, so after the defaults are written no default file is
    ''' loaded. "CurrentEntryType" starts as "01", the same string the census setter uses as its
    ''' group argument.
    ''' </summary>
    Private Sub SetGeneralMiscDefaultValues()
        'miscellaneous
        SetStringValue("CurrentEntryType", "01", "00", True, True)
        SetStringValue("DefaultCountry", "UK", "00", True, True)
        SetStringValue("DefaultCensusRecordType", "Census", "00", True, True)
        SetStringValue("GEDCOMFolderPath", "", "00", True, False)
        SetStringValue("ImagePath", "", "00", True, False)
        SetBooleanValue("ImageRename", False, "00", True, True)
        SetIntegerValue("ImageTitleOption", 3, "00", True, True)
        SetIntegerValue("ImageTitleOptionPaste", 3, "00", True, True)
        SetIntegerValue("ImageRenamePaste", 1, "00", True, True)
        SetBooleanValue("ImageViewerAlwaysOnTop", False, "00", True, True)
        SetIntegerValue("ImageCopyToDestination", 1, "00", True, True)
        SetStringValue("CopyToImagePath", "", "00", True, False)
        SetStringValue("ImageKeywords", "Picture", "00", True, True)
        SetStringValue("Default File", "", "00", True, False)
        SetBooleanValue("EditSourceNoImages", True, "00", True, True)
        SetBooleanValue("NewIndividualsDeleteAdvancedView", False, "00", True, True)
        SetBooleanValue("ReplaceExistingFact", False, "00", True, True)
        SetStringValue("FontName", "Tahoma", "00", True, True)
        SetStringValue("FontSize", "8", "00", True, False)
        SetIntegerValue("FontStyle", 0, "00", True, True)
        SetBooleanValue("AddressControlChurchOnly", True, "00", True, True)
        SetStringValue("AutoTextTemplateImportPath", "", "00", True, True)
    End Sub
    ''' <summary>
    ''' Runs the form sizes, miscellaneous values, recent lists and general options in that order.
    ''' Because the general options come last, they win if any of them writes a key and group that
    ''' an earlier step also wrote.
    ''' </summary>
    Public Sub SetGeneralDefaultValues()
        SetGeneralFormSizePositions()
        'miscellaneous
        SetGeneralMiscDefaultValues()
        'recent files and projects
        SetGeneralRecentFileProjectDefaultValues()
        'general options
        SetGeneralOptionsDefaultValues()

    End Sub
    ''' <summary>
    ''' Writes the census defaults under group "01", separate from the "00" values of the same
    ''' names. For example, "ImageKeywords" is "-" here but "Picture" under "00". The image title
    ''' and rename options are set to -1 here, while the "00" values are 3, 3 and 1.
    ''' </summary>
    Public Sub SetCensusDefaultValues()
        'census defaults

        SetStringValue("ImagePath", "", "01", True, False)
        SetBooleanValue("ImageRenameSet", False, "01", True, True)
        SetBooleanValue("ImageRename", False, "01", True, True)
        SetIntegerValue("ImageTitleOption", -1, "01", True, True)
        SetIntegerValue("ImageTitleOptionPaste", -1, "01", True, True)
        SetIntegerValue("ImageRenamePaste", -1, "01", True, True)
        SetStringValue("CopyToImagePath", "", "01", True, False)
        SetStringValue("TemplateExportPath", "", "01", True, False)
        SetStringValue("TemplateImportPath", "", "01", True, False)
        SetStringValue("SourceConvertAutoTemplate", "", "01", True, True)
        SetIntegerValue("AssociatedIndividualDefault", 0, "01", True, True)
        ' The title method and the image option are stored as the integer values of their enum
        ' members, so reordering those enums would change what stored settings mean.
        SetIntegerValue("Method", ESourceTitleMethod.eMethodTemplate, "01", True, True)
        SetBooleanValue("OccupationRecordAge", False, "01", True, True)
        SetBooleanValue("OccupationRecordPlace", True, "01", True, True)
        SetBooleanValue("ResidenceNotCensus", False, "01", True, True)
        SetBooleanValue("ResidenceAndCensus", False, "01", True, True)
        SetBooleanValue("SuggestAge", True, "01", True, True)
        SetBooleanValue("SuggestBirthPlace", True, "01", True, True)
        SetBooleanValue("SuggestMarriageCondition", True, "01", True, True)
        SetBooleanValue("SuggestOccupation", True, "01", True, True)
        SetBooleanValue("SuggestRelationship", True, "01", True, True)
        SetBooleanValue("1841Rounding", True, "01", True, True)
        SetBooleanValue("AutoReference", True, "01", True, True)
        SetStringValue("CertaintyAssessment", "", "01", True, True)
        ' The filter is a single string of "name:value" pairs separated by semicolons, here
        ' matching "Census" in both text and type.
        SetStringValue("SourceFilter", "TEXT:Census;TYPE:Census", "01", True, True)
        SetBooleanValue("BirthEvents", True, "01", True, True)
        SetBooleanValue("BirthEventsAlwaysOffer", True, "01", True, True)
        SetBooleanValue("BirthExistingCitation", False, "01", True, True)
        SetStringValue("SourceType", "{SOURCETYPE}", "01", True, True)
        ' The title and image templates are built from brace-delimited tokens such as {SOURCETYPE}
        ' and {YEAR}. The Method1 and Method2 templates differ: Method1 includes place, reference
        ' and key person, while Method2 uses only source type, country and year.
        SetStringValue("ImageTemplate", "{SOURCETYPE} {COUNTRY} {YEAR} {REF} ({IMAGEINFO})", "01", True, True) ' reverse census default image naming
        SetIntegerValue("DescriptionRecordingLocation", 1, "01", True, True)
        SetIntegerValue("NationalityRecordingLocation", 1, "01", True, True)
        SetIntegerValue("ReligionRecordingLocation", ESourceReligionLocation.eAsSelected, "01", True, True)
        SetIntegerValue("CitationEntryDate", 0, "01", True, True)
        SetBooleanValue("ScholarIsOccupation", True, "01", True, True)
        SetBooleanValue("GenericNoteTitles", True, "01", True, True)
        SetBooleanValue("GenericNoteNewLine", True, "01", True, True)
        SetBooleanValue("GenericNotesPrivate", False, "01", True, True)
        SetStringValue("Method1TitleTemplate", "{SOURCETYPE} {YEAR} {PLACE} {REF} ({KEYPERSON})", "01", True, True)
        SetBooleanValue("Method1ReferenceInPublicationInformation", True, "01", True, True)
        SetBooleanValue("Method1ReferenceInWhereInSource", False, "01", True, True)
        SetBooleanValue("Method1AddSourceData", False, "01", True, True)
        SetIntegerValue("Method2AddImages", ESourceImage.eAddImages, "01", True, True)
        SetBooleanValue("Method2AddImagesJustCensus", True, "01", True, True)
        SetBooleanValue("Method2AddImagesJustMainFact", True, "01", True, True)
        SetBooleanValue("Method2AddImagesIndividuals", True, "01", True, True)
        SetStringValue("Method2TitleTemplate", "{SOURCETYPE} {COUNTRY} {YEAR}", "01", True, True)
        SetBooleanValue("Method2SharedNote", True, "01", True, True)
        SetBooleanValue("WarnIfNoSourceText", True, "01", True, True)     ' default true apply to all Census types
        SetBooleanValue("WarnIfNoImages", True, "01", True, True)         ' default true apply to all Census types
        SetBooleanValue("WarnIfNoRefID", True, "01", True, True)
        SetBooleanValue("WarnIfNoRepository", False, "01", True, True)    ' warning off by default - not used
        ' The Retain keys are read back by their exact names, including the embedded spaces in
        ' "RetainRef ID" and "RetainOther Info".
        SetBooleanValue("RetainSource", True, "01", True, True)
        SetBooleanValue("RetainRepository", True, "01", True, True)
        SetBooleanValue("RetainPlace", True, "01", True, True)
        SetBooleanValue("RetainAddress", True, "01", True, True)
        SetBooleanValue("RetainDate", True, "01", True, True)
        SetBooleanValue("RetainRef ID", True, "01", True, True)
        SetBooleanValue("RetainOther Info", True, "01", True, True)
        SetBooleanValue("DisplayRetainForm", True, "01", True, True)
        SetStringValue("ImageKeywords", "-", "01", True, True)
        SetBooleanValue("IntelligentImagePath", True, "01", True, True)
        SetBooleanValue("AutoTextUseMarriedName", False, "01", True, True)
        SetBooleanValue("ShortTitle", False, "01", True, True)
        ' The short-title templates start out identical to the full title templates for each
        ' method, and "ShortTitle" is off by default.
        SetStringValue("Method1ShortTitleTemplate", "{SOURCETYPE} {YEAR} {PLACE} {REF} ({KEYPERSON})", "01", True, True)
        SetStringValue("Method2ShortTitleTemplate", "{SOURCETYPE} {COUNTRY} {YEAR}", "01", True, True)
        SetStringValue("Assessment", "", "01", True, True)
        SetBooleanValue("Method2TemplateSourcesCitationFieldsOnly", True, "01", True, True)
        SetBooleanValue("ShowIndexField", False, "01", True, True)
        SetStringValue("DefaultType", "Census", "01", True, True)
        SetBooleanValue("TypeRetain", False, "01", True, True)
        SetBooleanValue("ShowTypeList", False, "01", True, True)
        SetStringValue("TypeListName", "", "01", True, True)
        SetBooleanValue("OccupationList", True, "01", True, True)
        SetStringValue("OccupationListName", "Occupation", "01", True, True)
        SetBooleanValue("Method1DisplaySourceNote", True, "01", True, True)


    End Sub
#End Region

End Class
