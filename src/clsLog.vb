Public Class clsLog

    'Class for managing log creation
    Enum EntryTypesEnum

        ''' <summary>
        ''' The numbers are never written to the log; 8 to 18 are not assigned.
        ''' </summary>
        asOther = 0
        asIndividual = 1
        asSource = 2
        asObject = 3
        asFamily = 4
        asNote = 5
        asRepository = 6
        asSourceEdit = 7
        asAddressEdit = 19
        asFAMS = 20
        asFAMC = 21
        asHUSB = 22
        asWIFE = 23
        asCHILD = 24
        asSEX = 25
        asImagesBelow = 26
        asFact = 27
        asAmendedBirth = 28
        asFlag = 29
        asDate = 30
        asFlagRemove = 31
        asCitation = 32
        asNameChange = 33
        asFactDelete = 34
        asCustomID = 35
        asAssociated = 36
        asRepositoryCitation = 37
        asNoteLinkIndividual = 38
        asAmendedFact = 39
        asWitness = 40
        asSourceConvertedToRTF = 41
        asSourceConvertedToTemplate = 42

    End Enum

    Public Class LogEntry
        Public EntryType As EntryTypesEnum
        Public ID As String
        Public NewEntry As Boolean
        Public SubEntries As List(Of LogEntry)
        Public Information As String
    End Class

    'Define the maximum of log entries we can have per file. This needs to be with all the entries that occur within a 
    'single processing of the software (i.e. like a backup amend etc
    Private Const MaxEntriesPerFile As Integer = 200
    Private Const MaxFileSizeInBytes As Long = 1048576 '1mb file size

    Private _LogType As String
    ''' <summary>
    ''' Returns the index of the group for this type and ID, adding an empty group at the end when
    ''' none exists.
    ''' </summary>
    Private Function FindorCreateTopLevelEntry(ByVal EntryType As EntryTypesEnum, ByVal ID As String) As Long

        'Find the index of the top leve Entry Type and ID. If the Id exist, it is not added as a new entry

        'The index in the list of the found top level entry  
        Dim EntryIndex As Long = -1

        'Determine if this entry type and ID already exist in our list of entries
        If TopLevelEntries.Count > 0 Then
            For c As Long = 0 To TopLevelEntries.Count - 1
                ' Both type and ID must match, so the same ID under a different type forms its own
                ' group.
                If TopLevelEntries(c).EntryType = EntryType And TopLevelEntries(c).ID = ID Then
                    EntryIndex = c
                    Exit For
                End If
            Next
        End If

        If EntryIndex = -1 Then
            'The entry was not found. Create a new top level entry
            AddAmendTopLevelEntry(EntryType, ID, "", False)
            ' Valid only because AddAmendTopLevelEntry always appends to the end of the list.
            Return TopLevelEntries.Count - 1 'Return the new entry just added
        Else
            Return EntryIndex 'Return the index of the item that was found with this entry type and ID
        End If


    End Function
    Public Sub AddAmendTopLevelEntry(ByVal EntryType As EntryTypesEnum, ID As String, ByVal Information As String, Optional NewEntry As Boolean = True)

        'Create a new log entry
        Dim NewTopLevelEntry As New LogEntry

        'Set the basic properties of the new log entry
        NewTopLevelEntry.EntryType = EntryType
        NewTopLevelEntry.ID = ID
        NewTopLevelEntry.NewEntry = NewEntry

        ' The lookups below run only when no Information is passed. Val turns a non-numeric ID
        ' into 0.
        If Information = "" Then
            'No information provided. Use basic standard ID and information. To do this we need to use the passed EntryType and ID
            Select Case EntryType

                Case EntryTypesEnum.asIndividual
                    'The ID is the Person's GEDCOM ID (without the @ sign)
                    Information = AncestralSourcesGlobals.GL.NameForenamesSurnameID(Val(ID), AncestralSourcesGlobals.Opt.GetBooleanValue("Custom ID", "00"), "")
                Case EntryTypesEnum.asSource, EntryTypesEnum.asSourceEdit
                    Dim SourceTitle As String = ""
                    Dim SourceAbbrev As String = ""
                    'ID is the source's GEDCOM ID (without the @ sign)
                    AncestralSourcesGlobals.GL.GetSourceTitleAndType(Val(ID), Information, SourceTitle, SourceAbbrev, False, False, False, False, False)

                    'The information is the Source Title (or @I Id if no title) followed by the actual Source Type (Birth, Baptism, etc)
                    If Information = "" And SourceAbbrev <> "" Then Information = SourceAbbrev

                Case EntryTypesEnum.asRepository
                    'The ID is the Repository's GEDCOM ID (without the @ sign)
                    Information = AncestralSourcesGlobals.GL.GetRepositoryName(Val(ID))

                Case EntryTypesEnum.asObject
                    'The information is the the Object path followed by the object Title
                    Dim ObjPath As String = ""
                    Dim ObjTitle As String = ""
                    AncestralSourcesGlobals.GL.GetObjectBasicInformation(Val(ID), ObjPath, ObjTitle, "")
                    Information = ObjTitle & "(" & ObjPath & ")"

                Case EntryTypesEnum.asFact
                    'ID is the event title
                    Information = ID

                Case EntryTypesEnum.asCitation
                    'ID is the event title
                    Information = ID

                Case EntryTypesEnum.asNote 'Don't need a secondary bit of information if it's a note
                    Information = ""

                Case EntryTypesEnum.asAddressEdit
                    Information = ""


                ' Information stays empty for these types.
                Case EntryTypesEnum.asOther, EntryTypesEnum.asFamily

                    'No basic information required

                Case Else
                    ' Unsupported types still get an entry, with empty Information, after the
                    ' message.
                    ASMessageBox(EntryType & " is not supported!")
            End Select

        End If

        'Set the information and subEntries properties of the new log entry
        NewTopLevelEntry.Information = Information
        NewTopLevelEntry.SubEntries = New List(Of LogEntry)

        'Add the new top level  log entry to the top level list
        TopLevelEntries.Add(NewTopLevelEntry)

    End Sub

    ''' <summary>
    ''' Sub entries are grouped under their parent type and ID, so repeated calls for one item share
    ''' a group.
    ''' </summary>
    Public Sub AddSubEntry(ByVal ParentEntryType As EntryTypesEnum, ByVal ParentID As String, ByVal SubEntryType As EntryTypesEnum, ByVal EntryInformation As String)

        'Create a new log entry
        Dim NewSubEntryEntry As New LogEntry

        'Set the basic properties of the new Subentry
        NewSubEntryEntry.EntryType = SubEntryType
        ' ID is a String, so -1 is stored as "-1" and each sub entry is written with an ID
        ' element.
        NewSubEntryEntry.ID = -1
        NewSubEntryEntry.NewEntry = True
        NewSubEntryEntry.Information = EntryInformation

        'Add the new subentry to the toplevel list in the top level entry.

        'First, Find the top level entry (or create it if it's not in the list. That returns the index of the found (or created) top level entry item
        Dim TopLevelIndex As Long
        TopLevelIndex = FindorCreateTopLevelEntry(ParentEntryType, ParentID)

        'Then add the new sub entry the the found (or created) top level entry
        TopLevelEntries(TopLevelIndex).SubEntries.Add(NewSubEntryEntry)

    End Sub

    Private EntryID As Long 'Starts at 1 when a new log file is created and incremented each time a Log entry is added to the log file for tracking purposes
    Private _DateTime As Date 'The time the log file was created/written

    Private _FileName As String 'File that is being proccessed
    Private TopLevelEntries As New List(Of LogEntry) 'List of Log entries. 1st level is the type (can be amend or backup), 2nd level is the actual log entry

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only the entries are removed. The log type, file name, time and EntryID are kept for the
    ''' next save.
    ''' </summary>
    Public Sub Clear()
        'Create a new Log file
        TopLevelEntries.Clear()
    End Sub

    Public Sub SetMainLogInfo(ByVal LogType As String, ByVal Filename As String)

        'Record the type of log (backup or amend) and the name of the file being backed up (or the main file that is being amended)
        _LogType = LogType

        _FileName = Filename

        'Record the time the log is being created
        _DateTime = Now()

    End Sub
    ''' <summary>
    ''' Returns True when a new file is needed: the file is too large, holds the maximum entries,
    ''' has an unexpected layout or cannot be read. Otherwise EntryID is set to follow on.
    ''' </summary>
    Private Function CheckLogFileFull(ByVal Filepath As String) As Boolean

        'Returns true if log file is full, false if not
        Dim XMLDoc As New Xml.XmlDocument
        Try

            'First make sure that the file is not over 1Mb in size. If it is, we simply return true so a new file is created
            'This could occur when many backups are made without amendments, as each backup Info is added to the previous one and could create a huge file
            If FileIO.FileSystem.GetFileInfo(Filepath).Length > MaxFileSizeInBytes Then
                Return True
            End If

            'Check an existing log file does not have more than the maximum number of entries
            XMLDoc.Load(Filepath)
            ' The chain relies on the layout CreateNewXMLLogFile writes: XML declaration first,
            ' then the LogEntries root. Its first child is the newest Entry, since SaveToXML
            ' prepends, and EntryID is that entry's first element. If the root has no Entry yet,
            ' this throws, and the Catch returns True so a new file is made.
            Dim FirstEntry As Xml.XmlNode = XMLDoc.FirstChild.NextSibling.FirstChild.FirstChild
            If FirstEntry.Name = "EntryID" Then

                Dim LastEntryID As Integer = Val(FirstEntry.InnerText)
                If LastEntryID < MaxEntriesPerFile Then
                    'The most recent log entry is less then the max allowed, so we will save to this file and save the last ID as 1 less than the next one so as to be sequential
                    EntryID = LastEntryID + 1
                    Return False
                Else
                    'The last Entry attempt to save is with the next sequential name
                    Return True
                End If
            Else
                ASMessageBox("The current log file does not appear to be in the correct format. Ancestral Sources will attempt to create a new one instead. File: " & Filepath & " Error: Does not include EntryID")
                XMLDoc = Nothing
                Return True
            End If



        Catch ex As Exception
            'Cannot read the file to get next Entry, so sa new file next ime
            ASMessageBox("An error occurred accessing the most recent log file. Ancestral Sources will attempt to create a new one instead. File: " & Filepath & " Error: " & ex.Message)
            Return True
        End Try

    End Function
    ''' <summary>
    ''' Returns the newest log file that still has room, or a newly created one. It returns an empty
    ''' string only when the folder cannot be created.
    ''' </summary>
    Private Function GetLogFileToSaveTo() As String
        'Proc wil search for the most recent log file in the Log.ASLog Folder. If it exists the proc will open the most recent file and determine the number of log entries. This is held in the main tag of the XML file. The TagID is updated in the main tag (increment by one) each time a log file entry is added.

        Dim LogFolderPath As String = AncestralSourcesGlobals.Opt.GetStringValue("Logfile Folder", "00")

        Dim FullPath As String = ""

        'If the Log Directory does not exist, try to create it
        If Not FileIO.FileSystem.DirectoryExists(LogFolderPath) Then
            Try
                FileIO.FileSystem.CreateDirectory(LogFolderPath)
            Catch ex As Exception
                ASMessageBox("Error: The Log folder '" & LogFolderPath & "' does not exist and an error occurred when attempting to create it: " & ex.Message & " : The changes have not been logged", , MessageBoxIcon.Error)
                ' An empty path tells SaveToXML to skip writing.
                Return (FullPath)
            End Try
        End If

        'Now get all Log files in the directory
        Dim FileList() As String = System.IO.Directory.GetFiles(LogFolderPath, "ASLogFrom*.xml", System.IO.SearchOption.TopDirectoryOnly)

        Dim CreateNewFile As Boolean = True
        If FileList.Length > 0 Then
            'Open the most recent log file and check the number of entries
            Array.Sort(FileList)
            'The most recent file is the last element in the array 
            FullPath = FileList(FileList.GetUpperBound(0))
            'Check we can write to it and that the number of entries is below the maximum
            CreateNewFile = CheckLogFileFull(FullPath)

        End If

        ' CreateNewFile is also True when the newest file could not be read or has no EntryID.
        If CreateNewFile Then 'CreateNewFile will be True if there are no log files at all, or if the most recent log file is full
            FullPath = CreateNewXMLLogFile(LogFolderPath)
        End If


        Return (FullPath)

    End Function

    ''' <summary>
    ''' Writes a file holding only an empty LogEntries root and restarts numbering at 1.
    ''' </summary>
    Private Function CreateNewXMLLogFile(ByVal FolderPath As String) As String

        'reset the ID to 1
        EntryID = 1

        'Create a new Log file
        Dim FullFilePath As String = FolderPath & "\" & "ASLogFrom" & Format(_DateTime, "yyyy-MM-dd HHmm") & ".xml"
        'If a file with this name already exists, the next free minute names it, so that it is not written over, still sorts after it and keeps the name form the log viewer lists
        Dim NameTime As Date = _DateTime
        Do While FileIO.FileSystem.FileExists(FullFilePath)
            NameTime = NameTime.AddMinutes(1)
            FullFilePath = FolderPath & "\" & "ASLogFrom" & Format(NameTime, "yyyy-MM-dd HHmm") & ".xml"
        Loop

        Dim myXMLTextWriter As System.Xml.XmlTextWriter = New System.Xml.XmlTextWriter(FullFilePath, System.Text.Encoding.UTF8)
        myXMLTextWriter.Formatting = System.Xml.Formatting.Indented
        myXMLTextWriter.Indentation = 4
        myXMLTextWriter.WriteStartDocument(True)
        myXMLTextWriter.WriteStartElement("LogEntries")
        myXMLTextWriter.WriteEndElement()
        myXMLTextWriter.WriteEndDocument()
        myXMLTextWriter.Flush()
        myXMLTextWriter.Close()

        Return (FullFilePath)

    End Function
    Private Sub AddSubEntries(ByRef SubEntry As LogEntry, ByRef XMLDoc As Xml.XmlDocument, ByRef parent As Xml.XmlElement)

        Dim newElement, newElement2 As Xml.XmlElement
        newElement = XMLDoc.CreateElement("SubEntry")
        parent.AppendChild(newElement)

        newElement2 = XMLDoc.CreateElement("EntryType")
        ' The member name is written, not its number, so renaming a member changes what new
        ' entries record.
        newElement2.InnerText = SubEntry.EntryType.ToString
        newElement.AppendChild(newElement2)

        ' The ID element is left out when the ID is empty.
        If SubEntry.ID <> "" Then
            newElement2 = XMLDoc.CreateElement("ID")
            newElement2.InnerText = SubEntry.ID
            newElement.AppendChild(newElement2)
        End If

        newElement2 = XMLDoc.CreateElement("NewEntry")
        newElement2.InnerText = SubEntry.NewEntry.ToString
        newElement.AppendChild(newElement2)

        newElement2 = XMLDoc.CreateElement("Information")
        ' Information must not be Nothing, or this throws. SaveToXML catches the error and no
        ' entry is written.
        newElement2.InnerText = SubEntry.Information.ToString
        newElement.AppendChild(newElement2)

        'Create a subentry for any further sub-log entries
        If Not SubEntry.SubEntries Is Nothing Then
            If SubEntry.SubEntries.Count > 0 Then
                Dim NextSubEntry As LogEntry
                For Each NextSubEntry In SubEntry.SubEntries
                    ' The recursion writes nesting of any depth, not only the two levels kept in
                    ' TopLevelEntries.
                    AddSubEntries(NextSubEntry, XMLDoc, newElement)
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds one Entry element holding the header fields and every group collected since the last
    ''' Clear.
    ''' </summary>
    Private Function GetXMLLogEntry(ByRef XMLDoc As Xml.XmlDocument) As Xml.XmlElement

        'Creates an xmlelement containing the log entry
        Dim newElement, newElement2 As Xml.XmlElement

        newElement = XMLDoc.CreateElement("Entry")

        newElement2 = XMLDoc.CreateElement("EntryID")
        newElement2.InnerText = EntryID
        newElement.AppendChild(newElement2)

        newElement2 = XMLDoc.CreateElement("LogType")
        newElement2.InnerText = _LogType
        newElement.AppendChild(newElement2)

        newElement2 = XMLDoc.CreateElement("Filename")
        newElement2.InnerText = _FileName
        newElement.AppendChild(newElement2)

        newElement2 = XMLDoc.CreateElement("DateTime")
        ' This uses the current culture's date format, so the text can differ between machines.
        newElement2.InnerText = _DateTime.ToString.Trim
        newElement.AppendChild(newElement2)

        'Create a subentry for each Top Level Log Entry
        If Not TopLevelEntries Is Nothing Then
            If TopLevelEntries.Count > 0 Then
                Dim NextTopLevel As LogEntry
                For Each NextTopLevel In TopLevelEntries
                    AddSubEntries(NextTopLevel, XMLDoc, newElement)
                Next
            End If
        End If

        Return newElement

    End Function

    Private Function GetXMLLogEntryText() As String

        'Creates a string containing the log entry
        Dim ln As String = System.Environment.NewLine
        Return "<Person> <Name>Bob" & Now().ToString & "</Name>" & ln & " <Owner>whatever</Owner>" & ln & " </Person>"

    End Function

    Public Sub SaveToXML()

        'Get the XML file to save to. This will create a new log file if required
        Dim FilePath As String = ""
        Try
            FilePath = GetLogFileToSaveTo()
            If FilePath <> "" Then 'Blank means we have not been able to create the log file for some reason. The function above would have advised the user
                'We now have a valid log file to write to so do it
                Dim XMLDoc As New Xml.XmlDocument
                XMLDoc.Load(FilePath)
                ' Prepend, not append, so the newest entry stays first where CheckLogFileFull
                ' reads the last EntryID.
                XMLDoc.DocumentElement.PrependChild(GetXMLLogEntry(XMLDoc))
                ' The whole file is reloaded and rewritten on every save. The size limit keeps
                ' this bounded.
                XMLDoc.Save(FilePath)

            End If
        Catch ex As Exception
            ASMessageBox("Error: creating log entry. A log entry will not be created. Error: " & ex.Message & ". Log File: '" & FilePath, , MessageBoxIcon.Error)
        End Try
    End Sub


End Class
