Imports System.IO
Imports System.Text

Partial Public Class clsGEDCOMTree
    Implements IEnumerable, IDisposable

    Private First As clsGEDCOMNode
    Private Last As clsGEDCOMNode
    ''' <summary>
    ''' Shared search cursor. Every Find method and FindNodeByID overwrite it, so interleaved
    ''' searches disturb each other.
    ''' </summary>
    Private current As clsGEDCOMNode
    Private Fileencoding As Encoding

    Public Structure strucFlags
        Public FlagTag As String
        Public Flagname As String

        Public Overrides Function ToString() As String
            Return Flagname
        End Function
    End Structure

    Public Class FamilyParentStruc
        ''' <summary>
        ''' -1 marks a family or parent ID that is not set.
        ''' </summary>
        Public FamilyID As Long = -1
        Public Parent1 As Long = -1
        Public Parent2 As Long = -1
        Public Parent1Type As enumFamilyIndividualType
        Public Parent2Type As enumFamilyIndividualType
    End Class

    Public Class GEDCOMPlaces
        Public place As String
        Public placenodes As New List(Of clsGEDCOMNode)
        Public addressnodes As New List(Of clsGEDCOMNode)
        Public Overrides Function ToString() As String
            Return place
        End Function
    End Class

    Public Structure EditSourceCitation

        Public CitationType As enumSourceCitationTypes
        Public ID As Long
        Public FactName As String
        Public FactPlace As String
        Public FactAddress As String
        Public FactDate As String
        Public WhereInSource As String
        Public AttributeValue As String
        Public CitationObjects As List(Of Long)
        Public FactObjects As List(Of Long)
        Public CitationPointer As clsGEDCOMNode
        Public Overrides Function ToString() As String
            Dim res As String = ""

            ' A type not listed returns an empty string. sctUnsupported is 20, so the values 9 to
            ' 19 have no text.
            Select Case CitationType
                Case enumSourceCitationTypes.sctIndividualWhole
                    res = "Whole person"
                Case enumSourceCitationTypes.sctFamilyWhole
                    res = "Family citation"
                Case enumSourceCitationTypes.sctMultimediaRecord
                    res = "Multimedia citation"
                Case enumSourceCitationTypes.sctNoteRecord
                    res = "Note citation"
                Case enumSourceCitationTypes.sctAssociatedIndividual
                    res = "Associated person citation"
                Case enumSourceCitationTypes.sctIndividualFact
                    res = "Fact (individual)"
                Case enumSourceCitationTypes.sctFamilyFact
                    res = "Fact (family)"
                Case enumSourceCitationTypes.sctIndividualName
                    res = "Name citation"
                Case enumSourceCitationTypes.sctPlace
                    res = "Place citation"
                Case enumSourceCitationTypes.sctUnsupported
                    res = "Unsupported citation"
            End Select

            Return res
        End Function

        Public Function LogDescription() As String
            Dim res As String = ""

            Select Case CitationType
                Case enumSourceCitationTypes.sctIndividualWhole
                    ' Individual citations look up the name from ID. Family, multimedia, note and
                    ' associated person citations show the raw ID.
                    res = "for 'whole person' " + GL.NameForenamesSurnameID(ID, False, "")
                Case enumSourceCitationTypes.sctFamilyWhole
                    res = "for family ID: " + ID.ToString
                Case enumSourceCitationTypes.sctMultimediaRecord
                    res = "for Multimedia ID: " + ID.ToString
                Case enumSourceCitationTypes.sctNoteRecord
                    res = "for Note ID: " + ID.ToString
                Case enumSourceCitationTypes.sctAssociatedIndividual
                    res = "for associated person ID: " + ID.ToString
                Case enumSourceCitationTypes.sctPlace
                    ' A place citation shows FactPlace only, not ID.
                    res = "for place " + FactPlace
                Case enumSourceCitationTypes.sctIndividualFact
                    res = "- " + FactName + " fact for individual " + GL.NameForenamesSurnameID(ID, False, "")
                Case enumSourceCitationTypes.sctFamilyFact
                    res = "- " + FactName + " fact for family " + ID.ToString
                Case enumSourceCitationTypes.sctIndividualName
                    res = "- Name citation for " + GL.NameForenamesSurnameID(ID, False, "")
                Case enumSourceCitationTypes.sctUnsupported
                    res = "for unsupported citation"
            End Select

            Return res
        End Function

    End Structure

    Public Enum enumSourceCitationTypes
        sctIndividualWhole
        sctFamilyWhole
        sctMultimediaRecord
        sctNoteRecord
        sctAssociatedIndividual
        sctIndividualFact
        sctFamilyFact
        sctIndividualName
        sctPlace
        ''' <summary>
        ''' New members added after sctPlace would take 9 onward. Members added after sctUnsupported
        ''' would take 21 onward.
        ''' </summary>
        sctUnsupported = 20
    End Enum

    Public Enum enumFactFlag
        Rejected
        Preferred
    End Enum

    Public Enum enumFamilyIndividualType
        fiHusband
        fiWife
        fiChild
    End Enum

    Public Structure Factstruc
        Public Attribute As String 'the node's key e.g. OCCU or EVEN
        Public FactDate As String
        Public Place As String
        Public Address As String
        Public Age As String
        Public Cause As String
        Public FactNode As clsGEDCOMNode
        Public PartnerID As Long
        Public Preferred As Boolean
        Public Rejected As Boolean
    End Structure
    Private Structure StrucMarriageInfo
        Public MarriageStartDate As String
        Public MarriageStartEarliestDate As Date
        Public MarriageStartLatestDate As Date
        Public IndividualID As Long
        Public MarriageEndDate As String
        Public MarriageEndEarliestDate As Date
        Public MarriageEndLatestDate As Date
        Public MarriageNode As clsGEDCOMNode
    End Structure
    Public Structure StrucOccupationInfo
        Public Occupation As String
        Public OccupationDate As String
        Public OccupationActualDate As Date
    End Structure
    Public Structure IndividualIDAndFamilyIDStruc
        Public IndividualID As Long
        Public FamilyID As Long
        Public IndividualType As enumFamilyIndividualType
    End Structure

    Public Enum enumAddTextNodeType
        Below
        After
        Replace
    End Enum

    Public Structure strucFlagIndividuals
        Public IndividualID As Long
        Public FlagNode As clsGEDCOMNode
    End Structure



    ''' <summary>
    ''' Compares the first five bytes with byte order marks and known first-line patterns. With no
    ''' match the result is Encoding.Default, the system ANSI code page. In a file shorter than five
    ''' bytes the unread positions stay zero.
    ''' </summary>
    Private Function GetFileEncoding(ByVal srcFile As String) As Encoding
        Dim fsSource As System.IO.FileStream
        Dim bytBuffer() As Byte
        Dim current As Encoding = System.Text.Encoding.Default

        ' Create a file stream to read the file
        ReDim bytBuffer(4)
        fsSource = New System.IO.FileStream(srcFile, FileMode.Open, FileAccess.Read)
        fsSource.Read(bytBuffer, 0, 5)
        fsSource.Close()

        ' Check for byte order marks to determine encoding
        If bytBuffer(0) = &HEF AndAlso bytBuffer(1) = &HBB AndAlso bytBuffer(2) = &HBF Then ' UTF-8 BOM
            current = System.Text.Encoding.UTF8
