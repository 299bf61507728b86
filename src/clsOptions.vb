Imports System.Xml

Partial Public Class clsOptions
    Private Const ASRegistryRoot As String = "HKEY_CURRENT_USER\Software\Ancestral Sources"
    Private Const ASRegistrySubRoot As String = "Software\Ancestral Sources"
    Private LastSaveTime As Date
    Private ImagePathList As List(Of strucCensusImagePath) = New List(Of strucCensusImagePath) 'Storage for paths to various census images
    Private ComputerName As String = Environment.MachineName.ToString 'Used as part of options save file to identify which options set is for which computer
    Public Accents As New Dictionary(Of Char, String)
    Private _options As New Dictionary(Of String, strucOption)
    Public ASList As New List(Of ASListRecord)
    Public CensusFlags As New List(Of strucCensusFlags)
    Public ColourSchemes As New List(Of clsColourScheme)
    Private ProjectOptionComputerSettings As New List(Of String)
    Public OtherComputerNames As New List(Of String)
    Private ProjectOptionOtherComputers As New List(Of strucProjectOptionOtherComputerSettings)

    ''' <summary>
    ''' Class to handle option storage and checking
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Options count as changed when their DateTimeChanged is later than LastSaveTime. Starting
        ' one second in the past means options stamped during construction are written by the
        ' first save.
        LastSaveTime = DateAdd(DateInterval.Second, -1, Now) 'Set to force a save when first saving options
        SetDefaultValues()
        CreateDefaultLists()
        LoadRegistryOptions()
        'Change Computer name as required
        CheckFolderAndFilePaths()
        ' False means there is no settings file, no usable Settings root or no Options node, so
        ' values come from the registry instead.
        If SaveOrLoadOptionsXML(False) = False Then 'Are there available file settings
            LoadRegistryValues()
        End If
        DealWithBetaSettings()
        'Convert options that no longer have the same meaning
        If GetIntegerValue("TemplatedSourcesWarn", "00") = 2 Then
            ' A stored value of 2 is folded into 1 and written straight away, so the old meaning
            ' is not read again.
            SetIntegerValue("TemplatedSourcesWarn", 1, "00", True, True)
        End If
        'To match changes if the user made the changes/last save wasn't succesful
        SaveASPath()
        'Have to convert the separate properties into a font object
        ASFont = New Font(GetStringValue("FontName", "00"), CSng(GetStringValue("FontSize", "00")), CType(GetIntegerValue("FontStyle", "00"), FontStyle))
        'Get setting for baptism parent support. Stored in global variable to avoid the performance hit of repeated dictionary retrieval
        BirthPlaceParentSupport = GetBooleanValue("BirthPlaceParentSupport", "00")
        If GetBooleanValue("RTFUseFHFont", "00") = True Then
            'User wants to use FH's RTF font rather than Ancestral Sources one
            'So update the RTF font options with FH's values
            GetRTFFontFromFH()
        End If
        'To handle conversion of prior accent entry options which were REG_DWORDS rather than strings to a dictionary
        AccentsRegEntryToDictionaryConvert()
        If SaveOrLoadCensusFlagXML(False) = False Then 'Nothing loaded
            LoadCensusFlagRegistryValues()
        End If
        'To set up the default lists before resetting the values from the settings file
        SaveorLoadListXML(False)
        CheckFolderAndFilePaths()
        Call CheckVersion()
        LoadCurrentColourScheme()
        ' Writes the lists, options and census flags back after startup, so conversions made in
        ' this constructor are kept.
        SaveorLoadListXML(True) 'In case any changes to lists weren't correctly saved
        SaveOptions()
        SaveOrLoadCensusFlagXML(True)
        CheckIfPackagedApp()
    End Sub

    Private Sub DealWithBetaSettings()
        'Deal with the fact that there's no longer a beta release
        If GetBooleanValue("BetaWillProbateSourceSupport", "00") = True Then
            ProbateAvailable = True
        Else
            ProbateAvailable = False
            ' "07" is only allowed while probate support is on, so it falls back to "01"
            ' otherwise.
            If GetStringValue("CurrentEntryType", "00") = "07" Then
                SetStringValue("CurrentEntryType", "01", "00", True, True)
            End If
        End If
    End Sub
    Public Sub SaveOptions()
        'Create lists of stored options which need to be saved
        Dim SaveOK As Boolean = SaveOrLoadOptionsXML(True)
        Call SaveorLoadListXML(True)
        'Save everything to the registry
        Call SaveRegistryValues()
        ' LastSaveTime moves only when the XML save succeeded. After a failed save, options
        ' changed since the last good save are still treated as changed next time.
        If SaveOK = True Then LastSaveTime = Now
    End Sub

    ''' <summary>
    ''' List titles are matched case-insensitively here and in every other lookup.
    ''' </summary>
    Public Function ASListExists(ListName As String) As Boolean
        For Each l As ASListRecord In ASList
            If String.Compare(l.Title, ListName, True) = 0 Then Return True
        Next
        Return False
    End Function

    Public Sub ASListAddToControl(ListName As String, c As Control, Optional Duplicates As Boolean = False)
        For Each l As ASListRecord In ASList
            If String.Compare(l.Title, ListName, True) = 0 Then
                For Each Item As String In l.Item
                    ' DirectCast to ComboBox only works because clsExtendedComboBox derives from
                    ' ComboBox. Controls of any other type are ignored.
                    If TypeOf c Is clsExtendedComboBox Or TypeOf c Is System.Windows.Forms.ComboBox Then
                        'These both have the same scope for items and .contains function available to them
                        If Duplicates = True OrElse Not DirectCast(c, System.Windows.Forms.ComboBox).Items.Contains(Item) Then DirectCast(c, System.Windows.Forms.ComboBox).Items.Add(Item)
                    ElseIf TypeOf c Is ListBox Then
                        If Duplicates = True OrElse Not DirectCast(c, ListBox).Items.Contains(Item) Then DirectCast(c, ListBox).Items.Add(Item)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each list is added only if missing, so calling this again never duplicates a list.
    ''' </summary>
    Private Sub CreateDefaultLists()
        'To create the default lists
        'To make it easier, CheckListExists returns if the list exists yet and there is no add function for lists
        If ASListExists("Marriage Status Male") = False Then ASList.Add(New ASListRecord("Marriage Status Male",
               "Populates the marriage source 'Marriage Status' list for males", New String() _
                                {"Bachelor", "Widower", "Divorced"}, True, True))
        If ASListExists("Marriage Status Female") = False Then ASList.Add(New ASListRecord("Marriage Status Female",
               "Populates the marriage source 'Marriage Status' list for females", New String() _
                                {"Spinster", "Widow", "Divorced"}, True, True))
        If ASListExists("Other Marriage Status Male") = False Then ASList.Add(New ASListRecord("Other Marriage Status Male",
               "Populates the death and burial source 'Marriage Status' list for males", New String() _
                                {"Single", "Married", "Widower", "Divorced"}, True, True))
        If ASListExists("Other Marriage Status Female") = False Then ASList.Add(New ASListRecord("Other Marriage Status Female",
               "Populates the death and burial source 'Marriage Status' list for females", New String() _
                                {"Single", "Married", "Widow", "Divorced"}, True, True))
        If ASListExists("Marriage Type") = False Then ASList.Add(New ASListRecord("Marriage Type",
               "Populates the marriage source 'Marriage Type' list", New String() _
                                {"After Banns", "After Publication", "By Banns", "By Certificate", "By Declaration", "By Licence", "By Publication"}, True, True))
        If ASListExists("Occupation") = False Then ASList.Add(New ASListRecord("Occupation",
               "Default occupation list that can be used across all source types", New String() _
                                {"Female Servant", "Agricultural Labourer", "Unpaid Domestic Duties", "Labourer", "Waterman", "Farmer", "Joiner",
                                "Husbandman", "Scholar", "Blacksmith", "Shoemaker", "Fustian Cutter", "Carpenter", "Weaver", "Servant",
                                "Housekeeper", "Cotton Weaver", "Cooper", "Farm Labourer"}, True, True))
        If ASListExists("Birth Subtype") = False Then ASList.Add(New ASListRecord("Birth Subtype",
               "Used to populate the Birth Subtype list", New String() _
                                {"Birth Certificate"}, True, True))
        If ASListExists("Baptism Subtype") = False Then ASList.Add(New ASListRecord("Baptism Subtype",
               "Used to populate the Baptism Subtype list", New String() _
                                {"Bishop's Transcript", "Parish Register", "Non-conformist Record"}, True, True))
        If ASListExists("Marriage Subtype") = False Then ASList.Add(New ASListRecord("Marriage Subtype",
               "Used to populate the Marriage Subtype list", New String() _
                                {"Bishop's Transcript", "Parish Register", "Non-conformist Record", "Marriage Certificate"}, True, True))
        If ASListExists("Burial Subtype") = False Then ASList.Add(New ASListRecord("Burial Subtype",
               "Used to populate the Burial Subtype list", New String() _
                                {"Bishop's Transcript", "Parish Register", "Non-conformist Record", "Crematorium Register", "Cemetery Record"}, True, True))
        If ASListExists("Death Subtype") = False Then ASList.Add(New ASListRecord("Death Subtype",
               "Used to populate the Death Subtype list", New String() _
                                {"Death Certificate"}, True, True))
        If ASListExists("Monumental Inscription Subtype") = False Then ASList.Add(New ASListRecord("Monumental Inscription Subtype",
               "Used to populate the Monumental Inscription Subtype list", New String() _
                                {"Monumental Inscription", "Memorial Inscription", "Gravestone", "Monument", "Grave Marker", "Headstone", "Memorial Plaque"}, True, True))
        If ASListExists("Census Not Occupations") = False Then ASList.Add(New ASListRecord("Census Not Occupations",
               "If the census option is set, don't generate occupation facts for entries in this list", New String() _
                                {"Scholar", "School", "At School"}, True, True))
        If ASListExists("Death Informant Information") = False Then ASList.Add(New ASListRecord("Death Informant Information",
               "Used to populate the Informant Information list", New String() _
                                {"Present at death", "Present at the death", "In attendance"}, True, True))
        If ASListExists("Will Role") = False Then ASList.Add(New ASListRecord("Will Role",
               "Used to populate the Will Role list. These should correspond to witness roles for the Will fact in Family Historian.", New String() _
                                {"Beneficiary", "Executor", "Heir"}, True, True))
        If ASListExists("Probate Role") = False Then ASList.Add(New ASListRecord("Probate Role",
               "Used to populate the Probate Role list. These should correspond to witness roles for the Probate fact in Family Historian.", New String() _
                                {"Beneficiary"}, True, True))
        'To sort the lists that sort is enabled for
        For Each l As ASListRecord In ASList
            ' Only lists flagged for sorting are sorted, and only when they are created here.
            If l.Sort = True Then l.Item.Sort()
        Next
    End Sub

    ''' <summary>
    ''' All lists are discarded, including any the user added, and the defaults are saved over the
    ''' file's lists.
    ''' </summary>
    Public Sub ResetListsToDefault()
        'Used when user asks for list values to be reset
        ASList.Clear()
        CreateDefaultLists()
        SaveorLoadListXML(True)
    End Sub

    Public Function GetListRecord(ListName As String) As ASListRecord
        For Each l As ASListRecord In ASList
            If String.Compare(l.Title, ListName, True) = 0 Then Return l
        Next
        Return Nothing
    End Function

    Private Sub DeleteList(ListName As String)
        ' Iterates backwards so removing an item does not skip the next one. Every
        ' case-insensitive match is removed.
        For x As Integer = ASList.Count - 1 To 0 Step -1
            If String.Compare(ASList(x).Title, ListName, True) = 0 Then
                ASList.Remove(ASList(x))
            End If
        Next
    End Sub

    ''' <summary>
    ''' An unknown list gives a new empty list rather than Nothing. A known list is returned as the
    ''' stored List itself, so changes by the caller change the record.
    ''' </summary>
    Public Function GetList(ListName As String) As List(Of String)
        For Each l As ASListRecord In ASList
            If String.Compare(l.Title, ListName, True) = 0 Then Return l.Item
        Next
        Return New List(Of String)
    End Function

    Public Function GetOccupationList(SourceType As String) As List(Of String)
        Dim OccupationListUsed As Boolean = GetBooleanValue("OccupationList", SourceType)
        If OccupationListUsed Then
            'If option set not to use occupations then name is blank
            Return GetList(GetStringValue("OccupationListName", SourceType))
        Else
            Return New List(Of String)
        End If
    End Function

    Public Function IgnoreOccupation(ByRef Occupation As String) As Boolean
        ' When ScholarIsOccupation is set, nothing is ignored and the Census Not Occupations list
        ' is not consulted.
        If GetBooleanValue("ScholarIsOccupation", "01") = True Then Return False
        Dim l As List(Of String) = GetList("Census Not Occupations")
        For Each s As String In l
            ' Compared case-insensitively, so "at school" matches "At School".
            If Occupation.ToLower = s.ToLower Then Return True
        Next
        Return False
    End Function
    Public Sub SaveorLoadListXML(Save As Boolean, Optional ImportExportFilePath As String = "", Optional OnlyReplaceUnModifiedNodes As Boolean = False, Optional ExportFactRecordingMethod As Boolean = True)
        'To replace the reading and writing of list settings in the registry with reading and writing of list settings from an XML file at startup
        '================================================================================================================================================================
        'Where:     Save = True to save values as a backup, False to load from backup file
        '           ImportExportFilePath is Nothing or a text path if a file other than the standard settings file is used
        '           OnlyReplaceUnModifiedNodes is set to TRUE when importing a settings file
        '           ExportFactRecordingMethod is set to TRUE when the file is being exported for a backup
        '================================================================================================================================================================
        'Get XML file path
        Dim path As String = ImportExportFilePath
        ' An empty path means the standard settings file is used.
        If path = "" Then path = GetSettingsXMLFilePath()
        ' If there is no settings file path, nothing is loaded or saved and no message is shown.
        If path = "" Then Exit Sub

        Dim NodesWrittenToXML As New List(Of String)
        Try
            Dim document As New XmlDocument()
            document.Load(path)
            Dim SettingsNode As XmlNode = document.DocumentElement 'Get the root Settings node
            ' This only warns. Processing continues with whatever root element the file has.
            If SettingsNode.Name <> "Settings" Then ASMessageBox("The settings file appears to be corrupt as there isn't a Settings node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            'Go through all of the child elements of the root node
            'ListSettings
            Dim ListSettings As XmlNode = Nothing
            For Each ChildNode As XmlNode In SettingsNode.ChildNodes
                If ChildNode.Name = "ListSettings" Then
                    ListSettings = ChildNode
                    Exit For
                End If
            Next
            If ListSettings Is Nothing Then
                'ListSettings node doesn't exist yet
                If Save = False Then Exit Sub
                ListSettings = document.CreateElement("ListSettings")
                SettingsNode.AppendChild(ListSettings)
            End If
            'ListSettings node should either exist or have been created by this point
            'Deal with child nodes
            Dim x As Long
            ' A copy, as the loop removes nodes from ListSettings.
            Dim ChildList As XmlNode() = ListSettings.ChildNodes.Cast(Of XmlNode)().ToArray()
            For x = 0 To ChildList.Length - 1
                Dim node As XmlNode = ChildList(CInt(x))
                If node.Name <> "List" Then
                    ASMessageBox("The Settings file appears to be corrupt as the ListSettings node contains a child node with name " & node.Name, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                End If
                ' Each List element must carry exactly one attribute, the list name read below.
                ' Any other count stops processing of the remaining nodes.
                If node.Attributes.Count <> 1 Then
                    ASMessageBox("The Settings file appears to be corrupt as the ListSettings node " & node.Name & " does not have an attribute", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                End If
                Dim ListName As String = node.Attributes.Item(0).Value
                Dim r As ASListRecord = GetListRecord(ListName)
                If r Is Nothing Then
                    'ListRecord doesn't exist anymore
                    If Save Then
                        'Remove node!
                        ListSettings.RemoveChild(node)
                    Else
                        r = New ASListRecord(node)
                        ASList.Add(r)
                    End If
                ElseIf Save Then
                    'ListRecord exists
                    If r.Save = True Then
                        'ListRecord has been modified since last save
                        ListSettings.ReplaceChild(r.GetNewXMLListSettingsNode(document), node)
                        ' Clearing the flag stops the append pass below from writing this record a
                        ' second time.
                        r.Save = False 'Reset the save flag
                        'Check for duplicates later on
                        NodesWrittenToXML.Add(r.Title.ToLower())
                    Else
                        'ListRecord hasn't been modified since last save, but was further up the list
                        'Check if it's duplicate and remove if it is
                        If NodesWrittenToXML.Contains(ListName.ToLower) Then
                            ' A later, unmodified node for a list already written above is a
                            ' duplicate, so it is dropped.
                            ListSettings.RemoveChild(node)
                        End If
                    End If
                Else
                    ' On load, an existing record takes its values from the file.
                    r.ModifyFromXML(node)
                End If
            Next

            If Save Then
                'Check for new ListRecords (and those that haven't previously been saved because they weren't at the end of the list)
                For Each l As ASListRecord In ASList
                    ' Records still flagged here had no node in the file, so they are appended at
                    ' the end.
                    If l.Save = True Then
                        ListSettings.AppendChild(l.GetNewXMLListSettingsNode(document))
                        l.Save = False
                    End If
                Next

                ' The file is only written when saving. Loading never rewrites it.
                document.Save(path)
            End If
            'To release the resource
            document = Nothing
        Catch ex As Exception
            ' An error is reported and swallowed. On save, the file keeps its previous content.
            If Save = True Then
                ASMessageBox("Error: Saving list settings. Changes to list settings were not saved. Error: " & ex.Message _
                            & ". Settings File: '" & path, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Else
                ASMessageBox("Error: Loading list settings. Error: " & ex.Message _
                             & ". Settings File: '" & path, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            End If
        End Try

    End Sub

    Public Function SaveOrLoadOptionsXML(Save As Boolean, Optional BackupLocation As String = "") As Boolean
        'To replace the reading and writing of settings to the registry with reading and writing of settings from an XML file at startup

        '================================================================================================================================================================
        'Where:     Save = True to save values as a backup, False to load from backup file
        '================================================================================================================================================================
        'To allow for backup to a specific location instead of reading/writing the settings close to their useage
        'This can be used to do regular backups e.g. monthly/yearly
        Dim OnlyReplaceUnModifiedNodes As Boolean = BackupLocation <> ""
        'Get XML file path
        Dim path As String = If(BackupLocation = "", GetSettingsXMLFilePath(), BackupLocation)
        ' No path gives False, which the constructor treats as "no file settings".
        If path = "" Then Return False

        Try
            Dim document As New XmlDocument
            Dim SettingsNode As XmlNode
            If OnlyReplaceUnModifiedNodes = False Then
                'Load the settings file
                document.Load(path)
                SettingsNode = document.DocumentElement 'Get the root Settings node
                If SettingsNode.Name <> "Settings" Then
                    ASMessageBox("The settings file appears to be corrupt as there isn't a Settings node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    Return False
                End If
            Else
                If Save = True Then
                    'To create the file
                    SettingsNode = document.CreateElement("OptionsBackupv3")
                    document.AppendChild(SettingsNode)
                Else
                    'No error check for file existing as it's been done determining whether to run this code
                    'Load the file
                    document.Load(path)
                    SettingsNode = document.DocumentElement 'Get the root node
                    ' Both older backup roots are refused outright. Only OptionsBackupv3 is read.
                    If SettingsNode.Name = "OptionsBackup" Or SettingsNode.Name = "OptionsBackupv2" Then
                        'Drop support for earlier options backups (first says using the registry, second is not compatible file version)
                        ASMessageBox("This is an Ancestral Sources Options backup file from an earlier version which is not compatible with this version.",
                                     "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                        Return False
                    ElseIf SettingsNode.Name <> "OptionsBackupv3" Then
                        ASMessageBox("This is not an Ancestral Sources Options backup file.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                        Return False
                    End If
                End If
            End If
            Dim OptionsSaved As Boolean = False
            If OnlyReplaceUnModifiedNodes = True Then
                'Retrieve the LocalOptions node
                Dim LocalOptionsComputer As String = ""
                Dim LocalOptions As XmlNode = Nothing
                For Each node As XmlNode In SettingsNode.ChildNodes
                    If node.Name = "LocalOptions" Then
                        LocalOptions = node
                        'To get the computer
                        For Each a As XmlAttribute In LocalOptions.Attributes
                            If a.Name = "Computer" Then
                                LocalOptionsComputer = a.Value
                            End If
                        Next
                        Exit For
                    End If
                Next
                If LocalOptions Is Nothing Then
                    'LocalOptions node doesn't exist yet
                    If Save = False Then
                        ' A backup without LocalOptions has nothing to restore.
                        Return False
                    End If
                    LocalOptions = document.CreateElement("LocalOptions")
                    Dim LocalOptionsNodeAttribute As XmlAttribute = document.CreateAttribute("Computer")
                    ' The computer name is recorded so that a restore on another computer can be
                    ' detected.
                    LocalOptionsNodeAttribute.Value = ComputerName
                    LocalOptions.Attributes.Append(LocalOptionsNodeAttribute)
                    SettingsNode.AppendChild(LocalOptions)
                End If

                'Confirm whether computer names are ok when reading
                If Save = False Then
                    ' A LocalOptions node without a Computer attribute is rejected rather than
                    ' restored.
                    If LocalOptionsComputer = "" Then
                        ASMessageBox("This options file is invalid as the LocalOptions do not specify a computer. ", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                        Return False
                    End If
                    ' Names are compared case-insensitively. On a mismatch the user must confirm,
                    ' and No is the default button.
                    If LocalOptionsComputer.ToLower <> ComputerName.ToLower Then
                        Dim msg As String = "This backup is from a different computer '" & LocalOptionsComputer & "' which " & vbCrLf
                        msg &= "does not match the current computer '" & ComputerName & ". " & vbCrLf
                        msg &= "Do you still want to recover your settings from this file (this is *not* recommended)?"
                        If ASMessageBox(msg, "AS Recovery", MessageBoxButtons.YesNo,
                                                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2, Nothing) <> DialogResult.Yes Then Return False
                        LoadOptionsXMLSubNodes(LocalOptions, True)
                    Else
                        LoadOptionsXMLSubNodes(LocalOptions, True)
                    End If

                Else
                    'Save the current locally stored options
                    Dim ListOfChangedOptions As New List(Of String)
                    For Each s As String In _options.Keys
                        Dim o As strucOption = _options(s)
                        ' In this branch OnlyReplaceUnModifiedNodes is always True, so every saved
                        ' local option is written whatever its change time. Local options are
                        ' those with SaveToXML off.
                        Dim SaveOptionToSettingsFile As Boolean = o.SaveSetting And Not o.SaveToXML And (OnlyReplaceUnModifiedNodes Or DateTime.Compare(o.DateTimeChanged, LastSaveTime) > 0)
                        'SaveSetting flags whether to store the value, SaveToXML determines if it's stored in the local or global node
                        If SaveOptionToSettingsFile = True Then
                            ListOfChangedOptions.Add(s)
                        End If
                    Next
                    'To sort the list as alphabetical sort should be fine
                    ListOfChangedOptions.Sort()
                    'To go the changed options and update the XML
                    For Each s As String In ListOfChangedOptions
                        CreateOptionsXMLSubNode(s, LocalOptions, document)
                    Next
                End If
            Else
                'To load or save the main options set
                'Get the Options node
                Dim Options As XmlNode = Nothing
                For Each node As XmlNode In SettingsNode.ChildNodes
                    If node.Name = "Options" Then
                        Options = node
                        Exit For
                    End If
                Next
                If Options Is Nothing Then
                    'Create the Options node
                    If Save = False Then
                        ' Loading with no Options node returns False, so the caller falls back to
                        ' the registry.
                        Return False
                    End If
                    Options = document.CreateElement("Options")
                    SettingsNode.AppendChild(Options)
                End If
                'Options node should either exist or have been created by this point
                If Save = False Then
                    'Read the Options nodes
                    LoadOptionsXMLSubNodes(Options, False)
                    OptionsSaved = True
                Else
                    Dim ListOfChangedOptions As New List(Of String)
                    For Each s As String In _options.Keys
                        Dim o As strucOption = _options(s)
                        ' Here OnlyReplaceUnModifiedNodes is always False, so only options with
                        ' SaveToXML on that changed since LastSaveTime are written.
                        Dim SaveOptionToSettingsFile As Boolean = o.SaveSetting And o.SaveToXML And (OnlyReplaceUnModifiedNodes Or DateTime.Compare(o.DateTimeChanged, LastSaveTime) > 0)
                        'SaveSetting flags whether to store the value, SaveToXML determines if it's stored in the local or global node
                        If SaveOptionToSettingsFile = True Then
                            ListOfChangedOptions.Add(s)
                        End If
                    Next
                    'To sort the list as alphabetical sort should be fine
                    ListOfChangedOptions.Sort()
                    'To go the changed options and update the XML
                    For Each s As String In ListOfChangedOptions
                        CreateOptionsXMLSubNode(s, Options, document)
                    Next
                End If
            End If
            If Save = True Then
                ' Retries until the file is written or the user chooses Cancel. After Cancel,
                ' OptionsSaved stays False and the function returns False.
                Do
                    Try
                        document.Save(path)
                        OptionsSaved = True
                    Catch ex As Exception
                        If ASMessageBox("Error: Saving options settings. Error: " & ex.Message _
                                 & ". File: '" & path & "Do you want to try to save the settings again?", "Ancestral Sources",
                                 MessageBoxButtons.OKCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing) <> DialogResult.OK Then Exit Do
                    End Try
                Loop While OptionsSaved = False
            End If
            'To release the resource
            document = Nothing
            ' True when the main options were loaded or the file was written.
            SaveOrLoadOptionsXML = OptionsSaved
        Catch ex As Exception
            If Save = True Then
                ASMessageBox("Error: Saving options settings. Error: " & ex.Message _
                         & ". File: '" & path, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            Else
                ASMessageBox("Error: Loading options settings. Error: " & ex.Message _
                             & ". File: '" & path, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one option as a Value element with Name and Value attributes under root. An existing
    ''' element with the same Name is updated in place, so repeated saves do not add duplicates.
    ''' </summary>
    Private Sub CreateOptionsXMLSubNode(name As String, root As XmlNode, XMLDoc As XmlDocument)
        'Boolean options - Value="True"
        '<Value Name="CorrectFontSize" Value="False" />
        'Integer options - Value="Hexvalue"
        '<Value Name="EvidenceJumpVersion" Value="1" />
        'String options - Value in config strings - have separate value as for integer option colour format
        '<Value Name="OccupationListName" Value="Occupation" />
        Dim strvalue As String = ""
        Dim o As strucOption = _options(name)
        ' Type 1 is string, 2 is boolean and 3 is integer. Any other type writes an empty Value.
        Select Case o.type
            Case 1
                strvalue = o.strvalue
            Case 2
                strvalue = o.Booleanvalue.ToString
            Case 3
                ' ToString gives the decimal form, so 255 is written as "255".
                strvalue = Trim(o.intvalue.ToString)
        End Select
        Dim ChildNode As XmlNode = root.SelectSingleNode("Value[@Name='" & name & "']")
        If ChildNode Is Nothing Then
            ChildNode = XMLDoc.CreateElement("Value")
            Dim attrname As XmlAttribute = XMLDoc.CreateAttribute("Name")
            attrname.Value = name
            ChildNode.Attributes.Append(attrname)
            Dim attr As XmlAttribute = XMLDoc.CreateAttribute("Value")
            attr.Value = strvalue
            ChildNode.Attributes.Append(attr)
            root.AppendChild(ChildNode)
        Else
            'Change the value
            ChildNode.Attributes("Value").Value = strvalue
        End If
        'Update the dictionary entry
        o.DateTimeChanged = Now
        ' o is written back so the stored entry carries the new DateTimeChanged.
        _options(name) = o
    End Sub

End Class
