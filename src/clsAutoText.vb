' Keeps the in-memory list of auto-text templates in step with two XML files: a read-only system
' file in the application folder and a user file in the settings folder that holds only changed
' templates. The constructor loads system entries first and user entries second, because a user
' entry is marked as overriding a system one only when a matching system template is already in
' the list. Templates are matched by source type, title (or previous title) and RTF flag, and
' their Save, Modified, ModifiedSystem and Reset flags decide what is written, replaced or shown.
' The visibility methods apply the same option-driven filter to choose which templates a source
' type offers.
Imports System.ComponentModel
Imports System.Xml

Partial Public Class clsAutoText
#Region "Variables"
    Private autoTextTimer As Stopwatch
    ''' <summary>
    ''' Root Version attribute of the user file, captured only when the user file is loaded with no
    ''' explicit path and Save is False.
    ''' </summary>
    Private AutoTextTemplatesVersion As String = ""
    Public AutoTextTemplates As New List(Of clsAutoTextTemplate)
    Public KeyWordList As New List(Of classKeyWord)
    ''' <summary>
    ''' Pairs of a name and a number, filled by InitialiseFunctionList during a full load.
    ''' </summary>
    Private FunctionList As New List(Of (String, Integer))
    Public RTFTitleON As String = ""
    Public RTFTitleOFF As String = ""
    Public RTFHeadON As String = ""
    Public RTFHeadOFF As String = ""
    Public RTFNormalON As String = ""
    Public RTFNormalOFF As String = ""
    ''' <summary>
    ''' Column widths read from the options; index 0 is left blank so that WidthN lands at index N.
    ''' </summary>
    Private _RTFWidths As New List(Of String)
    Public LinkTempIndividuals As Hashtable
    Public LinkTempIndividualsCurrent As Integer = 0
#End Region