#Disable Warning IDE0045 ' Convert to conditional expression
        ElseIf bytBuffer(0) = &HFE AndAlso bytBuffer(1) = &HFF Then ' UTF-16 (big-endian) BOM
            ' The second argument makes a byte order mark be written when this encoding is reused
            ' for saving.
            current = New UnicodeEncoding(True, True) ' for BOM
        ElseIf bytBuffer(0) = &H0 AndAlso bytBuffer(1) = &H0 AndAlso bytBuffer(2) = &HFE AndAlso bytBuffer(3) = &HFF Then ' UTF-32 (big-endian) BOM
            current = System.Text.Encoding.UTF32
        ElseIf bytBuffer(0) = &H2B AndAlso bytBuffer(1) = &H2F AndAlso bytBuffer(2) = &H76 Then ' UTF-7 BOM
            current = System.Text.Encoding.UTF7

            'Win2000 uses different BOMs.
        ElseIf bytBuffer(0) = &H30 AndAlso bytBuffer(1) = &H0 Then 'UTF-16, little-endian, no BOM
            ' With this encoding no byte order mark is written on save.
            current = New UnicodeEncoding(False, False)
        ElseIf bytBuffer(0) = &HFF AndAlso bytBuffer(1) = &HFE Then 'UTF-16, little-endian
            current = New UnicodeEncoding(False, True) ' for BOM
        ElseIf bytBuffer(0) = &H0 AndAlso bytBuffer(1) = &H30 Then 'UTF-16, big-endian
            current = New UnicodeEncoding(True, False)

        ElseIf bytBuffer(0) = &H30 AndAlso bytBuffer(1) = &H20 Then 'could be UTF-8 or ASCII
            ' Here the character set declared in the header decides the encoding.
            current = Get8BitFileEncoding(srcFile)
