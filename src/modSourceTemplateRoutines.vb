#Region "Imports"

Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
#End Region

Module modSourceTemplateRoutines
#Region "Variable Declarations"
    ''' <summary>
    ''' List of source templates read from the settings files
    ''' </summary>
    Public SourceTemplateAS As New List(Of clsSourceTemplateAS)
#End Region

#Region "Variable Handling Functions"
    ''' <summary>
    ''' A missing built-in file is fatal: the message is shown and End stops the whole process, so
    ''' callers never get a path that doesn't exist.
    ''' </summary>
    Private Function GetSourceTemplateXMLSystemFilePath() As String
        Dim FullPath As String

        FullPath = AppDomain.CurrentDomain.BaseDirectory & "SourceTemplate.xml"
        If Not File.Exists(FullPath) Then
            ASMessageBox("Unable to access the default Source Template file (" & FullPath & "). Ancestral Sources will now close.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, Nothing)
            End
        End If
        Return FullPath
    End Function

    Private Function GetSourceTemplateXMLFilePath(ByVal CreateIfNotExists As Boolean) As String
        Dim FullPath As String

        ' When the user file is missing, it is created holding only an empty SourceTemplate root
        ' with a Version attribute, so the first load finds no entries.
        FullPath = Opt.GetStringValue("Settings Folder", "00") & "\SourceTemplate.xml"
        If Not File.Exists(FullPath) Then
            'First time access
            'Define the "SourceTemplate" node
            Dim xDoc As New XmlDocument
            Dim xDecl As XmlDeclaration
            xDecl = xDoc.CreateXmlDeclaration("1.0", "utf-8", "yes")
            Dim xNode As XmlElement
            xNode = xDoc.CreateElement("SourceTemplate")
            'Add the version attribute
            Dim xAttr As XmlAttribute
            xAttr = xDoc.CreateAttribute("Version")
            xAttr.Value = GetApplicationProductVersion()
            xNode.Attributes.Append(xAttr)
            xDoc.AppendChild(xNode)
            ' The root is appended first and the declaration is then inserted before it, so the
            ' declaration ends up as the first node of the file.
            xDoc.InsertBefore(xDecl, xNode)
            xDoc.Save(FullPath)
        End If
        Return FullPath
    End Function

    ''' <summary>
    ''' All five keys must match, and the first match in list order wins, so a duplicate later in
    ''' the list is never found.
    ''' </summary>
    Private Function FindSourceTemplateAS(ByVal SourceType As String, ByVal Collection As String, ByVal Name As String, ByVal Category As String, ByVal SubCategory As String) As clsSourceTemplateAS
        For Each TemplateAS As clsSourceTemplateAS In SourceTemplateAS
            If TemplateAS.SourceType = SourceType And TemplateAS.Collection = Collection And TemplateAS.Name = Name And TemplateAS.Category = Category And TemplateAS.SubCategory = SubCategory Then Return TemplateAS
        Next
        Return Nothing
    End Function
#End Region

#Region "XML Saving/Loading"
    ''' <summary>
    ''' The system file is loaded first so that modified entries in the user file with the same five
    ''' keys replace the built-in templates rather than the other way round.
    ''' </summary>
    Public Sub FirstLoad()
        'Load the system variables first because the user file if it exists will over-write them.
        SaveorLoadSourceTemplateXML(False, True, GetSourceTemplateXMLSystemFilePath)
        SaveorLoadSourceTemplateXML(False, False)
    End Sub

    ''' <summary>
    ''' This routine saves or loads the source template XML definitions to/from files
    ''' What it actually does depends on the file path and the Save parameter
    ''' Parameter Use
    ''' FilePath="": Use the filepath based on the opt.getStringvalue("Settings Folder", "00")
    ''' FilePath<>"": General purpose saving
    ''' Save=True: Save
    ''' Save=False: Load
    ''' </summary>
    ''' <param name="Save">Determines whether we are saving or loading source templates</param>
    ''' <param name="System">Determines whether the system file (true) or user file (False) is being used</param>
    ''' <param name="FilePath">Name/path of the file being read/written to. Default "". If "" then use the settings file path</param>
    Public Sub SaveorLoadSourceTemplateXML(ByVal Save As Boolean, ByVal System As Boolean, Optional ByVal FilePath As String = "")
        Dim PreviousVersion As String = ""
        If FilePath = "" Then
            FilePath = GetSourceTemplateXMLFilePath(Save)
        End If
        If FilePath <> "" Then
            Try
                Dim xDoc As XmlDocument
                xDoc = New XmlDocument
                xDoc.Load(FilePath)
                Dim xNode As XmlNode
                xNode = xDoc.DocumentElement
                If xNode.Name <> "SourceTemplate" Then
                    ASMessageBox("The source template file appears to be corrupt as there isn't a 'SourceText' node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                Else
                    'Retrieve its metadata
                    PreviousVersion = xNode.Attributes("Version").Value
                    ' On save, the file's version is only ever raised to the running version,
                    ' never lowered.
                    If Save AndAlso IsLaterVersion(AncestralSourcesVersion, PreviousVersion) Then
                        'The version of the settings file is older than the version of the program using it
                        'Therefore we need to update the version of the file so future compatibility can be determined
                        xNode.Attributes("Version").Value = AncestralSourcesVersion
                    End If
                    Dim SourceType As String = ""
                    Dim Collection As String = ""
                    Dim Name As String = ""
                    Dim Category As String = ""
                    Dim SubCategory As String = ""
                    For I As Long = 0 To xNode.ChildNodes.Count - 1
                        'Nodes may have been removed so stop once past the last one
                        If I > xNode.ChildNodes.Count - 1 Then Exit For
                        Dim xChildNode As XmlNode
                        xChildNode = xNode.ChildNodes(CInt(I))
                        If xChildNode.Name <> "Entry" Then
                            ASMessageBox("The source template file appears to be corrupt as the SourceTemplate node contains a child node with name " & xChildNode.Name, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                            ' Any child other than Entry aborts the whole call, so templates
                            ' already loaded stay loaded and nothing is saved.
                            Exit Sub
                        Else
                            ' A missing key attribute throws and ends the pass through the Catch
                            ' below.
                            SourceType = xChildNode.Attributes("SourceType").Value
                            Collection = xChildNode.Attributes("Collection").Value
                            Name = xChildNode.Attributes("Name").Value
                            Category = xChildNode.Attributes("Category").Value
                            SubCategory = xChildNode.Attributes("SubCategory").Value
                            'Find this soure template f it has been processed already
                            Dim SourceTemplateASFound As clsSourceTemplateAS
                            SourceTemplateASFound = FindSourceTemplateAS(SourceType, Collection, Name, Category, SubCategory)
                            ' In the save pass, entries with no matching template, or an
                            ' unmodified one, are removed. A modified template flagged Save is
                            ' replaced in place, and a modified one not flagged is left as it was.
                            If Save Then
                                'Update pass: Update fOUND file
                                If SourceTemplateASFound Is Nothing Then
                                    'This source template was deleted: Delete it
                                    xNode.RemoveChild(xChildNode)
                                    'Decrement I as all nodes now are one lower
                                    I -= 1
                                Else
                                    'This source template may have been modified: Update it
                                    If Not SourceTemplateASFound.Modified Then
                                        'The SourceTemplate not modified: Now delete the original file node
                                        xNode.RemoveChild(xChildNode)
                                        'Decrement I as all nodes now are one lower
                                        I -= 1
                                    ElseIf SourceTemplateASFound.Save Then
                                        ' Modified is set before GetXMLNode builds the replacement
                                        ' node.
                                        SourceTemplateASFound.Modified = True
                                        xNode.ReplaceChild(SourceTemplateASFound.GetXMLNode(xDoc), xChildNode)
                                        ' Save is cleared here so the append loop below doesn't
                                        ' add this template a second time.
                                        SourceTemplateASFound.Save = False
                                    End If
                                End If
                            Else
                                'Load pass:
                                LoadSourceTemplateRecord(System, SourceTemplateASFound, xChildNode, SourceType, Collection, Name, Category, SubCategory)
                            End If
                        End If
                    Next
                    ' Only templates still flagged Save get appended. These are the ones with no
                    ' existing entry in the file, because matched ones were cleared above.
                    If Save Then
                        'save all new or updated source teamplates to the file
                        'assume that Add + modified + save=Adding the record to the source template; if not won't accept but err on side that it will be saved
                        For Each TemplateAS As clsSourceTemplateAS In SourceTemplateAS
                            If TemplateAS.Save Then
                                TemplateAS.Modified = True
                                xNode.AppendChild(TemplateAS.GetXMLNode(xDoc))
                                TemplateAS.Save = False
                            End If
                        Next
                        xDoc.Save(FilePath)
                    End If
                End If
                xDoc = Nothing
            Catch Ex As Exception
                If Save Then
                    ASMessageBox("Error: Saving Source templates. Changes to source templates were not saved. Error: " & Ex.Message & ". Settings File: '" & FilePath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                Else
                    ASMessageBox("Error: Loading source templates. Error: " & Ex.Message & ". Settings File: '" & FilePath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                End If
            End Try
        End If
    End Sub

    Public Sub LoadSourceTemplateRecord(ByVal System As Boolean, ByVal OriginalSourceTemplate As clsSourceTemplateAS, ByVal RootNode As XmlNode, ByVal SourceType As String, ByVal Collection As String, ByVal Name As String, ByVal Category As String, ByVal SubCategory As String)
        'Override the System flag is we are modifiying a System source template otherwise the custom templates created having the same name as a system template can get deleted on program start up.
        'However if we add a new custom template having the same name as a system template the user code can clash
        If Not System And OriginalSourceTemplate IsNot Nothing AndAlso OriginalSourceTemplate.System Then
            ' A user-file entry that overrides a system template keeps System = True.
            System = True
        End If

        Dim NewSourceTemplateAS As New clsSourceTemplateAS(System, Name, Collection, SourceType, Category, SubCategory)
        'Get the data for this template
        For Each xTemplateNode As XmlNode In RootNode.ChildNodes
            Select Case xTemplateNode.Name
                ' Only the text "1" counts as set. For the Save flag below, the Modified element
                ' has to come before the plain field elements in the entry.
                Case "Modified"
                    'allow the user to modify the system source templates - they will become user modifed source templates
                    If xTemplateNode.InnerText = "1" Then NewSourceTemplateAS.Modified = True
                Case "Deleted"
                    If xTemplateNode.InnerText = "1" Then NewSourceTemplateAS.Deleted = True
                Case "ASField"
                    'Read the attributes for its retain value
                    Dim RetainValue As String
                    Dim Code As String
                    RetainValue = ""
                    Code = ""
                    For Each xAttribute As XmlAttribute In xTemplateNode.Attributes
                        Select Case xAttribute.Name
                            Case "RetainValue"
                                RetainValue = xAttribute.InnerText
                            Case "Code"
                                Code = xAttribute.InnerText
                        End Select
                    Next
                    ' An ASField without a Code attribute drops this whole record, which is never
                    ' added to the list. The caller goes on with the next entry.
                    If Code = "" Then
                        ASMessageBox("Error: Loading source templates. Error: Field name not found in source template setting file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                        Return
                    End If
                    NewSourceTemplateAS.Fields.Add(New clsSourceTemplateAS.clsFieldDefinitionAS(Code, xTemplateNode.InnerText, RetainValue))
                Case Else
                    'Get its retain value if it has it: Should do so only for citation fields
                    Dim RetainValue As String = ""
                    ' RetainValue is read only when it is the element's single attribute. Any
                    ' other attribute layout gives an empty value.
                    If xTemplateNode.Attributes.Count = 1 AndAlso xTemplateNode.Attributes(0).Name = "RetainValue" Then RetainValue = xTemplateNode.Attributes(0).InnerText
                    NewSourceTemplateAS.Fields.Add(New clsSourceTemplateAS.clsFieldDefinitionAS(xTemplateNode.Name, xTemplateNode.InnerText, RetainValue))
                    ' A modified template read from file is flagged for writing on the next save.
                    ' ASField elements don't set this flag.
                    If NewSourceTemplateAS.Modified Then NewSourceTemplateAS.Save = True
            End Select
        Next
        'Delete the old source template record (if its there)
        If OriginalSourceTemplate IsNot Nothing Then
            ' An unmodified record never replaces one that is already loaded. A record with no
            ' existing match is added either way.
            If Not NewSourceTemplateAS.Modified Then Return
            ' Removing and then adding moves a replaced template to the end of the list.
            SourceTemplateAS.Remove(OriginalSourceTemplate)
        End If
        'Add a new or updated record
        SourceTemplateAS.Add(NewSourceTemplateAS)
    End Sub

    Public Sub LinkSourceTemplateASRecords()
        'For each FH source template try to match to an AS one - so then we can recover the link when we start AS
        'first clear all the FH linking IDs
        For Each TemplateAS As clsSourceTemplateAS In SourceTemplateAS
            ' Every FHTemplateID is reset to -1 first, so links from an earlier run can't survive
            ' a rename.
            TemplateAS.LinkChecked = True
            TemplateAS.FHTemplateID = -1
        Next
        'Now establish all the links
        For Each TemplateID As Long In GL.sourcetemplates.Keys
            Dim Template As clsSourceTemplate
            Template = GL.GetSourceTemplateRecord(TemplateID, False, Nothing)
            For Each TemplateAS As clsSourceTemplateAS In SourceTemplateAS
                'If same template type as allowed in FH then can link to it
                If TemplateAS.FHTemplateID = -1 And TemplateAS.Collection = Template.Collection And TemplateAS.Name = Template.Name And TemplateAS.Category = Template.Category And TemplateAS.SubCategory = Template.SubCategory Then
                    TemplateAS.LinkToFHTemplate(TemplateID)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Determine whether all the fields of the citation/repository/source template are populated and return True if so.
    ''' </summary>
    Public Function AllFieldsSaved(Optional ByVal CitationsOnly As Boolean = False) As Boolean
        ' Every Exit Function below therefore returns False.
        AllFieldsSaved = False
        If SourceTemplateToAdd Is Nothing OrElse Not SourceTemplateToAdd.DataSaved Then Exit Function
        'Template specific checks that all the necessary data was entered
        Dim Template As clsSourceTemplate
        Template = GL.GetSourceTemplateRecord(SourceTemplateToAdd.FHTemplateID, False, Nothing)
        For Each FieldDefinition As clsSourceTemplate.clsFieldDefinition In Template.fields
            ' With CitationsOnly False every field is checked. With True, only citation fields are
            ' checked.
            If Not CitationsOnly Or FieldDefinition.Citation Then
                ' A repository field fails unless the repository has an ID above zero or a
                ' non-empty name.
                If FieldDefinition.Type = clsSourceTemplate.stFieldType.RP And (RepositoryToAdd.RepositoryID <= 0 And RepositoryToAdd.Name = "") Then
                    Exit Function
                End If
                Dim Field As clsSourceTemplateAS.clsFieldDefinitionAS
                Field = SourceTemplateToAdd.GetField(FieldDefinition.Code)
                ' A blank field still counts as filled if the user edited it, so a value cleared
                ' on purpose is accepted.
                If Field.GetDisplayData = "" And Not Field.Edited Then
                    Exit Function
                End If
            End If
        Next
        Return True
    End Function

#End Region

End Module
