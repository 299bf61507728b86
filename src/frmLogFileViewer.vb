' Lists the XML log files in the configured log folder, loads the one picked, and lets the user
' page through its entries, either all of them or those of one log type. Picking a file in
' ddlFiles parses it into XMLCurrentDoc and fills ddlSourceType with a 'Show All' item plus one
' item per entry-type name. Each of those items holds a count and the first matching entry node.
' Picking a type shows that node, and Prev/Next then step through sibling entry nodes from
' CurrentXMLEntryNode, skipping entries of other types, while CurrentEntryPos and the item's count
' drive the position label and button states. Each entry is rendered by recursing through its
' SubEntry elements and turning each coded record into a line of text.
Imports System.IO
Imports System.Xml

Public Class frmLogFileViewer

    ''' <summary>
    ''' 1-based position of the shown entry among the selected type's entries. 0 means nothing is
    ''' shown, and UpdateNextPrevEntryDisplay then disables both Prev and Next.
    ''' </summary>
    Dim CurrentEntryPos As Integer = 0
    ''' <summary>
    ''' Entry node now on screen; Prev/Next step from it through its siblings, so it is set whenever
    ''' ddlSourceType_SelectedIndexChanged shows a type's first node.
    ''' </summary>
    Dim CurrentXMLEntryNode As XmlNode = Nothing

    ''' <summary>
    ''' Title of the placeholder item used when the folder holds no matching files; its empty path
    ''' is what ddlFiles_SelectedIndexChanged tests for.
    ''' </summary>
    Const NoLogFileMessage = "<No Log Files to view>"

    ''' <summary>
    ''' Parsed log for the file chosen in ddlFiles; replaced on each file selection.
    ''' </summary>
    Private XMLCurrentDoc As XmlDocument

#Region "Form event handlers"
    Private Sub frmLogFileViewer_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmLogFileViewer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Pairs with Opt.LoadFormSize in the Shown handler so the form reopens at its saved size.
        Opt.SaveFormSize(Me, False, True)
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp("130", HelpNavigator.Topic, True)
    End Sub

    Private Sub frmLogFileViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddDpiHandler(Me, "frmLogFileViewer_DpiChanged", "DpiChanged", Me)

        'are we being run under the control of someone who wants to check control positioning?
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        SetColours()
        SetIcon(Me)
        SetFormFont(Me, ASFont, False)

        ' Cleared before DisplayFileTitles, because that method ends by selecting item 0, which
        ' raises ddlFiles_SelectedIndexChanged and loads the first file straight away.
        XMLCurrentDoc = Nothing
        DisplayFileTitles()

    End Sub

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' F1 acts like the Help button, passing Nothing as the event arguments.
        If e.KeyCode = Keys.F1 Then
            cmdHelp_Click(sender, Nothing)
        End If
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        ToolStrip1.BackColor = ColourSchemeCurrent.ColourPanel
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub
#End Region

    Private Sub DisplayFileTitles()
        Dim FolderPath As String

        FolderPath = Opt.GetStringValue("Logfile Folder", "00")

        ddlFiles.Items.Clear()

        ' A missing folder is created; if that throws, the user is told and the method exits with
        ' ddlFiles left empty.
        If FileIO.FileSystem.DirectoryExists(FolderPath) = False Then
            Try
                FileIO.FileSystem.CreateDirectory(FolderPath)
            Catch ex As Exception
                ASMessageBox("Error: The Log folder '" & FolderPath _
                             & "' does not exist and an error occurred when attempting to create it: " & ex.Message,
                             "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information,
                             MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub

            End Try
        End If

        ' Only the top folder is searched, and only names starting ASLogFrom with an .xml
        ' extension are returned.
        Dim FilesInLogDirectory As Array = Directory.GetFiles(FolderPath, "ASLogFrom*.xml",
                                                             System.IO.SearchOption.TopDirectoryOnly)

        Dim AcceptableDropDownWidth As Integer

        Dim Graphic As Graphics = Me.CreateGraphics
        ' 75 pixels is the floor; it only grows to fit the widest title measured below.
        AcceptableDropDownWidth = 75
        Dim NewDropDownWidth As Integer = 0

        If FilesInLogDirectory.Length > 0 Then

            ' Names are sorted ascending and then walked from the upper bound down, so the
            ' last-sorting name is listed first; for names in the layout below, that puts the
            ' latest log at the top.
            Array.Sort(FilesInLogDirectory)

            Dim strc As String = ""
            Dim Month As Integer = 0
            For i As Long = FilesInLogDirectory.GetUpperBound(0) To FilesInLogDirectory.GetLowerBound(0) Step -1
                Dim LogFileItem As strucLogFileListItem
                LogFileItem.Filepath = FilesInLogDirectory(i)
                strc = FileIO.FileSystem.GetName(LogFileItem.Filepath)
                ' Names must be exactly 28 characters and are cut by fixed position: 9–12 year,
                ' 14–15 month, 17–18 day, 20–21 hour, 22–23 minute, giving a title like "Log from
                ' DD Mon YYYY HH:MM". Names of any other length are left out without notice.
                If Len(strc) = 28 Then
                    If IsNumeric(strc.Substring(15, 2)) Then
                        ' Val yields 0 for text without leading digits, so the 1–12 test below
                        ' drops such names as well.
                        Month = Val(strc.Substring(14, 2))
                        If Month >= 1 And Month <= 12 Then
                            LogFileItem.Title = "Log from " & strc.Substring(17, 2) & " " &
                                            MonthName(Month, True).Trim & " " &
                                            strc.Substring(9, 4) & " " & strc.Substring(20, 2) & ":" &
                                            strc.Substring(22, 2)
                            ' The whole structure is added, so the selected item later gives back
                            ' both the shown title and the full path.
                            ddlFiles.Items.Add(LogFileItem)

                            ' Width in pixels for the dropdown's font; the +1 absorbs truncation
                            ' by CInt.
                            NewDropDownWidth = CInt(Graphic.MeasureString(LogFileItem.Title, ddlFiles.Font).Width) + 1
                            If NewDropDownWidth > AcceptableDropDownWidth Then
                                AcceptableDropDownWidth = NewDropDownWidth
                            End If
                        End If
                    End If
                End If
            Next


        Else
            ' With no files at all, a placeholder keeps the list non-empty, and the width is set
            ' to fit that text exactly.
            Dim LogFileItem As strucLogFileListItem
            LogFileItem.Title = NoLogFileMessage
            LogFileItem.Filepath = ""
            ddlFiles.Items.Add(LogFileItem)
            AcceptableDropDownWidth = CInt(Graphic.MeasureString(NoLogFileMessage, ddlFiles.Font).Width) + 1
        End If

        Graphic.Dispose()

        ' Both the dropdown width and the control width only ever grow here; the control is kept
        ' 15 pixels wider than the list.
        If ddlFiles.DropDownWidth < AcceptableDropDownWidth Then
            ddlFiles.DropDownWidth = AcceptableDropDownWidth
            ddlFiles.Width = AcceptableDropDownWidth + 15
        End If

        ' Selecting index 0 raises SelectedIndexChanged, which loads the top file or, for the
        ' placeholder, resets the entry display. If files exist but none fit the name layout, the
        ' list stays empty and nothing is selected.
        If ddlFiles.Items.Count > 0 Then ddlFiles.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' List item for ddlFiles; ToString supplies the text the combo shows.
    ''' </summary>
    Private Structure strucLogFileListItem

        Dim Title As String
        Dim Filepath As String


        Public Overrides Function ToString() As String

            Return Title
        End Function
    End Structure

    Private Sub ddlFiles_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles ddlFiles.SelectedIndexChanged

        If ddlFiles.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim ChosenLogFile As strucLogFileListItem = CType(ddlFiles.SelectedItem, strucLogFileListItem)

        If Not XMLCurrentDoc Is Nothing Then
            XMLCurrentDoc = Nothing
        End If

        ' An empty path marks the placeholder item, so no document is loaded.
        If Not ChosenLogFile.Filepath = "" Then

            XMLCurrentDoc = New XmlDocument

            Try
                'load the xml log file
                XMLCurrentDoc.Load(ChosenLogFile.Filepath)
                ' If Load or the list fill throws, the catch clears the type list and entry text
                ' and sets the position to 0 so both buttons disable.
                FillddlSourceType()

            Catch ex As Exception
                ASMessageBox("There was an error loading up this log file. Error: " & ex.Message & ". Log File: '" _
                             & ChosenLogFile.Filepath,
                             "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information,
                             MessageBoxDefaultButton.Button1, Nothing)

                ddlSourceType.Items.Clear()
                txtEntryText.Text = ""
                CurrentEntryPos = 0
                UpdateNextPrevEntryDisplay()
                Exit Sub
            End Try


        Else
            'no logfile was selected
            CurrentEntryPos = 0
            UpdateNextPrevEntryDisplay()

        End If
    End Sub

    Private Sub FillddlSourceType()

        ddlSourceType.Items.Clear()
        ddlSourceType.SelectedIndex = -1

        ' Takes the document's second top-level node as the root, which assumes the first is the
        ' XML declaration; each child of that root is one log entry.
        Dim TopNode As XmlNode = XMLCurrentDoc.FirstChild.NextSibling

        'find all the entrytype nodes

        For Each Node As XmlNode In TopNode.ChildNodes
            For Each SubNode As XmlNode In Node.ChildNodes
                ' Each LogType child of an entry counts that entry once under 'Show All' and once
                ' under its type name.
                If SubNode.Name = "LogType" Then
                    AddEditddlSourceTypeEntry(SubNode.InnerText, Node)
                End If
            Next SubNode
        Next Node

        'finally, display the first actual entry
        If ddlSourceType.Items.Count > 0 Then
            ' 'Show All' is index 0, because the first counted entry adds it before its own type.
            ' Selecting it raises ddlSourceType_SelectedIndexChanged, which shows the first entry.
            ddlSourceType.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Counts one entry under 'Show All' and under its display name, creating either item on first
    ''' sight with EntryNode as its first node. E.g. entries typed A, B, A give Show All 3 (first
    ''' node entry 1), A 2 (entry 1) and B 1 (entry 2).
    ''' </summary>
    Private Sub AddEditddlSourceTypeEntry(EntryType As String, ByRef EntryNode As XmlNode)

        Dim ExistingEntry As EntryTypeListItem

        Dim NewEntryTitle As String

        'ensure the 'show all' entry is added / updated
        ExistingEntry = FindddlSourceTypeEntry("Show All")
        If ExistingEntry.Title = "" Then
            AddDdlSourceTypeEntry("Show All", ExistingEntry, EntryNode)
        Else
            ' EntryTypeListItem is a class, so this changes the item held in the list. Count is
            ' text, so += converts it to a number, adds one and stores the result back as text.
            ExistingEntry.Count += 1
        End If

        NewEntryTitle = GetEntryTypeName(EntryType)

        ' Types for which GetEntryTypeName returns an empty name are counted only under 'Show
        ' All'.
        If Not NewEntryTitle = "" Then
            ExistingEntry = FindddlSourceTypeEntry(NewEntryTitle)
            If ExistingEntry.Title = "" Then
                AddDdlSourceTypeEntry(NewEntryTitle, ExistingEntry, EntryNode)
            Else
                ExistingEntry.Count += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Item for ddlSourceType holding a title, the number of matching entries and the first
    ''' matching entry in document order. The count is held as a string and converted implicitly
    ''' wherever it is compared or incremented.
    ''' </summary>
    Private Class EntryTypeListItem
        Public Title As String
        Public Count As String
        Public FirstNode As XmlNode

        Public Overrides Function ToString() As String
            Return Title
        End Function

    End Class

    ''' <summary>
    ''' Linear search by title. With no match it returns a fresh item with an empty title, which
    ''' callers treat as not found and then hand to AddDdlSourceTypeEntry to fill in.
    ''' </summary>
    Private Function FindddlSourceTypeEntry(EntryTitle As String) As EntryTypeListItem

        For Each Entry As EntryTypeListItem In Me.ddlSourceType.Items
            If Entry.Title = EntryTitle Then
                Return Entry
            End If
        Next

        Dim BlankEntry As New EntryTypeListItem
        BlankEntry.Title = ""
        Return BlankEntry
    End Function

    ''' <summary>
    ''' Fills in the blank item from FindddlSourceTypeEntry and appends it, so list order follows
    ''' the order in which types first appear in the file.
    ''' </summary>
    Private Sub AddDdlSourceTypeEntry(EntryTitle As String, ByRef Entry As EntryTypeListItem,
                                      ByRef EntryNode As XmlNode)

        Entry.Title = EntryTitle
        Entry.Count = 1
        Entry.FirstNode = EntryNode
        Me.ddlSourceType.Items.Add(Entry)

    End Sub

    Private Sub ddlSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles ddlSourceType.SelectedIndexChanged

        If Me.ddlSourceType.SelectedIndex > -1 Then
            Dim SelectedEntry As EntryTypeListItem = CType(ddlSourceType.SelectedItem, EntryTypeListItem)
            ' Count is compared as a number after implicit conversion from text.
            If SelectedEntry.Count > 0 Then
                DisplayEntry(SelectedEntry.FirstNode)

                'set up the 'pointer' to the current entry in the XML file
                CurrentEntryPos = 1
                ' Prev/Next navigation starts from this node.
                CurrentXMLEntryNode = SelectedEntry.FirstNode
            Else
                'this should never happen.
                '(the entry type is in the dropdown list but the type has zero entries).
                CurrentEntryPos = 0
            End If
        Else
            'no entry type is selected
            CurrentEntryPos = 0
        End If

        ' Runs in every branch so the label and buttons match CurrentEntryPos.
        Me.UpdateNextPrevEntryDisplay()

    End Sub

    ''' <summary>
    ''' Clears the text, then fills the labels and text from the entry's children in order. A label
    ''' keeps its previous text when the entry lacks the matching child or the date does not parse.
    ''' </summary>
    Private Sub DisplayEntry(ByRef TopNode As XmlNode)

        txtEntryText.Text = ""
        For Each Node As XmlNode In TopNode.ChildNodes
            Select Case Node.Name
                Case "LogType"
                    LabEntryType.Text = GetEntryTypeName(Node.InnerText)
                Case "Filename"
                    LabFile.Text = Node.InnerText
                Case "DateTime"
                    If IsDate(Node.InnerText) Then
                        LabEntryTime.Text = Format(CDate(Node.InnerText), "dd MMM yyyy HH:mm")
                    End If
                Case "SubEntry"
                    EnumerateSubEntry(Node)

            End Select
        Next Node


    End Sub

    ''' <summary>
    ''' Walks one SubEntry in child order, remembering the last EntryType, ID and NewEntry seen.
    ''' Each Information child prints a line with those values, so they must come before it. Nested
    ''' SubEntry elements recurse with fresh empty values and do not inherit the parent's.
    ''' </summary>
    Private Sub EnumerateSubEntry(ByRef TopNode As XmlNode)

        Dim EntryType As String = ""
        Dim ID As String = ""
        Dim NewEntry As String = ""
        For Each Node As XmlNode In TopNode.ChildNodes
            Select Case Node.Name
                Case "EntryType"
                    EntryType = Node.InnerText
                Case "ID"
                    ID = Node.InnerText
                Case "NewEntry"
                    NewEntry = Node.InnerText
                Case "Information"
                    DisplaySubEntry(EntryType, ID, NewEntry, Node.InnerText)
                Case "SubEntry"
                    EnumerateSubEntry(Node)
            End Select
        Next Node

    End Sub

    ''' <summary>
    ''' Turns one coded record into text. NewEntry equal to "true" in any case picks the
    ''' created/added wording over the referenced/amended one. Record-level types (individual,
    ''' source, object, family, note, repository, source edit) are written unindented, the rest
    ''' indented by a tab, and unknown types add nothing.
    ''' </summary>
    Private Sub DisplaySubEntry(EntryType As String, ID As String, NewEntry As String, Info As String)

        Select Case EntryType

            Case "asIndividual"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Created individual record ", "Individual record ") & Info, True)

            Case "asSource"
                AddToEntryText($"{IIf(NewEntry.ToLower = "true", "Created source record with ID ", "Source record was referenced: ID, ")}{ID}, Title: {Info}", True)


            Case "asObject"
                AddToEntryText($"{IIf(NewEntry.ToLower = "true", "Created multimedia record ID: " & ID, "Multimedia record " & ID & " was referenced")}: {Info}", True)

            Case "asFamily"
                ' Family lines use only the ID; Info is not shown.
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Created family record ID: " & ID, "Family record " & ID & " was referenced"), True)

            Case "asNote"
                ' For a new note, Info is appended in brackets only when it is non-empty.
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Created note record ID: " & ID & IIf(Info <> "", " (" & Info & ")", ""),
                                   "Note record " & ID & " was referenced"), True)

            Case "asRepository"
                AddToEntryText($"{IIf(NewEntry.ToLower = "true", "Created repository record with ID ", "repository record was referenced: ID, ")}{ID}, Title: {Info}", True)

            Case "asSourceEdit"
                AddToEntryText($"{IIf(NewEntry.ToLower = "true", "Amended source record with ID ", "Source record was referenced: ID, ")}{ID}, Title: {Info}", True)

            Case "asFAMS"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Added link as spouse to family with ID " & Info, "Amended link as spouse to family with ID " & Info), True, True)

            Case "asFAMC"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Added link as child of family with ID " & Info, "Amended link as child of family with ID " & Info), True, True)


            Case "asHUSB"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Added link to husband with ID " & Info, "Amended link to husband with ID " & Info), True, True)

            Case "asWIFE"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Added link to wife with ID " & Info, "Amended link to wife with ID " & Info), True, True)

            Case "asCHILD"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Added link to child with ID " & Info, "Amended link to child with ID " & Info), True, True)

            Case "asSEX"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Recorded gender as " & Info, "Amended gender to " & Info), True, True)

            Case "asImagesBelow"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Added link to multimedia object ID " & Info, "Added link to multimedia object ID " & Info), True, True)


            Case "asFact"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Added fact " & Info, "Amended fact " & Info), True, True)

            Case "asAmendedBirth"
                AddToEntryText("Amended existing birth details", True, True)

            Case "asAmendedFact"
                AddToEntryText("Amended existing " & Info & " details", True, True)

            Case "asFlag"
                AddToEntryText("Added flag: " & Info, True, True)

            Case "asFlagRemove"
                AddToEntryText("Removed flag: " & Info, True, True)

            Case "asDate"
                AddToEntryText("Changed/set fact date: " & Info, True, True)

            Case "asCitation"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Added citation " & Info, "Amended citation " & Info), True, True)

            Case "asRepositoryCitation"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Added link to repository ID " & Info,
                               "Amended repository citation ID " & Info), True, True)

            Case "asNameChange"
                AddToEntryText(IIf(NewEntry.ToLower = "true", "Set name to " & Info, "Amended name to " & Info), True, True)

            Case "asFactDelete"
                AddToEntryText("Deleted existing " & Info & " fact", True, True)

            Case "asCustomID"
                AddToEntryText("Set custom ID to " & Info, True, True)

            Case "asAssociated"
                AddToEntryText("Added an associated individual link: " & Info, True, True)

            Case "asNoteLinkIndividual"
                AddToEntryText("Added a link to note: " & Info, True, True)

            Case "asWitness"
                AddToEntryText("Added a witness role: " & Info, True, True)

            Case "asSourceConvertedToRTF"
                AddToEntryText("Converted plain source text to rich text" & Info, True, True)

            Case "asSourceConvertedToTemplate"
                AddToEntryText("Converted generic source to templated source" & Info, True, True)

            Case "asAddressEdit"
                ' Empty Info adds nothing, since no tab or line break is appended with the empty
                ' text.
                If Info = "" Then
                    AddToEntryText("", False, False)
                Else
                    AddToEntryText(Info, True, False)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Appends an optional tab, the text and an optional line break to the whole box text on each
    ''' call.
    ''' </summary>
    Private Sub AddToEntryText(s As String, Optional NewLine As Boolean = False, Optional ByRef Indent As Boolean = False)

        If Indent Then txtEntryText.Text = txtEntryText.Text & vbTab
        txtEntryText.Text = txtEntryText.Text & s
        If NewLine Then txtEntryText.Text = txtEntryText.Text & vbNewLine

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub UpdateNextPrevEntryDisplay()

        If Me.CurrentEntryPos = 0 Then
            cmdPrevEntry.Enabled = False
            cmdNextEntry.Enabled = False
            labCurrentEntry.Text = "Entry 0 of 0"
        Else
            ' Reached only with a non-zero position, which is set only after a type item was
            ' selected.
            Dim SelectedEntry As EntryTypeListItem = CType(ddlSourceType.SelectedItem, EntryTypeListItem)

            labCurrentEntry.Text = "Entry " & CurrentEntryPos.ToString.TrimStart() & " of " &
                                   SelectedEntry.Count.ToString.TrimStart()

            If Me.CurrentEntryPos = 1 Then
                cmdPrevEntry.Enabled = False
            Else
                cmdPrevEntry.Enabled = True
            End If

            ' E.g. with Count "3": at position 1 only Next is enabled, at 2 both are, and at 3
            ' only Prev is.
            If Me.CurrentEntryPos = SelectedEntry.Count Then
                cmdNextEntry.Enabled = False
            Else
                cmdNextEntry.Enabled = True
            End If

        End If

    End Sub

    Private Sub cmdPrevEntry_Click(sender As Object, e As EventArgs) Handles cmdPrevEntry.Click

        ' The position changes before the node moves. The label and buttons are then refreshed,
        ' and the entry is redrawn from the new node.
        CurrentEntryPos -= 1

        GetNextPrevEntryNode(False)
        UpdateNextPrevEntryDisplay()
        DisplayEntry(CurrentXMLEntryNode)

    End Sub

    Private Sub cmdNextEntry_Click(sender As Object, e As EventArgs) Handles cmdNextEntry.Click

        CurrentEntryPos += 1

        GetNextPrevEntryNode(True)
        UpdateNextPrevEntryDisplay()
        DisplayEntry(CurrentXMLEntryNode)

    End Sub

    ''' <summary>
    ''' Moves one sibling forward or back. Under 'Show All' (index 0) any sibling is accepted. With
    ''' a specific type selected, it keeps moving until an entry whose LogType maps to the selected
    ''' title, leaving Nothing if it runs off the end.
    ''' </summary>
    Private Sub GetNextPrevEntryNode(Forward As Boolean)

        'gets the node for the next or previous main entry
        If Forward Then
            CurrentXMLEntryNode = CurrentXMLEntryNode.NextSibling
        Else
            CurrentXMLEntryNode = CurrentXMLEntryNode.PreviousSibling
        End If

        'does the node contain the type of entry selected by the dropdown?
        If ddlSourceType.SelectedIndex > 0 Then 'i.e. not 'show all'
            Do While Not CurrentXMLEntryNode Is Nothing
                For Each Node As XmlNode In CurrentXMLEntryNode.ChildNodes
                    ' Compares display names, so every raw type mapping to one name is walked
                    ' together, matching how FillddlSourceType counted them.
                    If Node.Name = "LogType" AndAlso
                        GetEntryTypeName(Node.InnerText) = CType(ddlSourceType.SelectedItem, EntryTypeListItem).Title Then
                        'found
                        Exit Sub
                    End If
                Next

                If Forward Then
                    CurrentXMLEntryNode = CurrentXMLEntryNode.NextSibling
                Else
                    CurrentXMLEntryNode = CurrentXMLEntryNode.PreviousSibling
                End If
            Loop

        End If
    End Sub

    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub frmLogFileViewer_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Restores the size saved in FormClosed.
        Opt.LoadFormSize(Me, False)

        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub

    ''' <summary>
    ''' DPI the toolbar font was last scaled for, starting at the form's DPI when the field is
    ''' initialised.
    ''' </summary>
    Private PreviousToolBarScalingApplied As Integer = DeviceDpiOf(Me)
    ''' <summary>
    ''' Load passes this method's name as text to AddDpiHandler, so renaming it needs the same
    ''' change there.
    ''' </summary>
    Private Sub frmLogFileViewer_DpiChanged(sender As Object, e As DpiChangedEventArgs)

        'this sub occurs when the form is dragged between different screens with different scaling.
        'the toolbar is scaled but its font is not, so the font is rescaled here by the dpi ratio.

        If PreviousToolBarScalingApplied <> Me.DeviceDpi Then

            ' Scales by new DPI over previous DPI: a 9 pt font moving from 96 to 144 DPI becomes
            ' 13.5 pt. The field is updated right after, so the next change scales from this one.
            Dim NewFont As Font = New Font(Me.Font.FontFamily, CSng(Me.Font.Size * (Me.DeviceDpi / PreviousToolBarScalingApplied)),
                                           Me.Font.Style, GraphicsUnit.Point, Me.Font.GdiCharSet)
            PreviousToolBarScalingApplied = Me.DeviceDpi
            ToolStrip1.Font = NewFont
            ' Each toolbar item is given the new font as well.
            For Each Item As System.Windows.Forms.ToolStripItem In ToolStrip1.Items
                UpdateToolStripItemFont(Item, NewFont, False)
            Next
        End If

    End Sub

End Class