#Enable Warning IDE0045 ' Convert to conditional expression
        End If
        Return current
    End Function

    ''' <summary>
    ''' Reads the header as ASCII looking for a "1 CHAR" line. UTF8, UTF-8 or UNICODE in it selects
    ''' UTF-8 (without a byte order mark, as the file has none). Any other value, or no CHAR line
    ''' before the next level-0 record, keeps the ANSI code page.
    ''' </summary>
    Private Function Get8BitFileEncoding(ByVal srcFile As String) As Encoding
        Dim current As Encoding = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
        Dim streamReader As StreamReader
        Dim line As String = ""
        streamReader = New StreamReader(srcFile, System.Text.Encoding.ASCII)
        Do
            line = streamReader.ReadLine()
            If line Is Nothing Then Exit Do
            If (line.StartsWith("0") And Not line.StartsWith("0 HEAD")) Then Exit Do
            ' The prefix test is case-sensitive, while the value test ignores case.
            If line.StartsWith("1 CHAR") Then
                If line.ToUpper.Contains("UTF8") Or line.ToUpper.Contains("UTF-8") Or line.ToUpper.Contains("UNICODE") Then
                    current = New UTF8Encoding(False)
                End If
                Exit Do
            End If
        Loop Until line Is Nothing
        streamReader.Close()
        Return current
    End Function

    ''' <summary>
    ''' Read GEDCOM file into a tree structure. Returns true if the file was loaded
    ''' </summary>
    ''' <param name="filepath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadFile(ByVal filepath As String) As Boolean
        Dim strline As String = ""
        Dim firstbit As Integer
        Dim secondbit As Integer
        Dim level As Byte
        Dim keyword As String
        Dim val As String
        Dim streamReader As StreamReader = Nothing

        Try
            Dim srcfileinfo As New FileInfo(filepath)
            Dim FileSize As Long = srcfileinfo.Length
            Dim BytesRead As Long = 0
            Dim percent As Byte = 0
            Fileencoding = GetFileEncoding(filepath)
            Dim fileStream As New FileStream(filepath, FileMode.Open, FileAccess.Read, FileShare.Read, 65536, FileOptions.SequentialScan)
            ' Passing True lets a byte order mark in the file override the encoding passed in.
            ' WriteFile reuses Fileencoding as GetFileEncoding returned it, not the reader's
            ' detected encoding, so a byte order mark is written back only where the file had one.
            streamReader = New StreamReader(fileStream, Fileencoding, True, 65536)
            placesTemp.Clear()
            ImageKeywordsReset()

            frmMain.StatusStart("Loading File...", True)

            'reset some variables
            linecount = 0
            Array.Clear(lastNodeAtLevel, 0, lastNodeAtLevel.Length)
            Dim percentold As Integer = 0
            Dim GEDCOMHeaderFound As Boolean = False
            Dim sw As Stopwatch = Stopwatch.StartNew()

            Do
                strline = streamReader.ReadLine
                ' Only end of file ends the read. A blank line adds no node, so the lines after it
                ' are still loaded.
                If strline Is Nothing Then Exit Do
                ' The header must be the very first line. Any other first line stops the loop
                ' before a node is added, and the file is then rejected.
                If GEDCOMHeaderFound = False Then
                    If strline.ToUpper.StartsWith("0 HEAD") Then
                        GEDCOMHeaderFound = True
                    Else
                        Exit Do
                    End If
                End If
                linecount += 1

                firstbit = strline.IndexOf(" "c)
                If firstbit > 0 Then
                    ' The level must parse as 0 to 255. A line with no space, a leading space or a
                    ' non-numeric level adds no node but is still counted in linecount.
                    If Byte.TryParse(strline.Substring(0, firstbit), level) Then

                        secondbit = firstbit + 1
                        ' The keyword is the text between the first and second space. The value is
                        ' everything after the second space, with internal spaces kept. "2 DATE 1
                        ' JAN 1900" gives level 2, DATE, "1 JAN 1900". "1 BIRT" and "1 BIRT " both
                        ' give an empty value.
                        Dim third As Integer = strline.IndexOf(" "c, secondbit)
                        If third >= 0 Then
                            keyword = strline.Substring(secondbit, third - secondbit)
                            val = ""
                            If (third + 1) < strline.Length Then
                                val = strline.Substring(third + 1)
                            End If
                        Else
                            keyword = strline.Substring(secondbit)
                            val = ""
                        End If
                        AddNode(level, keyword, val)

                    End If
                End If
                If FileSize > 0 Then
                    ' Position advances in steps of roughly the 64 KB read buffer, not per line.
                    ' For a 1,000,000-byte file the first reading is about 65536, which is 6%, and
                    ' it stays there until the next buffer is read. Math.Min keeps the value
                    ' within a Byte's 0 to 100 range here.
                    BytesRead = streamReader.BaseStream.Position
                    percent = CByte(Math.Min(100, BytesRead * 100 \ FileSize))
                    ' The status is updated only when the whole percentage rises, at most about
                    ' 100 times per load.
                    If percent > percentold Then
                        frmMain.StatusUpdate(percent)
                        percentold = percent
                    End If
                End If

            Loop

            streamReader.Close()
            streamReader.Dispose()

            If Not GEDCOMHeaderFound Then
                Lanlevo_Sources_Functions.ASMessageBox("Error: File can not be loaded as it does not appear to be a valid GEDCOM file", _
                                                          "Ancestral Sources: Error reading GEDCOM file", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                                          MessageBoxDefaultButton.Button1, Nothing)

                frmMain.StatusEnd()
                Return False
            Else
                ' Runs only after the reader is closed and a header was found. StatusEnd comes
                ' after it, so progress stays shown meanwhile.
                ProcessSecondPass()

                frmMain.StatusEnd()
                Return True
            End If

        Catch ex As Exception
            ' ApplicationException messages are shown without the "Error:" prefix, other
            ' exceptions with it. Every failure path ends the status display and returns False.
            If TypeOf ex Is ApplicationException Then
                Lanlevo_Sources_Functions.ASMessageBox("File can not be loaded:" + vbNewLine + vbNewLine + ex.Message, _
                                                          "Ancestral Sources: Error reading GEDCOM file", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                                          MessageBoxDefaultButton.Button1, Nothing)


            Else
                Lanlevo_Sources_Functions.ASMessageBox("Error: File can not be loaded. " + vbNewLine + vbNewLine + ex.Message, _
                                                          "Ancestral Sources: Error reading GEDCOM file", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                                          MessageBoxDefaultButton.Button1, Nothing)
            End If
            frmMain.StatusEnd()

            ' The reader is Nothing when the failure came before it was created, for example in
            ' GetFileEncoding or when opening the file. Closing the reader also closes fileStream.
            If streamReader IsNot Nothing Then streamReader.Close()

            Return False
        End Try

    End Function
    ''' <summary>
    ''' Displays progress feedback as it works through the tree nodes in order
    ''' </summary>
    ''' <param name="filepath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WriteFile(ByVal filepath As String, ByVal ParentForm As System.Windows.Forms.Form) As Boolean
        ' Overwrites filepath. Progress is shown only when ParentForm is frmMain.
        Dim F As StreamWriter = Nothing

' A retry starts again from the first node and recreates the file, so no part of a failed attempt
' stays in the file.
RetrySave:
        Try
            F = New StreamWriter(filepath, False, Fileencoding)
            F.NewLine = vbCrLf
            If ParentForm Is frmMain Then frmMain.StatusStart("Saving File...", True)
            linecount = 0
            Dim percentold As Integer = 0
            Dim percent As Integer = 0
            Dim nodesProcessed As Long = 0
            Dim TotalTopLevelNodes As Long = TopLevelNodeCount()
            Dim LastProcessedNode As clsGEDCOMNode = Nothing

            For Each Item As clsGEDCOMNode In Me

                ' RTrim drops the separating space when the value is empty, so level 1, BIRT, ""
                ' writes "1 BIRT". It also drops trailing spaces that belong to the value itself.
                F.WriteLine(CStr(Item.Level) + " " + Item.keyword & RTrim(" " + Item.value))

                If Item.Level = 1 Then 'only update the percentage done for level 1 nodes for speed
                    If Item IsNot LastProcessedNode Then
                        nodesProcessed += 1
                        LastProcessedNode = Item
                    End If
                    ' An empty tree never reaches this division, because the loop has no items
                    ' then.
                    percent = CInt(Int(nodesProcessed / TotalTopLevelNodes * 100))
                    If percent > percentold Then
                        If ParentForm Is frmMain Then frmMain.StatusUpdate(percent)
                        percentold = percent
                    End If
                End If
            Next

            F.Close()
            ' Taken after Close so that the recorded change time reflects the finished write.
            CurrentGEDCOMFileChangeDate = GetFileChangeDate(filepath)

            placesTemp.Clear()
            If ParentForm Is frmMain Then frmMain.StatusEnd()

            Return True

        Catch ex As Exception
            ' The file is released before the prompt, so that a retry or a later save can open it
            ' again. Closing may fail again on what could not be written, but closes the file.
            Try
                If F IsNot Nothing Then F.Dispose()
            Catch
            End Try

            Dim res As DialogResult = Lanlevo_Sources_Functions.ASMessageBox("An error occurred saving the file " + filepath + ". Error: " + ex.Message, _
                                                          "Ancestral Sources", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, _
                                                          MessageBoxDefaultButton.Button1, ParentForm)

            ' The status is ended before the prompt's result is acted on, and a retry starts it
            ' again.
            If ParentForm Is frmMain Then frmMain.StatusEnd()
            If res = System.Windows.Forms.DialogResult.Cancel Then
                Return False
            Else
                GoTo RetrySave
            End If
        End Try
    End Function
    ''' <summary>
    ''' Counts only level-0 records by following NextNode from First. Children are not counted.
    ''' </summary>
    Private Function TopLevelNodeCount() As Long
        Dim LNode As clsGEDCOMNode
        Dim i As Long = 0

        LNode = Me.First
        While LNode IsNot Nothing
            i += 1
            LNode = LNode.NextNode
        End While

        Return i
    End Function

