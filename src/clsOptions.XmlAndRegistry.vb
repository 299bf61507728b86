Imports System.IO
Imports System.Xml
Imports Microsoft.Win32

Partial Public Class clsOptions

    ''' <summary>
    ''' Element nodes must all be named Value. Any other node, including an XML comment, throws and
    ''' stops the loop, and settings applied before that point stay applied.
    ''' </summary>
    Private Sub LoadOptionsXMLSubNodes(ByRef XMLroot As XmlNode, Optional ByVal Recovery As Boolean = False)
        'Loops through each subnode of the XML document and updates the relevant variables for them

        Dim xmlnodecollection As XmlNodeList
        Dim xmlnode As XmlNode

        xmlnodecollection = XMLroot.ChildNodes

        For Each xmlnode In xmlnodecollection

            If xmlnode.Name = "Value" Then
                'Adds a value into the settings
                Dim ValueName = ""
                Dim ValueValue As String = ""
                Dim FoundValue As Boolean = False

                For Each attr As XmlAttribute In xmlnode.Attributes
                    If attr.Name = "Name" Then
                        ValueName = attr.Value
                    ElseIf attr.Name = "Value" Then
                        FoundValue = True
                        ValueValue = attr.Value
                    Else
                        Throw New System.ApplicationException("Unknown XML attribute was found with name: " & attr.Name)
                    End If
                Next

                If FoundValue Then
                    If UpdateSetting(ValueName, ValueValue, Recovery) Then
                        'Success
                    End If
                Else
                    Throw New System.ApplicationException("XML node for registry value was found with no Value attribute: " & ValueName)
                End If
            Else
                'This is an unknown XML node so we've got an issue
                Throw New System.ApplicationException("Unknown XML Node was found with name: " & xmlnode.Name)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when the setting exists and the new value was stored in _options.
    ''' </summary>
    Private Function UpdateSetting(ByVal Name As String, ByVal Value As String, ByVal Recovery As Boolean) As Boolean
        'Updates the relevant setting in the live Ancestral Sources settings

        UpdateSetting = False

        Dim tempsetting = New strucOption
        ' Names not defined in _options are ignored and the function returns False. A settings
        ' file may therefore carry entries this build does not know.
        If _options.TryGetValue(Name, tempsetting) Then
            Select Case tempsetting.type
                Case 1
                    tempsetting.strvalue = Value
                Case 2
                    ' Anything other than "true" in any letter case, including an empty value, is
                    ' stored as False.
                    If LCase(Value) = "true" Then
                        tempsetting.Booleanvalue = True
                    Else
                        tempsetting.Booleanvalue = False
                    End If
                Case 3
                    If LCase(Value) = "true" Then
                        tempsetting.intvalue = 1
                    ElseIf LCase(Value) = "false" Then
                        tempsetting.intvalue = 0
                    Else
                        ' Type 3 accepts "true"/"false" as 1/0. Any other text goes through CInt,
                        ' which throws on non-numeric text, and that exception leaves
                        ' LoadOptionsXMLSubNodes with the remaining nodes unread.
                        tempsetting.intvalue = CInt(Value)
                    End If
            End Select

            'When a setting is changed during normal use then set the date/time property to now.
            'This prevents when reusing the same settings file on another computer an older value from overwriting a newer one.

            If Recovery Then
                '2 types of recovery are supported: a) recovering a corrupted registry entry. In this case the date/time should be updated to now
                '                                   b) recovering a corrupted xml entry. In this case we should keep the old value that was from the xml file
                tempsetting.DateTimeChanged = Now
            Else
                ' Stamping one second before LastSaveTime keeps DateTimeChanged > LastSaveTime
                ' false, so SaveIndividualRegistryValue will not write back a value that was only
                ' loaded. For example, a LastSaveTime of 10:00:00 gives 09:59:59.
                tempsetting.DateTimeChanged = DateAdd(DateInterval.Second, -1, LastSaveTime)
            End If

            'It should be a fairly safe assumption that any settings which can't be saved in XML come from an older version of AS. So we should see if the Registry Versios is later than any
            'versions for where this feature could be potentially added in by other users wanting to share their settings with colleagues. If so don't update the settings
            If tempsetting.SaveToXML = False And Recovery = False Then
                'Only triggers if the current setting isn't saved to XML
                'Only exception is if we're recovering from a corrupted settings file in which case carry on
                If IsLaterVersion("7.10.4", GetStringValue("Version Registry", "00")) Then
                    'These two settings are still updated even though they aren't saved to XML
                    If Name = "00FontSize" Or Name = "00GridAdjustmentPercent" Then
                        tempsetting.SaveToXML = False
                    Else
                        ' Returning here leaves the setting untouched and the function returns
                        ' False. Registry-only settings arriving from XML are discarded unless the
                        ' version check passes and the name is one of the two above.
                        Exit Function
                    End If
                Else
                    Exit Function
                End If
            End If

            _options.Item(Name) = tempsetting

            Return True
        Else
            Return False
        End If

    End Function

    Public Function LoadRegistryOptions() As Boolean
        'Loads the options from the Windows Registry
        Dim RegistryEntries As New List(Of String)

        ' This collects the registry-only settings, those with SaveSetting set and SaveToXML
        ' clear.
        For Each keyName As String In _options.Keys
            ' Get the KeyPair values out of 'myKeyPair'.
            Dim tempsetting As strucOption = _options.Item(keyName)
            If tempsetting.SaveSetting And tempsetting.SaveToXML = False Then
                RegistryEntries.Add(keyName)
            End If
        Next

        ' The branch depends on whether "00Use XML Settings" exists as a string value under the
        ' Settings subkey, not on whether it reads true. The key must also be present in _options,
        ' because LoadIndividualRegistryValue looks it up with Item.
        If LoadIndividualRegistryValue("00Use XML Settings", True) Then
            'The toplevel setting 00Use XML Settings is set to true so load the settings in from the Settings subkey of the registry
            Dim ri As String
            For Each ri In RegistryEntries
                LoadIndividualRegistryValue(ri, True)
            Next
            ' True tells the caller the Settings subkey layout was used. False means the older
            ' per-category subkeys were read.
            Return True
        Else
            'Load in every setting which is in the settings registry
            Dim ri As String
            For Each ri In RegistryEntries
                LoadIndividualRegistryValue(ri)
            Next
            Return False
        End If

    End Function

    Public Sub LoadRegistryValues()
        'Loads the options from the Windows Registry
        Dim RegistryEntries As New List(Of String)

        'This bit loads in the individual settings
        For Each keyName As String In _options.Keys
            ' Get the KeyPair values out of 'myKeyPair'.
            Dim tempsetting As strucOption = _options.Item(keyName)
            ' These are the XML-backed settings. They are read from the older per-category subkeys
            ' and stamped Now.
            If tempsetting.SaveSetting And tempsetting.SaveToXML Then
                RegistryEntries.Add(keyName)
            End If
        Next

        Dim ri As String
        For Each ri In RegistryEntries
            LoadIndividualRegistryValue(ri)
        Next

    End Sub

    Private Function LoadIndividualRegistryValue(ByVal SettingKey As String, Optional ByVal SettingsSubKey As Boolean = False) As Boolean
        'Loads in an individual registry setting

        Dim RegistryLocation As String = "HKEY_CURRENT_USER\Software\Ancestral Sources\" & If(SettingsSubKey, "Settings\", "")
        Dim Setting As strucOption
        ' Item throws for a key not in _options. Every caller passes a key taken from _options,
        ' apart from the literal "00Use XML Settings".
        Setting = _options.Item(SettingKey)
        Dim CategoryName As String
        Dim ValueName As String

        ' The first two characters of a key are its category. For "00FontSize", the category is
        ' "00" and the value name is "FontSize", read from ...\Ancestral Sources\00. Keys must be
        ' at least two characters long.
        CategoryName = Left(SettingKey, 2)
        ValueName = Right(SettingKey, Len(SettingKey) - 2)

        Dim regValue As System.Object = Nothing

        If SettingsSubKey Then
            regValue = Registry.GetValue(RegistryLocation, SettingKey, Nothing)
        Else
            regValue = Registry.GetValue(RegistryLocation & CategoryName, ValueName, Nothing)
        End If

        ' A missing value, or one stored with a non-string registry type such as DWORD, leaves the
        ' setting as it was and returns False.
        If regValue IsNot Nothing AndAlso TypeOf regValue Is String Then
            'The registry value was loaded succesfully
            Select Case Setting.type
                Case 1
                    Setting.strvalue = regValue
                Case 2
                    If LCase(regValue) = "true" Then
                        Setting.Booleanvalue = True
                    Else
                        Setting.Booleanvalue = False
                    End If
                Case 3
                    If LCase(regValue) = "true" Then
                        Setting.intvalue = 1
                    ElseIf LCase(regValue) = "false" Then
                        Setting.intvalue = 0
                    Else
                        Setting.intvalue = CInt(regValue)
                    End If
            End Select
            If SettingsSubKey Then
                ' Values read from the Settings subkey are stamped just before LastSaveTime so the
                ' next save skips them. Values read from the category subkeys below are stamped
                ' Now, so the next save copies them into the Settings subkey.
                Setting.DateTimeChanged = DateAdd(DateInterval.Second, -1, LastSaveTime)
            Else
                'Make sure when the AS Settings is using the registry that the date/time changed is bang up to date
                Setting.DateTimeChanged = Now
            End If

            _options.Item(SettingKey) = Setting
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Every key is passed on, and the filtering happens in SaveIndividualRegistryValue.
    ''' </summary>
    Public Sub SaveRegistryValues()
        'Save down all of the registry options out

        For Each keyName As String In _options.Keys
            ' Save the KeyPair values out of the collection 
            SaveIndividualRegistryValue(keyName)
        Next

    End Sub

    Private Sub SaveIndividualRegistryValue(ByVal SettingKey As String)
        'Save down an individual registry value. Only save if changed by this process since the settings were last loaded.
        'If this isn't the case this implies there has been another process also using the same Ancestral Sources registry keys
        'and we don't wish to overwrite the other processes settings with our older ones

        Dim CategoryName As String
        Dim ValueName As String

        Dim SaveValue As String = ""
        Dim RegistryLocation As String = "HKEY_CURRENT_USER\Software\Ancestral Sources\Settings"

        Dim Setting As strucOption
        Setting = _options.Item(SettingKey)

        ' Only registry-only settings (SaveSetting set, SaveToXML clear) are written here, and
        ' only when they changed after LastSaveTime. That leaves a newer value written by another
        ' process in place.
        If Setting.SaveToXML = False And Setting.SaveSetting And Setting.DateTimeChanged > LastSaveTime Then
            CategoryName = Left(SettingKey, 2)
            ValueName = Right(SettingKey, Len(SettingKey) - 2)

            Select Case Setting.type
                Case 1
                    'String value
                    SaveValue = Setting.strvalue
                Case 2
                    'Boolean value
                    SaveValue = Setting.Booleanvalue.ToString()
                Case 3
                    'Integer value
                    SaveValue = Trim(Setting.intvalue.ToString())
            End Select

            ' The full key, category prefix included, is used as the value name under the Settings
            ' subkey. This matches the SettingsSubKey = True read path in
            ' LoadIndividualRegistryValue.
            Registry.SetValue(RegistryLocation, SettingKey, SaveValue)

        End If

    End Sub

