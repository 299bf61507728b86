' Holds the colour-scheme, census-image-path, install-check and project-options parts of the
' options class, all working on shared state: ColourSchemes, ImagePathList, OtherComputerNames,
' ProjectOptionComputerSettings, ProjectOptionOtherComputers and ComputerName. On project open,
' ResolveOptionsFollowingOpen resets that state from the registry and then overlays values from
' the project XML file. On close, ResolveOptionsFollowingClose writes image-path options to the
' registry, rewrites the XML and reloads the registry values. Every XML save first re-reads the
' existing file to gather entries tagged with other computers and their names. Other computers'
' entries, and the names passed to DeleteComputerProjectReference, are filtered out during that
' read.
Partial Public Class clsOptions

    ''' <summary>
    ''' Appends every built-in scheme in a fixed order and then picks the default by position, so
    ''' inserting, removing or reordering entries here changes which scheme becomes current.
    ''' </summary>
    Private Sub SetColourSchemeDefaults()
        'Title, Form, Panel, SubPanel, Text, Textlist, Textlisttext, link, textlistpaletext, Cell Back, cell text, Cell Highlight, disabled, tree male, tree Female, button text, button back, Button Style, Flat Style, Combo border, combo border on highlight
        ColourSchemes.Add(New clsColourScheme("Dark", -14803426, -13816528, -13421769, -1, -12698046, -1, -1644826, -4210753,
                                                      -12698046, -1, -11179217, -8355712, -14774017, -46004, -1, -986896,
                                                      1, True, True, False))
        ColourSchemes.Add(New clsColourScheme("Dark Brown", -12438234, -10860492, -9217214, -1, -9020349, -1, -1, -11184811,
                                                      -9217214, -1, -256, -5995936, -4605441, -43177, -16777216, -3690084,
                                                      2, True, True, False))
        ColourSchemes.Add(New clsColourScheme("Dark Grey", -12632257, -11119018, -10592674, -1, -9934744, -1, -5844225, -2763307,
                                                      -9605779, -1, -256, -4671304, -2960641, -32126, -1, -9013642,
                                                      2, True, True, False))
        ColourSchemes.Add(New clsColourScheme("Dark Red", -14085100, -12509409, -11196376, -1, -9095369, -1, -5844225, -2763307,
                                                      -11196376, -1, -256, -4671304, -2960641, -32126, -1, -7060155,
                                                      2, True, True, False))

        ColourSchemes.Add(New clsColourScheme("Light", -460552, -986896, -1118482, -16777216, -1, -16777216, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -2,
                                                      1, False, True, True))
        ColourSchemes.Add(New clsColourScheme("Light Brown", -4347761, -3556440, -2765118, -16777216, -1, -16777216, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -13029084, -1580324,
                                                      2, False, True, True))
        ColourSchemes.Add(New clsColourScheme("Light Grey", -5855578, -4671304, -2829100, -16777216, -1, -16777216, -16760704, -11184811,
                                                      -1, -16777216, -256, -10921639, -16776961, -65536, -15658735, -3223858,
                                                      2, False, True, True))
        ColourSchemes.Add(New clsColourScheme("Light Olive", -4600132, -2760233, -1905693, -16777216, -1, -16777216, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16184054, -985872,
                                                      2, False, True, True))
        ColourSchemes.Add(New clsColourScheme("Light Sandy", -1250855, -921630, -460815, -16777216, -1, -16777216, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -1514546,
                                                      2, False, True, True))
        ColourSchemes.Add(New clsColourScheme("Grey (Classic)", -5723742, -4210502, -2368296, -16777216, -1, -16777216, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -2,
                                                      0, False, True, True))
        ColourSchemes.Add(New clsColourScheme("Grey Dark (Classic)", -5723742, -4210502, -2368296, -16777216, -7368312, -1, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -2,
                                                      0, True, True, True))

        ColourSchemes.Add(New clsColourScheme("Brown (Classic)", -4347761, -3556440, -2765118, -16777216, -1, -16777216, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -2,
                                                      0, False, True, True))
        ColourSchemes.Add(New clsColourScheme("Brown Dark (Classic)", -4347761, -3556440, -2765118, -16777216, -7244203, -1, -16777216, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -2,
                                                      0, True, True, True))
        ColourSchemes.Add(New clsColourScheme("Olive (Classic)", -4600132, -2760233, -1905693, -16777216, -1, -16777216, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -2,
                                                      0, False, True, True))
        ColourSchemes.Add(New clsColourScheme("Olive Dark (Classic)", -4600132, -2760233, -1905693, -16777216, -12550016, -1, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -2,
                                                      0, True, True, True))

        ColourSchemes.Add(New clsColourScheme("Blue (Classic)", -3616036, -1578261, -920838, -16777216, -1, -16777216, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -2,
                                                      0, False, True, True))
        ColourSchemes.Add(New clsColourScheme("Blue Dark (Classic)", -3616036, -1578261, -920838, -16777216, -8349778, -1, -16776961, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -2,
                                                      0, True, True, True))
        ColourSchemes.Add(New clsColourScheme("Blue Full (Classic)", -15852191, -15587970, -14993734, -1, -13216542, -1, -256, -11184811,
                                                      -1, -16777216, -256, -8355712, -16776961, -65536, -16777216, -2,
                                                      0, True, True, True))

        ' The zero-based index 7 lands on "Light Olive": Dark 0, Dark Brown 1, Dark Grey 2, Dark
        ' Red 3, Light 4, Light Brown 5, Light Grey 6, Light Olive 7. This options object is then
        ' passed to the chosen scheme's SaveToSettings.
        ColourSchemeCurrent = ColourSchemes(7)
        ColourSchemeCurrent.SaveToSettings(Me)

    End Sub

    ''' <summary>
    ''' Reuses the built-in instance whose Title equals the stored "ColourThemeName". If the name is
    ''' "Custom" or matches none, it builds a scheme from the individually stored colour keys
    ''' instead. ColourSchemes must already hold the built-ins, or every saved name falls through to
    ''' the custom path.
    ''' </summary>
    Private Sub LoadCurrentColourScheme()
        Dim colourschemename As String = GetStringValue("ColourThemeName", "00")
        If colourschemename <> "Custom" Then
            For Each nextscheme In ColourSchemes
                If nextscheme.Title = colourschemename Then
                    ColourSchemeCurrent = nextscheme
                    Exit Sub
                End If
            Next nextscheme
        End If
        ' Arguments are positional and follow the same order as the built-in constructor calls:
        ' form, panel, sub panel and so on, ending with button style and the three boolean flags.
        ' Swapping two keys would silently mis-assign colours. The integer settings are widened
        ' with CLng to match the colour parameters.
        Dim colourscheme As clsColourScheme = New clsColourScheme("Custom", CLng(GetIntegerValue("ColourForm", "00")), CLng(GetIntegerValue("ColourPanel", "00")),
                                                                  CLng(GetIntegerValue("ColourSubPanel", "00")), CLng(GetIntegerValue("ColourText", "00")), CLng(GetIntegerValue("ColourTextList", "00")),
                                                                  CLng(GetIntegerValue("ColourTextListText", "00")), CLng(GetIntegerValue("ColourLink", "00")), CLng(GetIntegerValue("ColourTextListPaleText", "00")),
                                                                  CLng(GetIntegerValue("ColourDataGridCellBackground", "00")), CLng(GetIntegerValue("ColourDataGridCellText", "00")),
                                                                  CLng(GetIntegerValue("ColourDataGridRowHighlight", "00")), CLng(GetIntegerValue("ColourDisabled", "00")),
                                                                  CLng(GetIntegerValue("ColourTextTreeMale", "00")), CLng(GetIntegerValue("ColourTextTreeFemale", "00")),
                                                                  CLng(GetIntegerValue("ColourButtonText", "00")), CLng(GetIntegerValue("ColourButtonBackground", "00")),
                                                                  GetIntegerValue("ButtonStyle", "00"), GetBooleanValue("FlatStyle", "00"), GetBooleanValue("ComboBorder", "00"),
                                                                  GetBooleanValue("ComboBorderHighlight", "00"))
        ' The custom scheme is appended to ColourSchemes so it can be listed with the built-ins,
        ' and it becomes the current scheme.
        ColourSchemes.Add(colourscheme)
        ColourSchemeCurrent = colourscheme
    End Sub

    ''' <summary>
    ''' Pushes the single "Custom ID" option to the seven name/ID controls on the main form,
    ''' including the informant's nested control, so that all of them agree. Call it again after
    ''' that option changes.
    ''' </summary>
    Public Sub UpdateCustomIDDisplay()
        frmMain.ConIndividualNameID.CustomID = Opt.GetBooleanValue("Custom ID", "00")
        frmMain.ConFatherNameID.CustomID = Opt.GetBooleanValue("Custom ID", "00")
        frmMain.ConMotherNameID.CustomID = Opt.GetBooleanValue("Custom ID", "00")
        frmMain.ConSpouseNameID.CustomID = Opt.GetBooleanValue("Custom ID", "00")
        frmMain.ConSpouseFatherNameID.CustomID = Opt.GetBooleanValue("Custom ID", "00")
        frmMain.ConSpouseMotherNameID.CustomID = Opt.GetBooleanValue("Custom ID", "00")
        frmMain.ConInformant.conInformantName.CustomID = Opt.GetBooleanValue("Custom ID", "00")
    End Sub

    ''' <summary>
    ''' Only does anything when running as a packaged app, and then sets IsWindowsStoreApp first. If
    ''' a registry-installed copy is found and IsLaterVersion accepts the running version against
    ''' the installed one, the user may run that copy's uninstaller. The loop repeats only after an
    ''' uninstall. It ends when no install is found, the version check fails, or the user cancels.
    ''' </summary>
    Private Sub CheckIfPackagedApp()

        Dim repeatloop As Boolean = True
        Do Until Not repeatloop
            repeatloop = False
            Dim helpers As New DesktopBridge.Helpers
            If helpers.IsRunningAsUwp Then
                IsWindowsStoreApp = True
                Dim installinfo As ASInstallInfo = ASNonAppInstalled()
                If installinfo IsNot Nothing Then
                    If IsLaterVersion(GetApplicationProductVersion(), installinfo.Version) Then
                        Dim response = ASMessageBox("This is the Microsoft Store version of Ancestral Sources and there is a an earlier (v" & installinfo.Version & ") " &
                                  "non-store version of AS installed on your computer." & vbNewLine & vbNewLine &
                                  "It is highly recommended that you uninstall this earlier version of AS to avoid potential issues with incomptatible settings." &
                                  "If you click OK below, the uninstaller for the older version of Ancestral Sources will be run. Note that uninstalling the previous version of AS will NOT delete your settings file.",
                                  "Incompatible earlier version detected", MessageBoxButtons.OKCancel, MessageBoxIcon.Stop)
                        ' Cancel leaves straight away; the other installation stays in place,
                        ' while IsWindowsStoreApp is already True.
                        If response = DialogResult.Cancel Then
                            Exit Sub
                        Else
                            ' The uninstall path comes from ASNonAppInstalled with its quotes
                            ' stripped, and it is started with no arguments. WaitForExit blocks
                            ' until the uninstaller ends, so the next pass reads the registry
                            ' after the removal.
                            Dim uninstall As New Process
                            uninstall.StartInfo.FileName = installinfo.UninstallString
                            uninstall.StartInfo.Arguments = ""
                            uninstall.Start()
                            uninstall.WaitForExit()
                            'need to recheck because there may be another similar version also present
                            repeatloop = True
                        End If
                    End If
                End If
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Looks under the machine-wide uninstall key, first on the plain path and then under
    ''' WOW6432Node, so that either registry view is covered. Returns a filled record only when
    ''' DisplayVersion, UninstallString and DisplayIcon are all non-empty and both the executable
    ''' and the uninstaller files exist. Otherwise it returns Nothing.
    ''' </summary>
    Private Function ASNonAppInstalled() As ASInstallInfo

        Dim name As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\Ancestral Sources_is1"
        Dim InstallInfo As ASInstallInfo
        'Computer\HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\Ancestral Sources_is1
        For i = 1 To 2

            ' OpenSubKey without a writable flag opens the key read-only, and the Using block
            ' closes it on each pass, including the early Return.
            Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(name)
                If key IsNot Nothing Then
                    Dim version = CStr(key.GetValue("DisplayVersion"))
                    If Not String.IsNullOrEmpty(version) Then
                        InstallInfo = New ASInstallInfo
                        InstallInfo.Version = version
                        Dim uninstallstring As String = CStr(key.GetValue("UninstallString"))
                        If Not String.IsNullOrEmpty(uninstallstring) Then
                            ' Surrounding double quotes are trimmed so File.Exists and
                            ' Process.Start receive a bare path. A string that also carries
                            ' arguments would fail the existence check below and be skipped.
                            InstallInfo.UninstallString = uninstallstring.Trim(Chr(34))
                            Dim executable As String = CStr(key.GetValue("DisplayIcon"))
                            If Not String.IsNullOrEmpty(executable) Then
                                InstallInfo.ExePath = executable
                                ' When either file is missing, the record is abandoned and the
                                ' second registry path is tried, so a partial record is never
                                ' returned.
                                If IO.File.Exists(InstallInfo.ExePath) And IO.File.Exists(InstallInfo.UninstallString) Then
                                    Return InstallInfo
                                End If
                            End If
                        End If
                    End If
                End If
            End Using
            ' The switch happens only after the first pass, so the second iteration reads the
            ' WOW6432Node copy of the same key.
            If i = 1 Then
                name = "SOFTWARE\WOW6432Node\Microsoft\Windows\CurrentVersion\Uninstall\Ancestral Sources_is1"
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Tries the versioned folder name first and then the unversioned one, and for each it reads
    ''' the native key before the Wow6432Node key. The result is True as soon as any "FH Root
    ''' Folder" value exists, even a non-string or a missing folder. "FH Root Value" is set only for
    ''' string values: blank when the folder is empty or absent, otherwise the trimmed path.
    ''' </summary>
    Private Function IsFH4() As Boolean
        Dim value As String = ""
        Dim found As Boolean = False
        Dim foldername As String = "Family Historian 8"
        Dim obj As Object = Nothing
        For i = 1 To 2
            obj = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Calico Pie\" & foldername & "\2.0\Preferences", "FH Root Folder", Nothing)
            If obj Is Nothing Then
                obj = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Calico Pie\" & foldername & "\2.0\Preferences", "FH Root Folder", Nothing)
            End If
            If obj IsNot Nothing Then
                found = True
                If TypeOf obj Is String Then
                    value = CStr(obj).Trim
                    If value = "" OrElse Not My.Computer.FileSystem.DirectoryExists(value) Then
                        SetStringValue("FH Root Value", "", , False, False)

                    Else
                        SetStringValue("FH Root Value", value, , False, False)
                    End If

                End If
                Exit For
            Else
                ' The first miss switches to the unversioned folder name. If both passes miss,
                ' found stays False and "FH Root Value" is left unchanged.
                foldername = "Family Historian"
            End If
        Next
        Return found

    End Function

    Private Sub SaveASPath()
        ' Records the running executable's full path under "App Path".
        SetStringValue("App Path", Application.ExecutablePath, , , False)
    End Sub

    ''' <summary>
    ''' Persists the incremented count before any dialog is shown. The dialog appears at 10, 25 and
    ''' 75 saves and at every multiple of 50. For example, going from 74 to 75 saves shows it, 99 to
    ''' 100 shows it, and 75 to 76 does not.
    ''' </summary>
    Public Sub IncrementSaveCount()
        Dim totalsaves As Integer = GetIntegerValue("SaveCount", "00")
        totalsaves += 1
        SetIntegerValue("SaveCount", totalsaves, "00")
        'Donate dialog
        If totalsaves = 10 Or totalsaves = 25 Or totalsaves = 75 Or totalsaves Mod 50 = 0 Then

            frmDonate.ShowDialog(totalsaves)
            ' Disposing the default form instance means the next access to frmDonate creates a
            ' fresh form.
            frmDonate.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ImagePathList from the current user's "Census Image Paths" key, keeping only string
    ''' values. A missing key leaves the list empty. Entries are added with ThisComputer False. In a
    ''' project, "CopyTo" names outside the project media folder are still filtered by
    ''' AddCensusImagePathToList.
    ''' </summary>
    Private Sub ClearCensusImagePathListAfterLoad()
        ImagePathList.Clear()
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Ancestral Sources\Census Image Paths")
        Dim imageNames() As String
        If key IsNot Nothing Then
            imageNames = key.GetValueNames()
            For Each item As String In imageNames
                Dim value = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Ancestral Sources\Census Image Paths", item, Nothing)
                If value IsNot Nothing AndAlso TypeOf value Is String Then
                    'pseudo loading from project options should pass through original values
                    AddCensusImagePathToList(item, value.ToString, False, False)
                End If

            Next
            key.Close()
        End If
    End Sub

    ''' <summary>
    ''' Inserts or replaces by name, so the list never holds two entries with the same name, and the
    ''' last call for a name wins, including its ThisComputer flag. In a project, names ending in
    ''' "CopyTo" are dropped unless FileIsInProjectMedia accepts the value. That check runs only
    ''' when the first two conditions hold.
    ''' </summary>
    Public Sub AddCensusImagePathToList(Name As String, Value As String, Optional ProcessComputerName As Boolean = False, Optional SameComputer As Boolean = False)

        If (Name.EndsWith("CopyTo") And CurrentIsProject) AndAlso Not FileIsInProjectMedia(Value) Then
            Exit Sub
        End If
        ' A structure is a value type, so the whole entry is built first and then stored or
        ' swapped in as a unit at the found index.
        Dim newitem As strucCensusImagePath

        newitem.Name = Name
        newitem.Value = Value
        newitem.ThisComputer = SameComputer
        Dim currentpos As Integer = FindCensusImagePathNamePos(Name)
        If currentpos = -1 Then
            ImagePathList.Add(newitem)
        Else
            ImagePathList.Item(currentpos) = newitem
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string for an unknown name, so callers cannot tell a missing entry from one
    ''' whose value is empty.
    ''' </summary>
    Public Function GetCensusImagePathFromList(Name As String) As String

        Dim currentpos = FindCensusImagePathNamePos(Name)
        If currentpos = -1 Then
            Return ""
        Else
            Return ImagePathList.Item(currentpos).Value
        End If
    End Function

    ''' <summary>
    ''' Linear scan that returns the zero-based index of the first entry with the given name, or -1
    ''' when none matches.
    ''' </summary>
    Private Function FindCensusImagePathNamePos(Name As String) As Integer
        Dim i As Integer = -1
        For Each item As strucCensusImagePath In ImagePathList
            i += 1
            If item.Name = Name Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Adds the name unless it is already present ignoring case, so the first-seen casing is the
    ''' one kept.
    ''' </summary>
    Private Sub AddOtherComputerName(Name As String)
        For Each item As String In OtherComputerNames
            If item.ToLower = Name.ToLower Then
                'already exists
                Exit Sub
            End If
        Next
        OtherComputerNames.Add(Name)
    End Sub

    ''' <summary>
    ''' Keys are "section\name". A name already recorded returns True, which makes the caller skip
    ''' the value. A this-computer value is recorded on first sight, while shared values are never
    ''' recorded. Shared "C:\A" followed by this-computer "D:\B" applies both in turn, so D:\B ends
    ''' up set. The reverse order applies and records D:\B, then skips C:\A. Either way the
    ''' this-computer value wins.
    ''' </summary>
    Private Function ProjectOptionComputerSettingFound(Name As String, regroot As String, Samecomputer As Boolean) As Boolean
        Dim checkstring As String = regroot & "\" & Name
        For Each item As String In ProjectOptionComputerSettings
            If item = checkstring Then
                Return True
            End If
        Next
        'allow reading from settings for 'this computer into local settings cache
        If Samecomputer Then
            ProjectOptionComputerSettings.Add(checkstring)
        End If
        Return False

    End Function

    ''' <summary>
    ''' Enumerates a snapshot of the keys, so the loop is unaffected if reloading changes _options.
    ''' The case-insensitive "ImagePath" suffix also covers every "CopyToImagePath" key.
    ''' </summary>
    Private Sub ReLoadProjectOptionsFromRegistry()
        Dim options As New List(Of String)
        For Each option_ In _options.Keys
            options.Add(option_)
        Next
        For Each option_ In options
            If option_.EndsWith("ImagePath", True, Nothing) Or option_.EndsWith("CopyToImagePath", True, Nothing) Then
                LoadIndividualRegistryValue(option_, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enumerates _options.Keys directly, so SaveIndividualRegistryValue must not add or remove
    ''' options while this runs.
    ''' </summary>
    Private Sub SaveProjectOptionsToRegistry()
        For Each option_ In _options.Keys
            If option_.EndsWith("ImagePath", True, Nothing) Or option_.EndsWith("CopyToImagePath", True, Nothing) Then
                SaveIndividualRegistryValue(option_)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The registry gets this machine's image paths first. For project-based settings, the XML is
    ''' then rewritten, which includes re-reading other computers' entries. After that the registry
    ''' values are reloaded so the in-memory options stop reflecting the project. The
    ''' computer-references menu is disabled in both cases.
    ''' </summary>
    Public Sub ResolveOptionsFollowingClose()
        'value and media path are not shared amongst computers
        SetComputerName()
        SaveProjectOptionsToRegistry()

        'following should only apply to a project where settings are stored in the project options file (i.e. ProjectBasedSettings = True)
        If CurrentIsProject And Opt.GetBooleanValue("ProjectBasedSettings", "00") Then

            SaveOrLoadProjectOptionsXML(True)
            ReLoadProjectOptionsFromRegistry()
            OtherComputerNames.Clear()
        End If
        frmMain.menProjectComputerReferences.Enabled = False
    End Sub

    ''' <summary>
    ''' Order matters: the machine name is refreshed and the registry values, image-path list and
    ''' precedence tracking are reset before the project XML is read, so the project's entries
    ''' overlay clean machine values. For project-based settings, "ImageCopyRememberProjectSetting"
    ''' is zeroed first, so a project without that entry does not inherit the previous project's
    ''' value.
    ''' </summary>
    Public Sub ResolveOptionsFollowingOpen()

        SetComputerName()
        OtherComputerNames.Clear()
        ReLoadProjectOptionsFromRegistry()
        ClearCensusImagePathListAfterLoad()
        ProjectOptionComputerSettings.Clear()

        If CurrentIsProject And Opt.GetBooleanValue("ProjectBasedSettings", "00") Then
            ClearGeneralProjectSettings()
            SaveOrLoadProjectOptionsXML(False)
            frmMain.menProjectComputerReferences.Enabled = True
        Else
            frmMain.menProjectComputerReferences.Enabled = False
        End If
    End Sub

    Private Sub ClearGeneralProjectSettings()
        ' Resets to 0; a project's own value arrives later from the "Project Settings" section of
        ' its XML.
        SetIntegerValue("ImageCopyRememberProjectSetting", 0, , False)
    End Sub

    ''' <summary>
    ''' Blanks ImagePath and CopyToImagePath in the nine sections "00" through "08"; the order of
    ''' the calls does not matter. A new section would need its own pair of lines here.
    ''' </summary>
    Private Sub ResetProjectImagePathRegistrySettings()
        SetStringValue("ImagePath", "", "00")
        SetStringValue("CopyToImagePath", "", "00")
        SetStringValue("ImagePath", "", "01")
        SetStringValue("CopyToImagePath", "", "01")
        SetStringValue("ImagePath", "", "02")
        SetStringValue("CopyToImagePath", "", "02")
        SetStringValue("ImagePath", "", "03")
        SetStringValue("CopyToImagePath", "", "03")
        SetStringValue("ImagePath", "", "06")
        SetStringValue("CopyToImagePath", "", "06")
        SetStringValue("ImagePath", "", "05")
        SetStringValue("CopyToImagePath", "", "05")
        SetStringValue("ImagePath", "", "04")
        SetStringValue("CopyToImagePath", "", "04")
        SetStringValue("ImagePath", "", "08")
        SetStringValue("CopyToImagePath", "", "08")
        SetStringValue("ImagePath", "", "07")
        SetStringValue("CopyToImagePath", "", "07")
    End Sub

    ''' <summary>
    ''' The rewrite passes the name to the pre-save read, which leaves that computer's entries out
    ''' of ProjectOptionOtherComputers. The name is then removed from OtherComputerNames by exact,
    ''' case-sensitive match, whereas the XML filter ignores case.
    ''' </summary>
    Public Sub DeleteComputerProjectReference(ComputerToDelete As String)

        SaveOrLoadProjectOptionsXML(True, False, ComputerToDelete)
        OtherComputerNames.Remove(ComputerToDelete)

    End Sub

    Private Sub DeleteCensusImagePaths()
        ' Walks backwards so that RemoveAt does not shift entries that have not been visited yet.
        ' Only entries flagged ThisComputer are removed.
        For i = ImagePathList.Count - 1 To 0 Step -1
            If ImagePathList(i).ThisComputer Then
                ImagePathList.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Drops this machine's census image paths from memory and blanks its image-path options before
    ''' rewriting the file, so those values are not written for this computer.
    ''' </summary>
    Public Sub DeleteCurrentComputerProjectReference()

        DeleteCensusImagePaths()
        ResetProjectImagePathRegistrySettings()
        'file wont exist if the current options are all default
        SaveOrLoadProjectOptionsXML(True)

    End Sub

    Public Sub DeleteAllComputerProjectReference()
        If OtherComputerNames.Count > 0 Then
            ' Walks backwards because each call removes its name from OtherComputerNames. The file
            ' is rewritten once per other computer and once more for this one.
            For i = OtherComputerNames.Count - 1 To 0 Step -1
                DeleteComputerProjectReference(OtherComputerNames(i))
            Next
        End If
        DeleteCurrentComputerProjectReference()

    End Sub

    Private Sub SetComputerName()
        ' ComputerName must be set before any XML load, because attribute matching calls ToLower
        ' on it.
        ComputerName = Environment.MachineName.ToString
    End Sub

    ''' <summary>
    ''' With Save, it makes sure the folder exists, gathers other computers' entries when the folder
    ''' already existed, builds the document from three sections and overwrites the file. Without
    ''' Save, it loads a file that exists and applies or collects its entries according to the
    ''' flags. Outside a project it does nothing.
    ''' </summary>
    Public Sub SaveOrLoadProjectOptionsXML(Save As Boolean, Optional LoadOtherComputerSettings As Boolean = False, Optional DeleteComputerName As String = "", Optional LoadBeforeSave As Boolean = False)
        'only available for internal projects

        If Not CurrentIsProject Then
            Exit Sub
        End If

        ' A missing file on load is not an error; nothing changes, and ProjectOptionOtherComputers
        ' is not cleared.
        If Not Save Then
            If Not FileIO.FileSystem.FileExists(ProjectOptionsFilePath) Then
                Exit Sub
            End If
            If LoadOtherComputerSettings Then
                ProjectOptionOtherComputers.Clear()
            End If
        End If

        Try
            Dim xmlDoc As New Xml.XmlDocument
            If Save Then
                ' When the folder already exists, the pre-save read goes through a second call
                ' with LoadOtherComputerSettings and LoadBeforeSave both True. That call collects
                ' other computers' entries and names without touching the current options.
                If Not FileIO.FileSystem.DirectoryExists(FileIO.FileSystem.GetParentPath(ProjectOptionsFilePath)) Then
                    FileIO.FileSystem.CreateDirectory(FileIO.FileSystem.GetParentPath(ProjectOptionsFilePath))
                Else
                    'first load other computer settings - but need a new instance
                    SaveOrLoadProjectOptionsXML(False, True, DeleteComputerName, True)
                End If
                ' The whole file is rebuilt from the current state under one root element;
                ' xmlDoc.Save then overwrites the file.
                Dim root As Xml.XmlNode = xmlDoc.CreateElement("Ancestral_Sources_Project_Options")
                CreateProjectOptionsXMLSubNode(root, xmlDoc)
                CreateProjectOptionsXMLSubNodeCensusImagePaths(root, xmlDoc)
                CreateProjectOptionsXMLSubNodeGeneralSettings(root, xmlDoc)
                xmlDoc.AppendChild(root)
                xmlDoc.Save(ProjectOptionsFilePath)
            Else
                ' Malformed XML raises an exception here, and the Catch below handles it.
                xmlDoc.Load(ProjectOptionsFilePath)
                Dim root As Xml.XmlNode = xmlDoc.DocumentElement
                ' A wrong root element shows a message and stops before any setting is applied.
                If root.Name <> "Ancestral_Sources_Project_Options" Then
                    ASMessageBox("This is not an Ancestral Sources Project XML file.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Exit Sub
                End If
                ' Starts with an empty section name, so top-level Value nodes take the general
                ' branch until a Key node supplies a section.
                LoadProjectOptionsXMLSubNodes("", root, LoadOtherComputerSettings, DeleteComputerName, LoadBeforeSave)
            End If

        Catch Ex As Exception
            ' Load failures, including the exceptions thrown for malformed nodes, are swallowed
            ' without a message, except the read made before a save, which is passed on so the
            ' file is not rewritten. Settings applied before the failing node stay applied.
            If Save Then
                ASMessageBox("Error: Saving Ancestral Sources project options file. Error: " & Ex.Message & ". File: '" & ProjectOptionsFilePath,
                      "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf LoadBeforeSave Then
                ' The rethrow lands in the outer save call's Catch, because the pre-save read runs
                ' inside that call's Try. The save error message is shown there and the file is
                ' not written.
                Throw
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks the children recursively. Each Key node recurses with its own Name as the section,
    ''' replacing the parent's rather than joining it. Value nodes are applied, collected or skipped
    ''' according to the section and flags. Any unknown node or attribute, or a Value node without a
    ''' Value attribute, throws and stops the walk.
    ''' </summary>
    Private Sub LoadProjectOptionsXMLSubNodes(regroot As String, ByRef root As Xml.XmlNode, LoadOtherComputerSettings As Boolean, DeleteComputerName As String, Optional LoadBeforeSave As Boolean = False)

        'root node should be "Ancestral_Sources_Project_Options" but is not tested here
        For Each subnode As Xml.XmlNode In root.ChildNodes
            If subnode.Name = "Key" Or subnode.Name = "Value" Then
                Dim itemname As String = ""
                Dim itemvalue As String = ""
                Dim itemcomputer As String = ""
                Dim itemThisComputer As Boolean = False
                Dim valueFound As Boolean = False
                ' Attributes are read for Key nodes as well, so a Computer attribute on a Key
                ' still registers that computer's name.
                For Each atttribute As Xml.XmlAttribute In subnode.Attributes
                    If atttribute.Name = "Name" Then
                        itemname = atttribute.Value
                    ElseIf atttribute.Name = "Value" Then
                        valueFound = True
                        itemvalue = atttribute.Value
                    ElseIf atttribute.Name = "Computer" Then
                        itemcomputer = atttribute.Value
                        ' Computer names match ignoring case. Any other non-empty name is added to
                        ' OtherComputerNames, during pre-save reads too.
                        If itemcomputer.ToLower = ComputerName.ToLower Then
                            itemThisComputer = True
                        ElseIf itemcomputer <> "" Then
                            AddOtherComputerName(itemcomputer)
                        End If
                    Else
                        Throw New ApplicationException("Unknown XML attribute was found with name: " & atttribute.Name)
                    End If
                Next
                If subnode.Name = "Key" Then
                    LoadProjectOptionsXMLSubNodes(itemname, subnode, LoadOtherComputerSettings, DeleteComputerName, LoadBeforeSave)
                ElseIf valueFound Then

                    ' Project Settings values are applied as integers on normal loads and ignored
                    ' when reading before a save; their Computer attribute has no effect. CInt
                    ' throws on non-numeric text, which aborts the rest of the load.
                    If regroot = "Project Settings" Then
                        If Not LoadBeforeSave Then
                            SetIntegerValue(itemname, CInt(itemvalue), , False)
                        End If
                    ElseIf LoadOtherComputerSettings Then

                        ' Only entries tagged with another computer are kept, and entries for the
                        ' computer being deleted are dropped by a case-insensitive comparison. An
                        ' empty DeleteComputerName matches no tagged entry. Shared and
                        ' this-computer entries are not collected here.
                        If itemcomputer <> "" And Not itemThisComputer Then
                            If itemcomputer.ToLower <> DeleteComputerName.ToLower Then
                                Dim newoption As strucProjectOptionOtherComputerSettings
                                With newoption
                                    .Key = regroot
                                    .Name = itemname
                                    .Value = itemvalue
                                    .Computer = itemcomputer
                                End With
                                ProjectOptionOtherComputers.Add(newoption)
                            End If

                        End If
                    Else
                        'use the appropriate computer setting as the main value
                        'in XML file and when processing, any strings with 'media' at start need to be prefixed with the
                        'project folder path so that path is in the same format as if dealing with census image folder
                        'they will then be re-converted prior to saving back to project XML file
                        itemvalue = ConvertFromMediaPath(itemvalue)
                        ' A relative media path is rooted at the media parent folder. For example,
                        ' "Media\Census" with parent "C:\Proj" becomes "C:\Proj\Media\Census".
                        ' When no parent path is set, the value stays relative.
                        If itemvalue.ToLower.StartsWith("media\") AndAlso CurrentGEDCOMMediaParentPath <> "" Then
                            itemvalue = CurrentGEDCOMMediaParentPath & "\" & itemvalue
                        End If

                        ' Census image paths go into ImagePathList instead of the options. Entries
                        ' for other computers are ignored, and a repeated name replaces the
                        ' earlier list entry.
                        If regroot = "Census Image Paths" Then
                            If itemcomputer = "" Or itemThisComputer Then
                                'value can be added for both thiscomputer and another - take precendence for the thiscomput which might be loaded later
                                AddCensusImagePathToList(itemname, itemvalue, True, itemThisComputer)
                            End If
                        Else
                            ' Other computers' values are skipped;
                            ' ProjectOptionComputerSettingFound decides the precedence between
                            ' shared and this-computer values for the same key.
                            If itemcomputer = "" Or itemThisComputer Then
                                If Not ProjectOptionComputerSettingFound(itemname, regroot, itemThisComputer) Then
                                    SetStringValue(itemname, itemvalue, regroot)
                                End If
                            End If
                        End If
                    End If
                Else
                    ' A Value attribute that is present but empty is still accepted, because only
                    ' its absence triggers this exception.
                    Throw New ApplicationException("XML node for registry value was found with no Value attribute: " & itemname)
                End If
            Else
                Throw New ApplicationException("Unknown XML Node was found with name: " & subnode.Name)
            End If
        Next
    End Sub
End Class