#Region "Searching within the tree"
    ''' <summary>
    ''' Sets and returns Me.current to be the first node of the tree (needed when searching for a value within the tree)
    ''' </summary>
    ''' <returns>The new Me.current</returns>
    ''' <remarks></remarks>
    Public Function Resetcurrent() As clsGEDCOMNode
        current = First
        Return current
    End Function
    ''' <summary>
    ''' Sets and returns Me.current to be the next node at the same level (Me.current.NextNode).
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MoveNext() As clsGEDCOMNode
        If current Is Nothing Then
            Return Nothing
        Else
            current = current.NextNode
            Return current
        End If

    End Function

    ''' <summary>
    ''' Finds the first node in the tree that has a value matching searchvalue. Does not sort on it though.
    ''' </summary>
    ''' <param name="searchvalue">value to search for</param>
    ''' <returns>The first node with a matching value or Nothing if not found</returns>
    ''' <remarks></remarks>
    Public Function FindValue(ByVal searchvalue As String) As clsGEDCOMNode

        'start search from current location, this allows search descending or reversed (using Move Next to move to the next node)
        If current Is Nothing Then current = First

        ' The node in current is never compared itself, so a fresh search (current Nothing) skips
        ' First. Only NextNode links are followed, so children are not searched. The match is
        ' exact and case-sensitive.
        If First Is Nothing Then
            Return Nothing
        Else
            ' When nothing follows current, current is left as it was.
            If current.NextNode Is Nothing Then
                Return Nothing
            Else
                Dim ok As Boolean = False

                current = current.NextNode
                ' With no match the loop ends with current Nothing, so the next call starts again
                ' after First.
                Do While current IsNot Nothing And ok = False
                    If current.value = searchvalue Then
                        ok = True
                    Else
                        current = current.NextNode
                    End If
                Loop
                Return current
            End If
        End If

    End Function
    ''' <summary>
    ''' searches under selected individual, noting that this starts at the lower level and ignores the top node. 
    ''' I.e.  if there is a spouse A all of it's children will be ignored but not so if there is spouse 2 who has children.
    ''' </summary>
    ''' <param name="selectednode">node to search below</param>
    ''' <param name="searchkeyword">keyword to search for</param>
    ''' <param name="Reverse">true to find the last one, false to find the first</param>
    ''' <returns>The first matching node under selectednode or null if not found. Sets Me.current to be the node sought/found</returns>
    ''' <remarks></remarks>
    Public Function FindKeywordUnderNodeAtOneLevelBelow(ByRef selectednode As clsGEDCOMNode,
                                                        ByVal searchkeyword As String, Optional Reverse As Boolean = False) As clsGEDCOMNode
        ' Only direct children are compared, and the keyword test is case-sensitive. With Reverse
        ' the search runs backwards from LastChild and returns the last match.
        If selectednode Is Nothing Then
            current = Nothing
            Return Nothing
        Else
            If selectednode.FirstChild Is Nothing Then
                current = Nothing
                Return Nothing
            Else
                If Reverse Then
                    current = selectednode.LastChild
                Else
                    current = selectednode.FirstChild
                End If

                If current.keyword = searchkeyword Then
                    Return current
                Else
                    If Reverse Then
                        Return FindKeywordBeforeNodeAtSameLevel(current, searchkeyword)
                    Else
                        Return FindKeywordAfterNodeAtSameLevel(current, searchkeyword)
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' searches for the first node with a keyword and value under selected node, noting that this starts at the 
    ''' lower level and ignores the top node. I.e.  if there is a spouse A all of it's children will be ignored 
    ''' but not so if there is spouse 2 who has children.
    ''' </summary>
    ''' <param name="selectednode"></param>
    ''' <param name="searchkeyword"></param>
    ''' <param name="searchvalue"></param>
    ''' <returns>The first matching node under selectednode or null if not found. Sets Me.current to be the node sought/found</returns>
    ''' <remarks></remarks>
    Public Function FindKeywordAndValueUnderNodeAtOneLevelBelow(ByRef selectednode As clsGEDCOMNode, _
                                                    ByVal searchkeyword As String, ByVal searchvalue As String) As clsGEDCOMNode
        If selectednode Is Nothing Then
            current = Nothing
            Return Nothing
        Else
            If selectednode.FirstChild Is Nothing Then
                current = Nothing
                Return Nothing
            Else

                current = selectednode.FirstChild

                ' Keyword and value both ignore case here, unlike the keyword-only searches.
                If current.keyword.ToUpper = searchkeyword.ToUpper And _
                    current.value.ToUpper = searchvalue.ToUpper Then
                    Return current
                Else
                    Return FindKeywordAndValueAfterNodeAtSameLevel(current, searchkeyword, searchvalue)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' finds the next instance of a keyword at the the same level as the node passed. Doesn't go above that level in 
    ''' the search though. I.e. may be used successively to find a series of occupations.
    ''' </summary>
    ''' <param name="selectednode">Node to search from</param>
    ''' <param name="searchkeyword">What to look for</param>
    ''' <returns>The node with the searchkeyword at the level of selectednode. Nothing if not found. Sets Me.current to be the node sought</returns>
    ''' <remarks></remarks>
    Public Function FindKeywordAfterNodeAtSameLevel(ByRef selectednode As clsGEDCOMNode, _
                                                    ByVal searchkeyword As String) As clsGEDCOMNode
        If selectednode Is Nothing Then
            current = Nothing
            Return Nothing
        Else
            If selectednode.NextNode Is Nothing Then
                current = Nothing
                Return Nothing
            Else
                ' The search starts after selectednode, so selectednode itself never matches.
                ' Passing the returned node back in gives the next match.
                current = selectednode.NextNode

                Do While current IsNot Nothing
                    If current.keyword = searchkeyword Then
                        Exit Do
                    End If
                    current = current.NextNode
                Loop

                Return current
            End If
        End If
    End Function

    Public Function FindKeywordAndValueAfterNodeAtSameLevel(ByRef selectednode As clsGEDCOMNode, _
                                                    ByVal searchkeyword As String, ByVal searchvalue As String) As clsGEDCOMNode
        If selectednode Is Nothing Then
            current = Nothing
            Return Nothing
        Else
            If selectednode.NextNode Is Nothing Then
                current = Nothing
                Return Nothing
            Else

                current = selectednode.NextNode

                Do While current IsNot Nothing
                    If current.keyword.ToUpper = searchkeyword.ToUpper And _
                        current.value.ToUpper = searchvalue.ToUpper Then
                        Exit Do
                    End If
                    current = current.NextNode
                Loop

                Return current
            End If
        End If
    End Function

    ''' <summary>
    ''' finds the previous instance of a keyword at the the same level as the node passed. Doesn't go above that level in 
    ''' the search though.
    ''' </summary>
    ''' <param name="selectednode">Node to search from</param>
    ''' <param name="searchkeyword"></param>
    ''' <returns>The node with the searchkeyword before selectednode at its level. Nothing if not found. Sets Me.current to be the node sought</returns>
    ''' <remarks></remarks>
    Public Function FindKeywordBeforeNodeAtSameLevel(ByRef selectednode As clsGEDCOMNode, ByVal searchkeyword As String) As clsGEDCOMNode
        If selectednode Is Nothing Then
            current = Nothing
            Return Nothing
        Else
            If selectednode.PrevNode Is Nothing Then
                current = Nothing
                Return Nothing
            Else
                ' The search starts before selectednode and moves back only through PrevNode links
                ' at the same level.
                current = selectednode.PrevNode
                Do While current IsNot Nothing
                    If current.keyword = searchkeyword Then
                        Exit Do
                    End If

                    current = current.PrevNode
                Loop

                Return current
            End If
        End If
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return New GEDCOMTreeEnumerator(First)
    End Function

    Public Function FindNodeByID(ByVal ID As Long, Nodetype As clsGEDCOMNode.TopLevelNodeTypes) As clsGEDCOMNode
        Select Case Nodetype
            Case clsGEDCOMNode.TopLevelNodeTypes.gcIndividual
                ' TryGetValue sets current to Nothing when the ID is absent, so a failed lookup
                ' also clears the search cursor.
                individuals.TryGetValue(ID, current)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcSource
                sources.TryGetValue(ID, current)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcFamily
                families.TryGetValue(ID, current)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcObject
                objects.TryGetValue(ID, current)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcNote
                notes.TryGetValue(ID, current)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcRepository
                repositories.TryGetValue(ID, current)
            Case clsGEDCOMNode.TopLevelNodeTypes.gcSourceTemplate
                sourcetemplates.TryGetValue(ID, current)
            Case Else
                current = Nothing
        End Select

        Return current
    End Function

    ''' <summary>
    ''' Check tree structure is valid e.g. levels are correctly assigned; no missing nodes in the list of nodes
    ''' </summary>
    ''' <returns>True if valid, otherwise False</returns>
    ''' <remarks></remarks>
    Public Function ValidateTree(ByVal ValidationOutputList As List(Of String)) As Boolean
        Dim LineNumber As Long = 0
        Return ValidateSubTree(ValidationOutputList, LineNumber, First, Last, Nothing, 0)
    End Function

    ''' <summary>
    ''' Walks in the same depth-first order as the enumerator, and WriteFile uses that order, so
    ''' LineNumber is the line in the written file. A node's level must equal its depth, Parent must
    ''' be the enclosing node, and PrevNode must be the sibling visited before it. The last sibling
    ''' must be LastNode. Stops at the first problem and adds one message for it.
    ''' </summary>
    Private Function ValidateSubTree(ByRef ValidationOutputList As List(Of String), ByRef LineNumber As Long, FirstNode As clsGEDCOMNode, LastNode As clsGEDCOMNode, ParentNode As clsGEDCOMNode, ExpectedLevel As Integer) As Boolean
        Dim CurrentNode As clsGEDCOMNode = FirstNode
        Dim PrevNode As clsGEDCOMNode = Nothing
        While CurrentNode IsNot Nothing
            LineNumber += 1
            If CurrentNode.Level <> ExpectedLevel Then
                ValidationOutputList.Add("Unexpected Level " + CurrentNode.Level.ToString + " (expected " + ExpectedLevel.ToString + ") at line " + LineNumber.ToString + ": " & CurrentNode.FullData)
                Return False
            End If
            If CurrentNode.Parent IsNot ParentNode Then
                ValidationOutputList.Add("Unexpected Parent at line " + LineNumber.ToString + ": " & CurrentNode.FullData)
                Return False
            End If
            If CurrentNode.PrevNode IsNot PrevNode Then
                ValidationOutputList.Add("Unexpected Previous node at line " + LineNumber.ToString + ": " & CurrentNode.FullData)
                Return False
            End If
            If CurrentNode.FirstChild IsNot Nothing Then
                ' Children are checked before the next sibling so that LineNumber keeps counting
                ' in file order.
                If Not ValidateSubTree(ValidationOutputList, LineNumber, CurrentNode.FirstChild, CurrentNode.LastChild, CurrentNode, ExpectedLevel + 1) Then
                    Return False
                End If
            End If
            If ExpectedLevel <> 0 And CurrentNode.Parent Is Nothing Then
                ValidationOutputList.Add("Unexpected null Parent at line " + LineNumber.ToString + ": " & CurrentNode.FullData)
                Return False
            End If
            If ExpectedLevel <> 0 And LastNode Is Nothing Then
                ValidationOutputList.Add("Unexpected null lastnode at line " + LineNumber.ToString + ": " & CurrentNode.FullData)
                Return False
            End If

            PrevNode = CurrentNode
            CurrentNode = CurrentNode.NextNode
        End While

        ' An empty sibling chain leaves PrevNode Nothing, which is valid only when LastNode is
        ' also Nothing. An empty tree is therefore valid when First and Last are both Nothing.
        If PrevNode IsNot LastNode Then
            ValidationOutputList.Add("Unexpected last node at line " + LineNumber.ToString + ": " & If(PrevNode Is Nothing, "", PrevNode.FullData))
            Return False
        End If

        Return True
    End Function



#End Region


    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            Me.disposedValue = True
        End If
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Runs the second pass of the load on a background thread
    ''' </summary>
    Public Async Function ProcessSecondPassAsync() As Task
        ' ProcessSecondPass runs on a thread-pool thread, and the await resumes on the caller's
        ' context. ReadFile calls the synchronous version directly.
        Await Task.Run(Sub() ProcessSecondPass())
    End Function