#Region "Census Flags Setting Loading"
    'Census Flags are saved separately in the XML file in a subnode of root called Census Flags.
    'Bear in mind that we can't save a list of strucCensusFlags down here in the options as it can't be serialized, only a simple generic list object can be serialized
    'Don't need a generic list serialize as we're going to handle it with a subnode of the XML

    'This records the order in which the Census Flags appear when the Census Flags menu is dropped down

    Public Function SaveOrLoadCensusFlagXML(ByVal Save As Boolean) As Boolean
        'This sub returns true if the census flags were loaded from the settings file succesfully

        Dim SettingsFile As String = GetSettingsXMLFilePath()

        If SettingsFile = "" Then
            Return False
        End If

        Try
            Dim webdoc As New XmlDocument
            Dim XMLroot As XmlNode
            Dim XMLcensusflags As XmlNode = Nothing
            Dim node As XmlNode

            webdoc.Load(SettingsFile)

            XMLroot = webdoc.DocumentElement
            If XMLroot.Name <> "Settings" Then
                ASMessageBox("The settings file appears to be corrupt as there isn't a Settings node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                Return False
            End If

            ' Only the first CensusFlags node is used.
            For Each node In XMLroot.ChildNodes
                If node.Name = "CensusFlags" Then
                    XMLcensusflags = node
                    Exit For
                End If
            Next

            If XMLcensusflags Is Nothing Then
                If Save = False Then
                    'Must be an older setting file already
                    Return False
                Else
                    'Create a new subnode in XML if this is nothing
                    XMLcensusflags = webdoc.CreateElement("CensusFlags")
                    XMLroot.AppendChild(XMLcensusflags)
                End If
            End If

            ' The document is loaded in both directions, so a save rewrites only the CensusFlags
            ' node and keeps the rest of Settings.xml.
            If Save = False Then
                'Load census flags from XML settings file

                LoadCensusFlagXMLSubNodes(XMLcensusflags)
            Else
                'We're going to save the options to the XML file
                XMLcensusflags.RemoveAll()

                Dim f As strucCensusFlags
                ' The write order is the list order, and the list order is the menu order.
                For Each f In CensusFlags
                    CreateCensusFlagXMLSubNode(f, XMLcensusflags, webdoc)
                Next

                webdoc.Save(SettingsFile)
            End If

            webdoc = Nothing
            Return True
        Catch ex As Exception
            ' Both failure paths show the message and return False.
            If Save Then
                ASMessageBox("Error: Saving census flag settings. Error: " & ex.Message & ". File: '" & SettingsFile, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            Else
                ASMessageBox("Error: Loading census flag settings. Error: " & ex.Message & ". File: '" & SettingsFile, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' All five attributes are always written, so every flag saved here passes the five-attribute
    ''' check in LoadCensusFlagXMLSubNodes.
    ''' </summary>
    Private Sub CreateCensusFlagXMLSubNode(ByVal f As strucCensusFlags, ByVal root As XmlNode, ByVal XMLDoc As XmlDocument)
        'This adds a value into the XML file
        Dim xmlmNewMainNode As XmlNode = XMLDoc.CreateElement("Value")
        Dim xmlmNewAttribute As XmlAttribute

        ' Create the Name attribute and append it.
        xmlmNewAttribute = XMLDoc.CreateAttribute("Name")
        xmlmNewAttribute.Value = f.FlagName
        xmlmNewMainNode.Attributes.Append(xmlmNewAttribute)

        ' Create the Tag attribute and append it.
        xmlmNewAttribute = XMLDoc.CreateAttribute("Tag")
        xmlmNewAttribute.Value = f.FlagTag
        xmlmNewMainNode.Attributes.Append(xmlmNewAttribute)

        ' Create the Country attribute and append it.
        xmlmNewAttribute = XMLDoc.CreateAttribute("Country")
        xmlmNewAttribute.Value = f.Country
        xmlmNewMainNode.Attributes.Append(xmlmNewAttribute)

        ' Create the Type attribute and append it.
        xmlmNewAttribute = XMLDoc.CreateAttribute("Type")
        xmlmNewAttribute.Value = f.Type
        xmlmNewMainNode.Attributes.Append(xmlmNewAttribute)

        ' Create the Year attribute and append it.
        xmlmNewAttribute = XMLDoc.CreateAttribute("Year")
        xmlmNewAttribute.Value = f.Year
        xmlmNewMainNode.Attributes.Append(xmlmNewAttribute)

        root.AppendChild(xmlmNewMainNode)

    End Sub

    Private Sub LoadCensusFlagXMLSubNodes(ByVal root As XmlNode)
        'Loops through each subnode of the census flag XML and loads the values into the census flags list
        Dim xmlnodecollection As XmlNodeList
        Dim xmlnode As XmlNode

        ' The list is emptied first, so an empty CensusFlags node loads as no flags and the call
        ' still returns True.
        CensusFlags.Clear()

        xmlnodecollection = root.ChildNodes

        For Each xmlnode In xmlnodecollection

            Dim f As New strucCensusFlags
            Dim AttrCount As Integer = 0

            For Each attr As XmlAttribute In xmlnode.Attributes
                If attr.Name = "Name" Then
                    f.FlagName = attr.Value
                    AttrCount = AttrCount + 1
                ElseIf attr.Name = "Tag" Then
                    f.FlagTag = attr.Value
                    AttrCount = AttrCount + 1
                ElseIf attr.Name = "Country" Then
                    f.Country = attr.Value
                    AttrCount = AttrCount + 1
                ElseIf attr.Name = "Type" Then
                    f.Type = attr.Value
                    AttrCount = AttrCount + 1
                ElseIf attr.Name = "Year" Then
                    f.Year = attr.Value
                    AttrCount = AttrCount + 1
                End If
            Next

            ' All five attributes must be present for a flag to be kept, since XML forbids a
            ' repeated attribute name. Nodes missing any of them are dropped without a message,
            ' and other attributes are ignored.
            If AttrCount = 5 Then
                CensusFlags.Add(f)
            End If
        Next

    End Sub

    Public Sub SaveCensusFlagRegistryValues()
        'Saves the census flags down to the registry, replacing any which were saved there before

        Const CensusFlagLocation As String = "Software\Ancestral Sources\Census Flags"

        'Before doing anything else, kill the existing census flags registy bank completely
        Dim ExistingFlags As RegistryKey = Registry.CurrentUser.OpenSubKey(CensusFlagLocation)
        If ExistingFlags IsNot Nothing Then
            ExistingFlags.Close()
            ' The whole tree is deleted first, so flags removed from the list do not survive as
            ' stale FlagN subkeys.
            Registry.CurrentUser.DeleteSubKeyTree(CensusFlagLocation)
        End If

        'If there are no flags to save then don't both with the zero flags. This resets the census flags to the defaults.
        If CensusFlags.Count > 0 Then

            Dim sk As RegistryKey

            ' Flags are stored as subkeys Flag1, Flag2 and so on, numbered from 1 in list order.
            sk = Registry.CurrentUser.CreateSubKey(CensusFlagLocation)

            'Here loop through all of the flags and save down
            Dim FlagNumber As Integer = 0

            Dim f As strucCensusFlags
            For Each f In CensusFlags
                FlagNumber = FlagNumber + 1

                Dim regflag As RegistryKey
                regflag = sk.CreateSubKey("Flag" & FlagNumber.ToString)

                regflag.SetValue("FlagTag", f.FlagTag, RegistryValueKind.String)
                regflag.SetValue("FlagName", f.FlagName, RegistryValueKind.String)
                regflag.SetValue("Type", f.Type, RegistryValueKind.String)
                regflag.SetValue("Country", f.Country, RegistryValueKind.String)
                regflag.SetValue("Year", f.Year, RegistryValueKind.String)
                regflag.Close()
            Next
            sk.Close()

        End If

    End Sub

    Private Sub LoadCensusFlagRegistryValues()
        'Loads in the census flags from the registry

        Const CensusFlagLocation As String = "Software\Ancestral Sources\Census Flags"

        Dim CensusFlagroot As RegistryKey = Registry.CurrentUser.OpenSubKey(CensusFlagLocation)
        Dim CensusFlagKey As String
        Dim f As strucCensusFlags

        ' With no Census Flags key, the list is left as it was. Loaded flags are appended to
        ' whatever CensusFlags already holds.
        If CensusFlagroot Is Nothing = False Then

            Dim LoadError As Boolean = False
            For Each CensusFlagKey In CensusFlagroot.GetSubKeyNames
                Dim FoundFlag As Boolean = True
                Dim regValue As System.Object

                ' The values are read in the order FlagTag, FlagName, Country, Year. The first one
                ' missing stops that flag, and only Type is optional.
                regValue = Registry.GetValue("HKEY_CURRENT_USER\" & CensusFlagLocation & "\" & CensusFlagKey, "FlagTag", Nothing)
                If regValue IsNot Nothing AndAlso TypeOf regValue Is String Then
                    'The registry value was loaded succesfully
                    f.FlagTag = regValue.ToString

                    regValue = Registry.GetValue("HKEY_CURRENT_USER\" & CensusFlagLocation & "\" & CensusFlagKey, "FlagName", Nothing)
                    If regValue IsNot Nothing AndAlso TypeOf regValue Is String Then
                        'The registry value was loaded succesfully
                        f.FlagName = regValue.ToString

                        regValue = Registry.GetValue("HKEY_CURRENT_USER\" & CensusFlagLocation & "\" & CensusFlagKey, "Country", Nothing)
                        If regValue IsNot Nothing AndAlso TypeOf regValue Is String Then
                            'The registry value was loaded succesfully
                            f.Country = regValue.ToString

                            regValue = Registry.GetValue("HKEY_CURRENT_USER\" & CensusFlagLocation & "\" & CensusFlagKey, "Year", Nothing)
                            If regValue IsNot Nothing AndAlso TypeOf regValue Is String Then
                                'The registry value was loaded succesfully
                                f.Year = regValue.ToString

                                regValue = Registry.GetValue("HKEY_CURRENT_USER\" & CensusFlagLocation & "\" & CensusFlagKey, "Type", Nothing)
                                If regValue IsNot Nothing AndAlso TypeOf regValue Is String Then
                                    'The registry value was loaded succesfully
                                    f.Type = regValue.ToString
                                Else
                                    ' A flag saved without a Type is treated as a census flag.
                                    f.Type = "Census"
                                End If
                                FoundFlag = False
                                CensusFlags.Add(f)
                            End If
                        End If
                    End If
                End If
                ' FoundFlag is still True here only when a required value was missing. Any such
                ' flag triggers the single warning after the loop.
                If FoundFlag = True Then
                    LoadError = True
                End If
            Next
            CensusFlagroot.Close()

            If LoadError Then
                ASMessageBox("There was an error loading the census flags from the registry. Some or all may have been loaded incorrectly", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            End If

        End If

    End Sub
#End Region

#Region "Miscellaneous Setting Options"
    Private Sub CheckVersion()
        'This routine makes changes to the settings if the settings file has been upgraded between versions
        'This stops corruption of the settings file if 2 versions of Ancestral Sources are installed

        Dim SettingsVersion As String = GetStringValue("Version", "00")

        'If the registry storage of the version number is later than the .exe version then don't save the settings. This protects situations where 2 versions of AS are installed on the same machine
        If SettingsVersion <> Application.ProductVersion Then
            'This sub routine is only triggered if the version number has changed between runs
            'This doesn't quite work if you uninstall AS then go back to an older version

            'Exclude the first run as the version will have always been changed
            If SettingsVersion <> "" Then
                ' Here the stored version is later than this build. After the message, End
                ' terminates the process before anything is saved.
                If IsLaterVersion(SettingsVersion, Application.ProductVersion) Then
                    ASMessageBox("The Ancestral Sources settings file '" & GetStringValue("Settings Folder", "00") & "\Settings.xml' " &
                                 "was created in a later version of AS (v" & SettingsVersion & "). This may be because your settings are shared with another computer which has already upgraded to the newer version. " &
                                 "Trying to use this file may lead to data loss. Please upgrade to the latest version of AS on this computer. " &
                                 "If that isn't posssible then you will need to delete the settings file and try to load AS again. Be aware though that this will reset most of your settings back to the defaults.",
                                 "Ancestral Sources Version Mismatch", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                    End
                Else
                    ASMessageBox("Ancestral Sources has upgraded to version " & Application.ProductVersion & ". Please note that if your Ancestral Sources settings file '" & GetStringValue("Settings Folder", "00") & "\Settings.xml' is shared with other computers, " &
                             "perhaps via OneDrive or Dropbox, then you should upgrade AS on the other computers too to avoid potential issues with incompatible settings.",
                             "Ancestral Sources Version Change", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
                End If
            End If

            ' The new version is recorded before the migrations below run. Show Startup is forced
            ' on after every version change, including the first run.
            SetStringValue("Version", Application.ProductVersion, "00", True, True)
            SetBooleanValue("Show Startup", True, "00", True, True)

            'This code makes changes to the settings on version changes
            If SettingsVersion = "7.9.0.0" Or SettingsVersion = "7.9.1.0" Then
                'Version 7.9.0.0 created default list types loaded in from a code file but with the same names as lists which were already existing in the system
                'So the settings which were made were wrong and overwrote the lists which were already there
                'This code corrects these issues.
                'When AS loads again for the first time the lists which were there before will be reloaded in with the new guids

                'Delete the list type lists so that they can be re-read in
                DeleteList("Birth Type")
                ' The list types are deleted before CreateDefaultLists so that the defaults are
                ' created again under these names.
                DeleteList("Baptism Type")
                DeleteList("Death Type")
                DeleteList("Burial Type")
                DeleteList("Monumental Inscription Type")
                DeleteList("Marriage Type")

                'Only actually replaces ones which aren't there
                CreateDefaultLists()

                ' Each category, 02 to 08, is pointed at its own Subtype list.
                SetStringValue("TypeListName", "Baptism Subtype", "02", True, True)
                SetStringValue("TypeListName", "Birth Subtype", "06", True, True)
                SetStringValue("TypeListName", "Marriage Subtype", "03", True, True)
                SetStringValue("TypeListName", "Death Subtype", "04", True, True)
                SetStringValue("TypeListName", "Burial Subtype", "05", True, True)
                SetStringValue("TypeListName", "Probate Subtype", "07", True, True)
                SetStringValue("TypeListName", "Monumental Inscription Subtype", "08", True, True)


            ElseIf SettingsVersion = "1.0.0.0" Then
                'Add a new AI settings in version 1.1.0.0
                SetBooleanValue("Method2AddImagesJustMainFact", GetBooleanValue("Method2AddImagesJustCensus", "01"), "01", True, True)

                'Set the default date and time format of death to country
                SetDeathDefaultValues()

                'Set the default date and time format of burial to country
                SetBurialDefaultValues()

                'Set the default AS path
                SaveASPath()

            ElseIf SettingsVersion = "1.1.0.0" Or SettingsVersion = "1.9.0.0" Or SettingsVersion = "1.9.1.0" Then
                'Add new settings:   WarnIfNoSourceText, WarnIfNoImages, WarnIfNoRefID
                SetBooleanValue("WarnIfNoSourceText", GetBooleanValue("WarnIfNoSourceText", "00"), "01", True, True)
                ' The category 00 warning flags are copied into categories 01 and 02.
                SetBooleanValue("WarnIfNoImages", GetBooleanValue("WarnIfNoImages", "00"), "01", True, True)
                SetBooleanValue("WarnIfNoRefID", GetBooleanValue("WarnIfNoRefID", "00"), "01", True, True)
                SetBooleanValue("WarnIfNoSourceText", GetBooleanValue("WarnIfNoSourceText", "00"), "02", True, True)
                SetBooleanValue("WarnIfNoImages", GetBooleanValue("WarnIfNoImages", "00"), "02", True, True)
                SetBooleanValue("WarnIfNoRefID", GetBooleanValue("WarnIfNoRefID", "00"), "02", True, True)

                'Set the default date and time format of death to country
                SetDeathDefaultValues()

                'Set the default date and time format of burial to country
                SetBurialDefaultValues()

                'Set the default AS path
                SaveASPath()

            ElseIf SettingsVersion.StartsWith("3.2") Or SettingsVersion.StartsWith("3.9.0") Then
                'Save the settings path as shift_f1 now needs to have a different string
                SetDeathDefaultValues()
                SetBurialDefaultValues()

                SaveASPath()
            End If

        End If

        'This saves down the registry setting version
        'If this is different from the code version then it means AS is loading for the first time after an upgrade
        'This is used to control a trigger occurs when changing settings during normal use on the live file but it won't trigger if the upgrade happens when loading the settings the first time AS runs after the upgrade
        'Specifically this flag is used to stop creating new sources after the user has updated to v7.10.4 if the latest backdating source function is used
        SetStringValue("Version Registry", Application.ProductVersion, "00", True, False) 'This setting only new to 7.10.4 so don't try to save it to XML to maks sure it can't be saved in the settings file for version 3

    End Sub

    Public Function GetSettingsXMLFilePath() As String
        'In version 3 the settings XMLFile is now located in %Appdata%\Local\Ancestral Sources

        Dim XMLFile As String = GetStringValue("Settings Folder", "00") & "\Settings.xml"

        'Make sure the file exists
        If File.Exists(XMLFile) = False Then
            'Copy over the default settings file here
            Dim DefaultSettings As String = System.AppDomain.CurrentDomain.BaseDirectory & "Settings.xml"
            Try
                ' Only runs when the file is missing, so an existing settings file is never
                ' overwritten. The default copy is the Settings.xml shipped beside the executable.
                File.Copy(DefaultSettings, XMLFile)

            Catch ex As Exception
                'Should only happen if there are right hand access issues
                ASMessageBox("Unable to copy the standard settings file (" & DefaultSettings & ") into the settings folder (" & XMLFile & "). Ancestral Sources will now close.",
                              "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                End
            End Try
        End If

        Return XMLFile
    End Function

    Private Sub GetRTFFontFromFH()
        'Use the Family Historian default font
        'First need to locate family historian

        Dim FH7Written As Boolean = False

        Dim FH As String = "Family Historian 8"
        Dim PDXFont As Object = Nothing
        ' Two passes are made, first under the versioned program key and then under the
        ' unversioned one. The first value found wins.
        For v As Integer = 1 To 2
            'Assume that is 2 versions Family Historian and Family Historian 8
            PDXFont = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Calico Pie\" & FH & "\2.0\Preferences\", "PDX Font", Nothing)
            If PDXFont Is Nothing Then
                ' This is the 32-bit registry view, checked when the native path has no value.
                PDXFont = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Wow6432Node\Calico Pie\" & FH & "\2.0\Preferences\", "PDX Font", Nothing)
            End If
            If PDXFont Is Nothing Then
                PDXFont = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Wow6432Node\Calico Pie\" & FH & "\2.0\Preferences\", "PDX Font", Nothing)
            End If
            If PDXFont IsNot Nothing Then
                'Found a setting
                Exit For
            Else
                FH = "Family Historian"
            End If
        Next

        If PDXFont IsNot Nothing Then
            ' The first field is the size in twentieths of a point and the last is the face name.
            ' For example, "240,...,Arial" gives 240 / 20 = 12 pt.
            Dim FontSplit As String() = CStr(PDXFont).Split(","c)
            ' At least two comma-separated fields are needed to hold both a size and a name.
            If FontSplit.GetUpperBound(0) >= 1 Then
                If IsNumeric(FontSplit(0)) Then
                    Try
                        ' The Font constructor throws on an invalid size such as 0. The Catch
                        ' below then leaves FH7Written False.
                        Dim f As New System.Drawing.Font(FontSplit(FontSplit.GetUpperBound(0)), CSng(FontSplit(0) / 20))
                        SetStringValue("RTFDefaultFont", f.Name, "00", True, True)

                        SetStringValue("RTFDefaultFontSize", CStr(FontSplit(0) / 20), "00", True, True)
                        FH7Written = True
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If

        ' If no usable font was found, the option to use that font is switched off.
        If FH7Written = False Then
            SetBooleanValue("RTFUseFHFont", False, "00", True, True)
        End If

    End Sub

    Public Sub BackupASOptions()

        Dim backupfilename As String = BackupOptionsFileChoose() '- Choose where to save the output file and what its name is

        If backupfilename <> "" Then
            ' Options are saved first so the zip holds the current values. An empty file name
            ' means nothing was chosen, and nothing is written.
            SaveOptions()
            SaveSettingsToZIP(backupfilename)
        End If

    End Sub

#End Region

End Class