#Region "Versions"
    ''' <summary>
    ''' Reads the Version attribute of the AutoText.xml in the application folder. It returns
    ''' "0.0.0" at design time, when running from a development path, when the root is not
    ''' "Autotext", or when loading or reading throws (a missing Version attribute throws on .Value
    ''' and lands in the Catch). A missing file ends the process through End after the message.
    ''' </summary>
    Private Function GetVersionMainAutoTextFile() As String
        If LicenseManager.UsageMode = LicenseUsageMode.Designtime Then Return "0.0.0"

        Dim Version = "0.0.0"
        Dim FilePath = System.AppDomain.CurrentDomain.BaseDirectory & "AutoText.xml"
        If FilePath.Contains("Visual Studio") Then
            Return Version
        End If
        If Not System.IO.File.Exists(FilePath) Then
            ASMessageBox("This installation of Ancestral Sources appears to be corrupt as the following file does not exist: " & FilePath & ". Ancestral Sources will now close.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            End
        End If
        Try
            Dim xmlSettings As New XmlDocument 'load the Auto-texts
            xmlSettings.Load(FilePath)
            Dim rootNode As XmlNode = xmlSettings.DocumentElement
            If rootNode.Name <> "Autotext" Then
                ASMessageBox("The main Auto-text settings file appears to be corrupt as there isn't an Autotext node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Else
                Version = rootNode.Attributes("Version").Value
            End If
        Catch ex As Exception
            ASMessageBox("Error checking version of main Auto-text settings file. Error: " & ex.Message & ". Settings File: '" & FilePath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Version = "0.0.0"
        End Try

        Return Version
    End Function

    ''' <summary>
    ''' Removes unmodified templates that stored versions before 2.7.0 or 7.1.2 shipped and that
    ''' later versions replace, judged by IsLaterVersion against the passed version.
    ''' </summary>
    Private Sub DeleteOutdatedTemplates(ByVal AutoTextTemplatesVersion As String)
        Dim DeleteList As New List(Of Integer)
        If IsLaterVersion("2.7.0", AutoTextTemplatesVersion) Then
            For Each Template In AutoTextTemplates
                If Not Template.Modified Then
                    If Template.Title = "Rose's Act Eng & Wales 1812-" Or Template.Title = "18th Century Baptisms" Or Template.SourceType = "03" Then
                        ' Indices are gathered first because removing inside a For Each over the
                        ' same list would invalidate the enumerator.
                        DeleteList.Insert(0, AutoTextTemplates.IndexOf(Template))
                    End If
                End If
            Next
        End If
        If IsLaterVersion("7.1.2", AutoTextTemplatesVersion) Then
            For Each Template In AutoTextTemplates
                If Not Template.Modified Then
                    If Template.Title = "Death Certificate 1969- (England/Wales)" And Template.RTF Then
                        DeleteList.Insert(0, AutoTextTemplates.IndexOf(Template))
                    End If
                End If
            Next
        End If
        ' A template that meets both version rules appears twice, so Distinct stops a second
        ' RemoveAt. Removing from the highest index down keeps the lower indices valid; for
        ' example, with indices 2 and 5, removing 5 first leaves index 2 still pointing at the
        ' right template.
        DeleteList = DeleteList.Distinct().OrderByDescending(Function(Index) Index).ToList()
        For Each Item In DeleteList
            AutoTextTemplates.RemoveAt(Item)
        Next
    End Sub
    ''' <summary>
    ''' Stamps the current application version into the root Version attribute of the user settings
    ''' file and saves it.
    ''' </summary>
    Private Sub SetCurrentVersion()

        Dim FilePath = GetAutoTextXMLFilePAth()
        If FilePath = "" Then
            ASMessageBox("Error updating version of Auto-text settings file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        Else
            Try
                Dim xmlSettings As New XmlDocument 'load the Auto-texts
                xmlSettings.Load(FilePath)
                Dim rootNode As XmlNode = xmlSettings.DocumentElement
                If rootNode.Name <> "Autotext" Then
                    ASMessageBox("The main Auto-text settings file appears to be corrupt as there isn't an Autotext node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                Else
                    rootNode.Attributes("Version").Value = GetApplicationProductVersion()
                    xmlSettings.Save(FilePath)
                End If
                xmlSettings = Nothing
            Catch ex As Exception
                ASMessageBox("Error setting version of auto-text settings file. Error: " & ex.Message & ". Settings File: '" & FilePath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            End Try

        End If
    End Sub
#End Region

    ''' <summary>
    ''' FullLoad False leaves every list empty, for callers that need the object without reading
    ''' files. The order matters: the system file is loaded with System True, then the user file
    ''' with System False, and the RTF styles are built last.
    ''' </summary>
    Public Sub New(Optional FullLoad As Boolean = True)
        If LicenseManager.UsageMode = LicenseUsageMode.Designtime Then
            Exit Sub
        End If
        If FullLoad Then
            InitialiseKeyWordList()
            InitialiseFunctionList()
            SaveorLoadAutoTextXML(False, True, GetAutoTextXMLFilePathSystem(), False)
            SaveorLoadAutoTextXML(False, False, "", False)
            UpdateRTFStyles()
        End If
    End Sub
    Public Function ModifiedItemsCount() As Integer
        Dim Modified As Integer = 0
        For Each Template In AutoTextTemplates
            If Template.Modified = True Then Modified += 1
        Next
        Return Modified
    End Function
    ''' <summary>
    ''' True when the template is itself a system template, or when another template with the same
    ''' source type, title and RTF flag is a system one; a user copy of a built-in template
    ''' therefore reports True.
    ''' </summary>
    Public Function SystemVersionExists(ByVal CheckTemplate As clsAutoTextTemplate) As Boolean
        If CheckTemplate.System Then Return True
        For Each Template In AutoTextTemplates
            If Template IsNot CheckTemplate Then
                If Template.SourceType = CheckTemplate.SourceType And Template.Title = CheckTemplate.Title And Template.RTF = CheckTemplate.RTF Then
                    If Template.System Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Only for system templates: reports whether a separate user template with the same key
    ''' carries ModifiedSystem, meaning the user has an edited copy of this built-in template.
    ''' </summary>
    Public Function ModifiedSystemVersionExists(ByVal CheckTemplate As clsAutoTextTemplate) As Boolean
        If Not CheckTemplate.System Then Return False
        For Each Template In AutoTextTemplates
            If Template IsNot CheckTemplate Then
                If Template.SourceType = CheckTemplate.SourceType And Template.Title = CheckTemplate.Title And Template.RTF = CheckTemplate.RTF Then
                    If Template.ModifiedSystem Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns the first template matching all four keys, or Nothing. With UseCurrentTitle False it
    ''' compares TitlePrevious, so a template renamed since the last save still matches its old XML
    ''' entry. NodeRTF counts as True for "1" or any casing of "true".
    ''' </summary>
    Public Function FindSourceAutoTextTemplate(ByVal NodeSourceType As String, NodeTitle As String, ByVal NodeRTF As String, System As Boolean, UseCurrentTitle As Boolean) As clsAutoTextTemplate
        Dim NodeRTFbool As Boolean = False
        If NodeRTF = "1" Or NodeRTF.ToLower = "true" Then NodeRTFbool = True
        For Each TemplateMain In AutoTextTemplates
            If TemplateMain.SourceType = NodeSourceType And ((Not UseCurrentTitle And TemplateMain.TitlePrevious = NodeTitle) Or (UseCurrentTitle And TemplateMain.Title = NodeTitle)) And TemplateMain.RTF = NodeRTFbool And TemplateMain.System = System Then
                Return TemplateMain
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Counts the templates offered for a source type. With UseRTFSourceText on, RTF templates
    ''' pass, and plain ones pass too unless RTFTemplatesOnly is set; with it off, only plain
    ''' templates pass. AutoTextTemplateView 2 hides every system template, and view 1 hides only
    ''' system templates that have a user-edited copy. For example, with view 1, a system "Default"
    ''' and its edited user copy count as 1, not 2.
    ''' </summary>
    Public Function AutoTextTemplateCountThisSource(ByVal CurrentEntryType As String) As Integer
        Dim HideText As Boolean = False
        Dim HideRTF As Boolean = False

        If Opt.GetBooleanValue("UseRTFSourceText", "00") Then
            HideText = True
            HideRTF = Not Opt.GetBooleanValue("RTFTemplatesOnly", "00")
        Else
            HideRTF = True
        End If

        Dim TemplateCount As Integer = 0
        Dim DefaultCount As Integer = 0
        For Each Template In AutoTextFunctions.AutoTextTemplates
            If Template.SourceType = CurrentEntryType Then
                Dim ShowAutoText As Boolean = False
                If (HideText And Template.RTF) Or (HideRTF And Not Template.RTF) Then
                    If Template.System Then
                        If Opt.GetIntegerValue("AutoTextTemplateView", "00") = 2 Then
                            ShowAutoText = False
                        ElseIf AutoTextFunctions.ModifiedSystemVersionExists(Template) Then
                            If Opt.GetIntegerValue("AutoTextTemplateView", "00") = 1 Then
                                ShowAutoText = False
                            Else
                                ShowAutoText = True
                            End If
                        Else
                            ShowAutoText = True
                        End If
                    Else
                        ShowAutoText = True
                    End If
                End If
                If ShowAutoText Then
                    TemplateCount += 1
                    If Template.Title = "Default" Then
                        DefaultCount += 1
                    End If
                End If
            End If
        Next
        ' With AutoTextDefaultOnly set, only visible "Default" templates are counted, but only
        ' when at least one exists; otherwise the full count is returned.
        If DefaultCount > 0 And Opt.GetBooleanValue("AutoTextDefaultOnly", "00") Then
            Return DefaultCount
        Else
            Return TemplateCount
        End If
    End Function
    ''' <summary>
    ''' Returns the first template a source type would offer, using the same visibility filter as
    ''' the count method, or Nothing if none passes.
    ''' </summary>
    Public Function AutoTextTemplateTitleGetFirstThisSource(ByVal CurrentEntryType As String) As clsAutoTextTemplate
        Dim HideText As Boolean = False
        Dim HideRTF As Boolean = False
        If Opt.GetBooleanValue("UseRTFSourceText", "00") Then
            HideText = True
            HideRTF = Not Opt.GetBooleanValue("RTFTemplatesOnly", "00")
        Else
            HideRTF = True
        End If

        Dim ShowDefaultOnly As Boolean = False
        ' The first pass only decides whether a visible "Default" exists. If it does, the second
        ' pass is limited to "Default" titles, and if it does not, the second pass considers every
        ' title.
        If Opt.GetBooleanValue("AutoTextDefaultOnly", "00") Then
            For Each Template In AutoTextFunctions.AutoTextTemplates
                If Template.SourceType = CurrentEntryType And Template.Title = "Default" Then
                    Dim ShowAutoText As Boolean = False
                    If (HideText And Template.RTF) Or (HideRTF And Not Template.RTF) Then
                        If Template.System Then
                            If Opt.GetIntegerValue("AutoTextTemplateView", "00") = 2 Then
                                ShowAutoText = False
                            ElseIf AutoTextFunctions.ModifiedSystemVersionExists(Template) Then
                                If Opt.GetIntegerValue("AutoTextTemplateView", "00") = 1 Then
                                    ShowAutoText = False
                                Else
                                    ShowAutoText = True
                                End If
                            Else
                                ShowAutoText = True
                            End If
                        Else
                            ShowAutoText = True
                        End If
                        If ShowAutoText Then
                            ShowDefaultOnly = True
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        For Each Template In AutoTextFunctions.AutoTextTemplates
            If Template.SourceType = CurrentEntryType And (Not ShowDefaultOnly Or (ShowDefaultOnly And Template.Title = "Default")) Then
                Dim ShowAutoText As Boolean = False
                If (HideText And Template.RTF) Or (HideRTF And Not Template.RTF) Then
                    If Template.System Then
                        If Opt.GetIntegerValue("AutoTextTemplateView", "00") = 2 Then
                            ShowAutoText = False
                        ElseIf AutoTextFunctions.ModifiedSystemVersionExists(Template) Then
                            If Opt.GetIntegerValue("AutoTextTemplateView", "00") = 1 Then
                                ShowAutoText = False
                            Else
                                ShowAutoText = True
                            End If
                        Else
                            ShowAutoText = True
                        End If
                    Else
                        ShowAutoText = True
                    End If
                    If ShowAutoText Then
                        Return Template
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Path of the system AutoText.xml. A development path is swapped for a fixed local settings
    ''' file. A missing file shows the message but the path is still returned.
    ''' </summary>
    Private Function GetAutoTextXMLFilePathSystem() As String
        Dim AutoTextXMLFilePath As String = System.AppDomain.CurrentDomain.BaseDirectory & "AutoText.xml"
        If AutoTextXMLFilePath.Contains("Visual Studio") Then 'To allow development testing
            AutoTextXMLFilePath = "C:\Users\DormeLin\OneDrive\Documents\Ancestral Sources Coding\Versions\Current\Settings\AutoText.xml"
            If Not System.IO.File.Exists(AutoTextXMLFilePath) Then
                AutoTextXMLFilePath = AutoTextXMLFilePath.Replace("DormeLin", "DevUser")
            End If
        End If

        If Not System.IO.File.Exists(AutoTextXMLFilePath) Then
            ASMessageBox("This installation of Ancestral Sources appears to be corrupt as the following file does not exist: " & AutoTextXMLFilePath & ". Ancestral Sources will now close.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
        End If

        Return AutoTextXMLFilePath
    End Function
    ''' <summary>
    ''' Path of the user AutoText.xml in the configured settings folder. If the file is absent, it
    ''' first writes an empty one: a UTF-8 standalone declaration and an "Autotext" root whose
    ''' Version is the application version.
    ''' </summary>
    Private Function GetAutoTextXMLFilePAth() As String

        Dim AutoTextXMLFilePath As String = Opt.GetStringValue("Settings Folder", "00") & "\AutoText.xml"
        If System.IO.File.Exists(AutoTextXMLFilePath) Then Return AutoTextXMLFilePath

        Dim xmlSettings As New XmlDocument
        Dim Declaration As XmlDeclaration = xmlSettings.CreateXmlDeclaration("1.0", "utf-8", "yes")
        Dim SettingsRootNode As XmlElement = xmlSettings.CreateElement("Autotext")
        Dim NewAttr = xmlSettings.CreateAttribute("Version")
        NewAttr.Value = GetApplicationProductVersion()
        SettingsRootNode.Attributes.Append(NewAttr)
        xmlSettings.AppendChild(SettingsRootNode)
        ' The declaration is inserted before the root, because it must be the first node of an XML
        ' document.
        xmlSettings.InsertBefore(Declaration, SettingsRootNode)
        xmlSettings.Save(AutoTextXMLFilePath)
        Return AutoTextXMLFilePath
    End Function

    ''' <summary>
    ''' Builds one "Entry" element in the format that LoadAutoTextTemplateRecord reads back:
    ''' SourceType, Title and RTF ("1"/"0") attributes, plus Modified and Text children. SaveForce
    ''' writes Modified as "0" even for a modified template. The node is created by XMLDoc but not
    ''' attached; the caller inserts it.
    ''' </summary>
    Private Function GetNewAutoTextXMLSettingsNode(ByRef XMLDoc As XmlDocument, ByVal ThisTemplate As clsAutoTextTemplate, Optional SaveForce As Boolean = False) As XmlNode
        Dim NewRecord As XmlElement = XMLDoc.CreateElement("Entry")
        Dim NewAttr = XMLDoc.CreateAttribute("SourceType")
        NewAttr.Value = ThisTemplate.SourceType
        NewRecord.Attributes.Append(NewAttr)
        NewAttr = XMLDoc.CreateAttribute("Title")
        NewAttr.Value = ThisTemplate.Title
        NewRecord.Attributes.Append(NewAttr)
        NewAttr = XMLDoc.CreateAttribute("RTF")
        NewAttr.Value = IIf(ThisTemplate.RTF, "1", "0")
        NewRecord.Attributes.Append(NewAttr)

        Dim CurNode As XmlElement = XMLDoc.CreateElement("Modified")
        If ThisTemplate.Modified And Not SaveForce Then
            CurNode.InnerText = "1"
        Else
            CurNode.InnerText = "0"
        End If
        NewRecord.AppendChild(CurNode)

        CurNode = XMLDoc.CreateElement("Text")
        CurNode.InnerText = ThisTemplate.Template
        NewRecord.AppendChild(CurNode)

        Return NewRecord
    End Function
    ''' <summary>
    ''' Turns one Entry node into a template. It is added to the list when it is a system entry, or
    ''' when it is a user entry with Modified "1"; any other user entry is dropped. TitlePrevious
    ''' starts equal to Title so that a later save finds this entry again. Only "1" sets RTF here.
    ''' </summary>
    Private Sub LoadAutoTextTemplateRecord(ByVal NodeSourceType As String, ByVal NodeTitle As String, ByVal rootNode As XmlNode, ByVal NodeRTF As String, System As Boolean)
        Dim NewAutoTextTemplate As New clsAutoTextTemplate
        NewAutoTextTemplate.SourceType = NodeSourceType
        NewAutoTextTemplate.Title = NodeTitle
        NewAutoTextTemplate.TitlePrevious = NodeTitle
        NewAutoTextTemplate.Save = False
        NewAutoTextTemplate.System = System
        If NodeRTF = "1" Then
            NewAutoTextTemplate.RTF = True
        Else
            NewAutoTextTemplate.RTF = False
        End If
        For Each Node As XmlNode In rootNode.ChildNodes
            Select Case Node.Name
                Case "Text"
                    NewAutoTextTemplate.Template = Node.InnerText
                    If Not NewAutoTextTemplate.RTF Then
                        ' In plain-text templates, "|" in the stored text becomes "%" in memory;
                        ' RTF text is kept as stored.
                        NewAutoTextTemplate.Template = NewAutoTextTemplate.Template.Replace("|", "%")
                    End If
                Case "Modified"
                    ' System templates are never marked Modified, whatever the file says.
                    If Node.InnerText = "1" And System = False Then
                        NewAutoTextTemplate.Modified = True
                    Else
                        NewAutoTextTemplate.Modified = False
                    End If
            End Select
        Next Node
        If System = True Or (System = False AndAlso NewAutoTextTemplate.Modified = True) Then
            If Not System Then
                ' Looks for a system template with the same key, which must already be loaded;
                ' that is why the constructor reads the system file first.
                If FindSourceAutoTextTemplate(NodeSourceType, NodeTitle, NodeRTF, True, False) IsNot Nothing Then
                    NewAutoTextTemplate.ModifiedSystem = True
                Else
                    NewAutoTextTemplate.ModifiedSystem = False
                End If
            End If
            AutoTextTemplates.Add(NewAutoTextTemplate)
        End If
    End Sub
    ''' <summary>
    ''' Replaces the file at filepath with an empty auto-text document whose root holds the
    ''' application version. It returns False, after showing a message, if either the delete or the
    ''' save throws.
    ''' </summary>
    Public Function CreateNewAutoTextXMLFile(ByVal filepath As String) As Boolean

        Try
            System.IO.File.Delete(filepath)
        Catch ex As Exception
            ASMessageBox("Error overwriting AutoText template file. Error: " & ex.Message & ". File: '" & filepath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        End Try

        Dim xmlMain As New XmlDocument
        Dim D1 As XmlDeclaration = xmlMain.CreateXmlDeclaration("1.0", vbNullString, vbNullString)
        D1.Encoding = "UTF-8"
        D1.Standalone = "yes"
        ' On a new document DocumentElement is Nothing, so InsertBefore adds the declaration at
        ' the end; the root is appended after it.
        Dim Root As XmlElement = xmlMain.DocumentElement
        xmlMain.InsertBefore(D1, Root)
        Dim MainNode As XmlNode = xmlMain.CreateElement("Autotext")
        Dim VersionNode As XmlNode = xmlMain.CreateAttribute("value")
        VersionNode.InnerText = GetApplicationProductVersion()
        MainNode.Attributes.Append(VersionNode)
        xmlMain.AppendChild(MainNode)

        Try
            xmlMain.Save(filepath)
            Return True
        Catch ex As Exception
            ASMessageBox("Error overwriting AutoText template file. Error: " & ex.Message & ". File: '" & filepath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' With Save False, reads entries into the list; with Save True, rewrites the file from the
    ''' flagged templates. The System flag picks which set of templates entries are matched against.
    ''' An empty path means the user settings file.
    ''' </summary>
    Public Sub SaveorLoadAutoTextXML(ByVal Save As Boolean, ByVal System As Boolean, Optional ByVal ImportExportFilePath As String = "", Optional JustOverwriteMarkedNodes As Boolean = False)
        Dim FilePath As String = ImportExportFilePath
        If FilePath = "" Then FilePath = GetAutoTextXMLFilePAth()
        If FilePath = "" Then Exit Sub

        Try
            Dim xmlSettings As New XmlDocument 'load the Auto-texts
            xmlSettings.Load(FilePath)
            Dim rootNode As XmlNode = xmlSettings.DocumentElement
            If rootNode.Name <> "Autotext" Then
                ASMessageBox("The auto-text file appears To be corrupt As there isn't an 'Autotext' node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Else
                If ImportExportFilePath = "" And Save = False Then
                    AutoTextTemplatesVersion = rootNode.Attributes("Version").Value
                End If
                Dim NodeSourceType As String = ""
                Dim NodeTitle As String = ""
                Dim i As Long = 0
                ' A Do loop with a manual index is used because children are removed or replaced
                ' while walking; after RemoveChild, i is stepped back so the node that slid into
                ' slot i is not skipped. ReplaceChild keeps the count the same.
                Do While i <= rootNode.ChildNodes.Count - 1
                    Dim NodeRTF As String
                    Dim ChildNode As XmlNode = rootNode.ChildNodes(CInt(i))
                    If ChildNode.Name = "Entry" Then
                        NodeSourceType = ChildNode.Attributes("SourceType").Value
                        NodeTitle = ChildNode.Attributes("Title").Value
                        If ChildNode.Attributes("RTF") IsNot Nothing Then NodeRTF = ChildNode.Attributes("RTF").Value Else NodeRTF = "0"
                        Dim Template = FindSourceAutoTextTemplate(NodeSourceType, NodeTitle, NodeRTF, System, False)
                        If Save Then
                            If Template Is Nothing Then  'Likely template has been renamed during this add-on session (as templates are checked for uniqueness)
                                rootNode.RemoveChild(ChildNode)
                                i -= 1
                            Else
                                ' Only templates flagged Save are rewritten. Afterwards the flag
                                ' is cleared and TitlePrevious is set to the new title, so a
                                ' rename is keyed by its new title from then on.
                                If Template.Save Then
                                    Dim TemplateIndex = AutoTextTemplates.IndexOf(Template)
                                    rootNode.ReplaceChild(GetNewAutoTextXMLSettingsNode(xmlSettings, Template, False), ChildNode)
                                    Template.Save = False
                                    Template.TitlePrevious = Template.Title
                                    AutoTextTemplates(TemplateIndex) = Template
                                End If
                            End If
                        Else
                            ' When loading, an entry is read if no template matches it. If a match
                            ' exists, the entry replaces it either when JustOverwriteMarkedNodes
                            ' is False or when the match is flagged Reset; otherwise the in-memory
                            ' template is kept.
                            If Template Is Nothing OrElse (Template.Title IsNot Nothing AndAlso (Not JustOverwriteMarkedNodes Or (JustOverwriteMarkedNodes And Template.Reset = True))) Then 'If Replaced then use new - so don't load
                                ' The existing template is removed before reloading, so the list
                                ' never holds two copies of one key.
                                If Not Template Is Nothing Then AutoTextTemplates.Remove(Template)
                                LoadAutoTextTemplateRecord(NodeSourceType, NodeTitle, ChildNode, NodeRTF, System)
                            End If
                        End If
                    Else
                        ' Any child other than "Entry" aborts the whole call, so nothing is saved
                        ' even if Save was True.
                        Lanlevo_Sources_Functions.ASMessageBox("The auto-text file appears to be corrupt as the Autotext node contains a child node with name " & ChildNode.Name, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                        Exit Sub
                    End If
                    i += 1
                Loop

                ' Templates still flagged after the walk had no matching Entry, such as new
                ' templates, and are appended as new nodes before the single Save of the file.
                If Save Then
                    For j As Integer = 0 To AutoTextTemplates.Count - 1
                        Dim Template = AutoTextTemplates(j)
                        If Template.Save = True Then
                            rootNode.AppendChild(GetNewAutoTextXMLSettingsNode(xmlSettings, Template, False))
                            Template.Save = False
                            Template.TitlePrevious = Template.Title
                        End If
                    Next
                    xmlSettings.Save(FilePath)
                End If
            End If
            xmlSettings = Nothing
        Catch ex As Exception
            If Save Then
                Lanlevo_Sources_Functions.ASMessageBox("Error: Saving auto-text templates. Changes to auto-text templates were not saved. Error: " & ex.Message & ". Settings File: '" & FilePath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Else
                Lanlevo_Sources_Functions.ASMessageBox("Error: Loading auto-text templates. Error: " & ex.Message & ". Settings File: '" & FilePath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the width list from the options Width1 to Width10; index 0 stays empty so the
    ''' option numbers line up with the list indices.
    ''' </summary>
    Private Sub SetRTFColumnWidths()
        _RTFWidths.Clear()
        _RTFWidths.Add("")
        For i = 1 To 10
            _RTFWidths.Add(Opt.GetStringValue("Width" & i.ToString, "00"))
        Next
    End Sub
    ''' <summary>
    ''' Calls UpdateRTFStyle for the Title, Head and Normal prefixes, the same prefixes used by the
    ''' RTF…ON/OFF fields.
    ''' </summary>
    Public Sub UpdateRTFStyles()
        UpdateRTFStyle("RTFTitle")
        UpdateRTFStyle("RTFHead")
        UpdateRTFStyle("RTFNormal")
    End Sub


End Class