End Class

''' <summary>
''' Depth-first pre-order: a node, then its children, then its next sibling. After the last child of
''' a branch it climbs until an ancestor has a next sibling.
''' </summary>
Public Class GEDCOMTreeEnumerator
    Implements IEnumerator

    Public _first As clsGEDCOMNode
    Private position As clsGEDCOMNode = Nothing
    Private atstart As Boolean = True

    Sub New(ByVal first As clsGEDCOMNode)
        _first = first
    End Sub

    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        ' The first call yields _first without moving, and an empty tree returns False at once.
        If atstart Then
            position = _first
            atstart = False
        Else
            If position IsNot Nothing Then
                If position.FirstChild IsNot Nothing Then
                    position = position.FirstChild
                ElseIf position.NextNode IsNot Nothing Then
                    position = position.NextNode
                Else
                    If position.Parent IsNot Nothing Then
                        ' Stops at the nearest ancestor with a following sibling, or at a
                        ' top-level node. That node's NextNode is Nothing at the end of the tree.
                        Do While position.NextNode Is Nothing And position.Parent IsNot Nothing
                            position = position.Parent
                        Loop
                        If position IsNot Nothing Then position = position.NextNode
                    Else
                        ' A top-level node with no following sibling ends the walk, and later
                        ' calls keep returning False.
                        position = Nothing
                    End If
                End If
            End If
        End If
        Return position IsNot Nothing
    End Function

    Public Sub Reset() Implements IEnumerator.Reset
        atstart = True
        position = Nothing
    End Sub

    Public ReadOnly Property Current() As Object Implements IEnumerator.Current
        Get
            If position IsNot Nothing Then
                Return position
            Else
                ' Reading Current before the first MoveNext or after the end throws, as
                ' IEnumerator requires.
                Throw New InvalidOperationException
            End If
        End Get
    End Property

End Class
