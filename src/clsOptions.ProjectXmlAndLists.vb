' Builds the project-options XML and converts image paths to and from paths relative to the GEDCOM
' media folder. It also defines the custom list record, which writes itself to List XML and reads
' it back, and small structures for census flags, search terms, install info, census image paths
' and option values. The three sub-node builders read the shared _options, ImagePathList,
' ProjectOptionOtherComputers and ComputerName state. Each of them appends Key elements to a
' caller-supplied parent node, and every Value element comes from CreateProjectOptionsEntry.
' ConvertFromMediaPath undoes ConvertToMediaPath when a relative media path is read back.
Imports Microsoft.Win32
Imports DB = AncestralSources.modDatabase
Imports SD = AncestralSources.modSQLite
Imports System.ComponentModel

Partial Public Class clsOptions

    ''' <summary>
    ''' One option entry kept for another computer; Key is the Key element it belongs under, either
    ''' a two-digit sub-key such as "03" or "Census Image Paths", so it can be written out again
    ''' under that same Key.
    ''' </summary>
    Private Structure strucProjectOptionOtherComputerSettings
        Public Key As String
        Public Name As String
        Public Value As String
        Public Computer As String 'The computer from which the entry came from
    End Structure

    'Options Functions

    Private Sub CreateProjectOptionsXMLSubNode(ByRef n As Xml.XmlNode, ByRef XMLDoc As Xml.XmlDocument)
        'Create all the project options xml
        Dim SubKeyIndex As Integer
        Dim SubKey As String
        Dim Node As Xml.XmlNode
        Dim AttributeNode As Xml.XmlAttribute

        ' Nine Key elements, "00" through "08", because ToString("00") pads to two digits; each
        ' sub-key is prefixed to the _options names, so "03" reads "03ImagePath".
        For SubKeyIndex = 0 To 8
            SubKey = SubKeyIndex.ToString("00")
            Node = XMLDoc.CreateElement("Key")
            AttributeNode = XMLDoc.CreateAttribute("Name")
            AttributeNode.Value = SubKey
            Node.Attributes.Append(AttributeNode)
            n.AppendChild(Node)

            ' Entries without a Computer attribute hold the project default values.
            Node.AppendChild(CreateProjectOptionsEntry(XMLDoc, "ImagePath", _options(SubKey & "ImagePath").strvalue, False))
            Node.AppendChild(CreateProjectOptionsEntry(XMLDoc, "CopyToImagePath", _options(SubKey & "CopyToImagePath").strvalue, False))

            ' The same two values are written again, tagged with this computer's name, so the file
            ' keeps a per-computer copy alongside the default.
            Node.AppendChild(CreateProjectOptionsEntry(XMLDoc, "ImagePath", _options(SubKey & "ImagePath").strvalue, True, ComputerName))
            Node.AppendChild(CreateProjectOptionsEntry(XMLDoc, "CopyToImagePath", _options(SubKey & "CopyToImagePath").strvalue, True, ComputerName))

            'Add Other Computer Image Path Defaults from Project Defaults tab
            For Each pocs In ProjectOptionOtherComputers
                If pocs.Key = SubKey And (pocs.Name = "ImagePath" Or pocs.Name = "CopyToImagePath") Then
                    Node.AppendChild(CreateProjectOptionsEntry(XMLDoc, pocs.Name, pocs.Value, True, pocs.Computer))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes one "Census Image Paths" Key holding every entry of ImagePathList twice, untagged and
    ''' tagged with this computer, then the stored entries from other computers for that Key.
    ''' </summary>
    Private Sub CreateProjectOptionsXMLSubNodeCensusImagePaths(ByRef n As Xml.XmlNode, ByRef XMLDoc As Xml.XmlDocument)
        'Create all the project options xml
        Dim Node As Xml.XmlNode
        Dim AttributeNode As Xml.XmlAttribute
        Node = XMLDoc.CreateElement("Key")
        AttributeNode = XMLDoc.CreateAttribute("Name")
        AttributeNode.Value = "Census Image Paths"
        Node.Attributes.Append(AttributeNode)
        n.AppendChild(Node)

        'This computer
        For Each p As strucCensusImagePath In ImagePathList
            Node.AppendChild(CreateProjectOptionsEntry(XMLDoc, p.Name, p.Value, False))
            Node.AppendChild(CreateProjectOptionsEntry(XMLDoc, p.Name, p.Value, True, ComputerName))
        Next

        'Other computers
        For Each pocs In ProjectOptionOtherComputers
            If pocs.Key = "Census Image Paths" Then
                Node.AppendChild(CreateProjectOptionsEntry(XMLDoc, pocs.Name, pocs.Value, True, pocs.Computer))
            End If
        Next
    End Sub

    Private Sub CreateProjectOptionsXMLSubNodeGeneralSettings(ByRef n As Xml.XmlNode, ByRef XMLDoc As Xml.XmlDocument)
        'Create all the project options xml
        Dim Node As Xml.XmlNode
        Dim AttributeNode As Xml.XmlAttribute

        Dim Value1 As Integer
        ' The setting is read under key "00"; when it is 0 the method returns before creating the
        ' "Project Settings" Key, so that Key is absent from the XML.
        Value1 = Opt.GetIntegerValue("ImageCopyRememberProjectSetting", "00")
        If Value1 = 0 Then Exit Sub
        Node = XMLDoc.CreateElement("Key")
        AttributeNode = XMLDoc.CreateAttribute("Name")
        AttributeNode.Value = "Project Settings"
        Node.Attributes.Append(AttributeNode)
        n.AppendChild(Node)

        Node.AppendChild(CreateProjectOptionsEntry(XMLDoc, "ImageCopyRememberProjectSetting", CStr(Value1), False))
    End Sub

    ''' <summary>
    ''' Returns a Value element with Name and Value attributes, plus a Computer attribute only when
    ''' ComputerEntry is True; Value always passes through ConvertToMediaPath first.
    ''' </summary>
    Private Function CreateProjectOptionsEntry(ByRef XMLDoc As Xml.XmlDocument, Name As String, Value As String, ComputerEntry As Boolean, Optional Computer As String = "") As Xml.XmlNode
        Dim AttributeNode As Xml.XmlAttribute
        CreateProjectOptionsEntry = XMLDoc.CreateElement("Value")
        AttributeNode = XMLDoc.CreateAttribute("Name")
        AttributeNode.Value = Name
        CreateProjectOptionsEntry.Attributes.Append(AttributeNode)
        AttributeNode = XMLDoc.CreateAttribute("Value")
        AttributeNode.Value = Value
        AttributeNode.Value = ConvertToMediaPath(AttributeNode.Value)
        CreateProjectOptionsEntry.Attributes.Append(AttributeNode)
        If ComputerEntry Then
            AttributeNode = XMLDoc.CreateAttribute("Computer")
            AttributeNode.Value = Computer
            CreateProjectOptionsEntry.Attributes.Append(AttributeNode)
        End If
    End Function

    ''' <summary>
    ''' Compares case-insensitively the first Len(parent)+6 characters with parent + "\media". With
    ''' parent "C:\Fam" and path "C:\Fam\Media\a.jpg", the first 13 characters match, and Right
    ''' keeps 18 - 7 = 11 characters, "Media\a.jpg". An empty parent path returns the input
    ''' unchanged.
    ''' </summary>
    Private Function ConvertToMediaPath(ByVal FilePath As String) As String
        'Convert file path to media path if contained relative media path
        If CurrentGEDCOMMediaParentPath <> "" And LCase(Left(FilePath, Len(CurrentGEDCOMMediaParentPath) + 6)) = LCase(CurrentGEDCOMMediaParentPath) + "\media" Then
            ConvertToMediaPath = Right(FilePath, Len(FilePath) - (Len(CurrentGEDCOMMediaParentPath) + 1))
        Else
            ConvertToMediaPath = FilePath
        End If
    End Function

    ''' <summary>
    ''' Prefixes the parent path with a backslash only when the input starts with "media" in any
    ''' case and DirectoryExists is true for the combined path; otherwise the input is returned
    ''' unchanged.
    ''' </summary>
    Private Function ConvertFromMediaPath(ByVal FilePath As String) As String
        'Convert media path to file path if contained relative media path and exists
        If CurrentGEDCOMMediaParentPath <> "" And LCase(Left(FilePath, 5)) = "media" _
            AndAlso FileIO.FileSystem.DirectoryExists(CurrentGEDCOMMediaParentPath + "\" + FilePath) Then
            ConvertFromMediaPath = CurrentGEDCOMMediaParentPath + "\" + FilePath
        Else
            ConvertFromMediaPath = FilePath
        End If
    End Function

    'Custom Lists 
    Public Class ASListRecord
        ''' <summary>
        ''' Title is also the text returned by ToString.
        ''' </summary>
        Public Title As String
        Public Description As String = ""
        Public Sort As Boolean = True
        Public Item As New List(Of String)
        Public System As Boolean = False
        Public Save As Boolean = False
        Public Overrides Function ToString() As String
            Return Title
        End Function

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Lists built by this constructor get Save = True, while lists loaded through
        ''' ModifyFromXML get Save = False.
        ''' </summary>
        Public Sub New(newTitle As String, newDescription As String, newItemList As String(), Optional newSort As Boolean = True, Optional newSystem As Boolean = False)
            Title = newTitle
            Description = newDescription
            Sort = newSort
            System = newSystem
            Item.AddRange(newItemList)
            Save = True
        End Sub

        Public Sub New(ListNode As Xml.XmlNode)
            ModifyFromXML(ListNode)
        End Sub

        Public Sub ModifyFromXML(ListNode As Xml.XmlNode)
            ' The title is read from the first attribute by position, matching the single Title
            ' attribute that GetNewXMLListSettingsNode writes; a node with no attributes throws.
            Title = ListNode.Attributes(0).Value
            ' Child elements that are missing leave the current values in place, and unknown child
            ' names are ignored.
            For Each n As Xml.XmlNode In ListNode.ChildNodes
                If n.Name = "Description" Then
                    Description = n.InnerText
                ElseIf n.Name = "Sort" Then
                    ' Any text other than "0" counts as True, which reads the "1"/"0" written by
                    ' GetNewXMLListSettingsNode.
                    Sort = n.InnerText <> "0"
                ElseIf n.Name = "System" Then
                    System = n.InnerText <> "0"
                ElseIf n.Name = "Items" Then
                    ' The Items element replaces the whole list instead of merging with it.
                    Item.Clear()
                    For Each ListItemNode As Xml.XmlNode In n.ChildNodes
                        Item.Add(ListItemNode.InnerText)
                    Next
                End If
            Next
            Save = False
        End Sub

        ''' <summary>
        ''' Writes the layout that ModifyFromXML reads back: a List element with a Title attribute
        ''' and Description, Sort, System and Items children, with Sort and System as "1" or "0";
        ''' Save is not written.
        ''' </summary>
        Public Function GetNewXMLListSettingsNode(ByRef XMLDoc As Xml.XmlDocument) As Xml.XmlNode
            Dim node As Xml.XmlNode
            Dim NodeAttrib As Xml.XmlAttribute
            ' ItemsNode is typed Object, so the AppendChild call below is resolved at run time.
            Dim ItemsNode As Object
            Dim NodeElement As Xml.XmlElement

            'Write List
            node = XMLDoc.CreateElement("List")
            NodeAttrib = XMLDoc.CreateAttribute("Title")
            NodeAttrib.Value = Title
            node.Attributes.Append(NodeAttrib)

            NodeElement = XMLDoc.CreateElement("Description")
            NodeElement.InnerText = Description
            node.AppendChild(NodeElement)

            NodeElement = XMLDoc.CreateElement("Sort")
            NodeElement.InnerText = If(Sort, "1", "0")
            node.AppendChild(NodeElement)

            NodeElement = XMLDoc.CreateElement("System")
            NodeElement.InnerText = If(System, "1", "0")
            node.AppendChild(NodeElement)

            ItemsNode = XMLDoc.CreateElement("Items")
            node.AppendChild(ItemsNode)

            For Each ListItem As String In Item
                NodeElement = XMLDoc.CreateElement("Item")
                NodeElement.InnerText = ListItem
                ItemsNode.AppendChild(NodeElement)
            Next

            Return node
        End Function
    End Class

    'Special classes used for toolbars and searches
    Public Structure strucCensusFlags
        Public FlagTag As String 'Eg. DATE
        Public FlagName As String 'Eg. Date
        Public Type As String 'Eg. TYPE or TEXT
        Public Country As String 'Eg. United States
        Public Year As String 'Eg. 1840
        ''' <summary>
        ''' The flag's display text is FlagName, not FlagTag.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return FlagName
        End Function
    End Structure

    'Temp storage for findstringdialog and findstringtoolbar. Public for sharing
    Public Structure strucSplitStringTypeAndValue
        Public type As String
        Public value As String
        Public Overrides Function ToString() As String
            ' Any type other than "TEXT" or "TYPE" gives an empty string.
            If type = "TEXT" Then
                Return "Source title includes '" & value & "'"
            ElseIf type = "TYPE" Then
                Return "Source type is '" & value & "'"
            End If
            Return ""
        End Function
    End Structure

    'Classes used for autoupdate
    Private Class ASInstallInfo
        Public Version As String
        Public UninstallString As String
        Public ExePath As String
        Public Sub New()
        End Sub
    End Class

    Private Structure strucCensusImagePath
        Public Name As String
        Public Value As String
        Public ThisComputer As Boolean
    End Structure

    'Options Storage. Options named as follows: 
    '   nnstringHeadingstringSubHeading 
    '       Where nn is the starting TabIndex number
    '       Where stringHeading is normally the tabcontrol tab text value
    '       Where stringSubHeading is normally a special heading if on the tab

    'Added this structure to track additions to the _options dictionary
    Public Structure strucOption
        'My.Settings.Getproperty ... can be used to show details of the settings fields
        Public type As Integer '1=string, 2=Boolean,3=integer,4=date time
        ''' <summary>
        ''' The project-options writer reads only strvalue, for example
        ''' _options("00ImagePath").strvalue.
        ''' </summary>
        Public strvalue As String
        Public Booleanvalue As Boolean
        Public intvalue As Integer
        Public DateTimeChanged As Date
        Public SaveSetting As Boolean
        Public SaveToXML As Boolean
    End Structure

End Class
