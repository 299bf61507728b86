' Converts RTF text into a tag markup (bold, italic, fonts, relative sizes, colours, tables, rows,
' links) by walking the RTF once, character by character. ConvertRTFtoFHFormat builds a fresh
' ParseInfo and empty font and colour lists. It then hands control to the recursive ParseRTF,
' which descends one level per brace group and passes each control word to ParseCommand. ParseInfo
' carries all open-tag, paragraph and table state through every level, and ConvertURLs runs last
' over the finished markup. The font-name hash table is shared and set by the constructor, so an
' instance must be built before any font table is parsed.
Imports System.Globalization
Imports System.Windows.Forms

''' <summary>
''' Output is built by appending to a ByRef string. A few steps go back and insert text at a
''' remembered index, so positions stored in ParseInfo must stay valid for the current string.
''' </summary>
Public Class clsRTFtoGedcomHandler

    ''' <summary>
    ''' Mutable state for one conversion. The same instance is passed ByRef through every recursion
    ''' level, so a flag set inside a nested group is still seen after that group closes.
    ''' </summary>
    Private Class ParseInfo
        Public FontSet As Boolean
        Public FontOpen As Boolean
        ''' <summary>
        ''' Font names are stored lowercased so they can be compared with FontInfo names through
        ''' ToLower.
        ''' </summary>
        Public CurrentFont As String
        Public DefaultFont As String
        Public DefaultFontSize As Integer
        Public FontSizeChanged As Boolean
        ''' <summary>
        ''' -1 means no \fs word has been seen yet; DisplayFontSize treats that as "always compare
        ''' against the default".
        ''' </summary>
        Public CurrentFontSize As Integer
        Public UnderlineOpen As Boolean
        Public BoldOpen As Boolean
        Public ItalicOpen As Boolean
        Public StrikeOpen As Boolean
        Public CurrentAlignmentDefinition As String

        Public InsideTable As Boolean
        Public TableColumnCount As Integer
        ''' <summary>
        ''' Becomes True at the \pard that ends the first row's \cellx definitions, once the
        ''' &lt;table="..."&gt; header has been closed. Later \cellx words then start rows instead
        ''' of adding columns.
        ''' </summary>
        Public TableColumnCountCompleted As Boolean
        ''' <summary>
        ''' \cellx values are cumulative right edges in twips, so the previous edge is kept in order
        ''' to emit each column's own width.
        ''' </summary>
        Public TableColumnPreviousWidth As Integer
        Public TableInRow As Boolean
        Public TableAlign As String
        Public TableIndent As Integer
        ''' <summary>
        ''' Raw RTF text from a \cellx up to the next \pard. A later row whose text differs closes
        ''' the table so a new header can be written.
        ''' </summary>
        Public CurrentTableDef As String

        Public ParaAlignDef As String
        Public ParaBulletDef As Boolean
        Public ParaIndentSize As Integer
        ''' <summary>
        ''' Index in the output where the current paragraph's indent, alignment and bullet prefix
        ''' must be inserted. -1 means nothing is pending.
        ''' </summary>
        Public ParaRowStartPos As Integer

        Public CellAlignDef As String
        Public CellBulletDef As Boolean
        Public CellIndentSize As Integer
        ''' <summary>
        ''' Same as ParaRowStartPos but for the current table cell. It starts at -1 until a row or
        ''' cell sets it.
        ''' </summary>
        Public CellRowStartPos As Integer

        ''' <summary>
        ''' The default font's point size is a Single stored into an Integer. Implicit conversion
        ''' rounds to nearest with ties to even, so 8.5 becomes 8 and 9.5 becomes 10.
        ''' </summary>
        Public Sub New(DefFont As Font)
            FontSet = False
            FontOpen = False
            CurrentFont = ""
            DefaultFont = ""
            DefaultFontSize = 0
            FontSizeChanged = False
            CurrentFontSize = -1

            UnderlineOpen = False
            BoldOpen = False
            ItalicOpen = False
            StrikeOpen = False
            CurrentAlignmentDefinition = "l"

            InsideTable = False
            TableColumnCount = 0
            TableColumnCountCompleted = False
            TableColumnPreviousWidth = 0
            TableInRow = False
            TableAlign = "l"
            TableIndent = 0
            CurrentTableDef = ""

            ParaAlignDef = "l"
            ParaBulletDef = False
            ParaIndentSize = 0
            ParaRowStartPos = 0
            CellAlignDef = "l"
            CellBulletDef = False
            CellIndentSize = 0
            CellRowStartPos = -1

            CurrentFont = DefFont.Name.ToLower()
            DefaultFont = CurrentFont
            DefaultFontSize = DefFont.SizeInPoints
        End Sub

        ''' <summary>
        ''' Resets only the cell or only the paragraph settings. The stored start positions are left
        ''' untouched.
        ''' </summary>
        Public Sub ClearParaCellDef(Cell As Boolean)
            If Cell Then
                CellAlignDef = "l"
                CellBulletDef = False
                CellIndentSize = 0
            Else
                ParaAlignDef = "l"
                ParaBulletDef = False
                ParaIndentSize = 0
            End If
        End Sub

        ''' <summary>
        ''' Indent, alignment and bullet words are routed to the cell or paragraph slot according to
        ''' InsideTable at the moment the word is read.
        ''' </summary>
        Public Sub RecordAlignmentDefinition(Alignment As String)
            If InsideTable Then
                Me.CellAlignDef = Alignment
            Else
                Me.ParaAlignDef = Alignment
            End If
        End Sub

        Public Sub RecordBulletDefinition()
            If InsideTable Then
                Me.CellBulletDef = True
            Else
                Me.ParaBulletDef = True
            End If
        End Sub

        Public Sub RecordIndentDefinition(indentcount As Integer)
            If InsideTable Then
                Me.CellIndentSize = indentcount
            Else
                Me.ParaIndentSize = indentcount
            End If
        End Sub

        ''' <summary>
        ''' Writes one "&gt;" per indent level. Callers pass whole half-inch units (twips \ 720), so
        ''' \li1440 gives "&gt;&gt;", and zero or negative levels give nothing.
        ''' </summary>
        Private Function GetFHIndent(cell) As String
            Dim Result As String = ""
            For x As Integer = 1 To IIf(cell, Me.CellIndentSize, Me.ParaIndentSize)
                Result &= ">"
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Left alignment is the default and produces no tag; "c" produces &lt;align="c"&gt;.
        ''' </summary>
        Private Function GetFHAlignment(cell) As String
            Dim Result As String
            Dim alignmentDef As String = IIf(cell, Me.CellAlignDef, Me.ParaAlignDef)
            If alignmentDef = "l" Then
                Result = ""
            Else
                Result = "<align=" & """" & alignmentDef & """>"
            End If
            Return Result
        End Function

        Private Function GetFHBullet(cell) As String
            Dim Result As String
            If IIf(cell, Me.CellBulletDef, Me.ParaBulletDef) = True Then
                Result = "*"
            Else
                Result = ""
            End If
            Return Result
        End Function

        ''' <summary>
        ''' Indent, alignment and bullet words arrive after the paragraph start has already been
        ''' written, so the prefix is spliced in at the remembered start index rather than appended.
        ''' For example, with ParaRowStartPos 5, indent 1 and alignment "c", the text "&gt;"
        ''' followed by &lt;align="c"&gt; is inserted at index 5. The pending position is then
        ''' cleared to -1.
        ''' </summary>
        Public Sub DisplayFHParagraphIndentAlignBullet(cell As Boolean, ByRef FHOut As String)
            ' Nothing is inserted while ParaRowStartPos is -1. If the combined prefix is empty the
            ' stored position is kept.
            If Me.ParaRowStartPos > -1 Then
                Dim FHCommand As String = GetFHIndent(cell) & GetFHAlignment(cell) & GetFHBullet(cell)
                If FHCommand <> "" Then
                    If cell Then
                        FHOut = FHOut.Substring(0, Me.CellRowStartPos) & FHCommand & FHOut.Substring(Me.CellRowStartPos)
                        Me.CellRowStartPos = -1
                    Else
                        FHOut = FHOut.Substring(0, Me.ParaRowStartPos) & FHCommand & FHOut.Substring(Me.ParaRowStartPos)
                        Me.ParaRowStartPos = -1
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs just after \trowd. It reads this row's alignment and left indent, then decides
        ''' whether the row continues the current table or starts a new one.
        ''' </summary>
        Public Sub NewTableRowCheck(ByRef RTFText As String, ByRef FHOut As String, ByRef pos As Integer)
            Dim rowAlign As String = "l"
            Dim indent As Integer = 0
            ' Scans row-definition words up to the first space, CR or LF. Only \trq? and \trleft
            ' are acted on; every other character is stepped over one at a time.
            While RTFText.Substring(pos, 1) <> " " And RTFText.Substring(pos, 1) <> vbCr And RTFText.Substring(pos, 1) <> vbLf
                If RTFText.Substring(pos, 4) = "\trq" Then
                    ' \trql, \trqc and \trqr leave the single letter "l", "c" or "r" as the row
                    ' alignment.
                    rowAlign = RTFText.Substring(pos + 4, 1)
                    pos += 5
                ElseIf RTFText.Substring(pos, 7) = "\trleft" Then
                    Dim ind As String = ""
                    pos += 7
                    ' Collects digits and a minus sign. \trleft-108 gives -108 \ 720 = 0 because
                    ' integer division truncates toward zero, and \trleft1440 gives 2 levels.
                    While IsNumeric(RTFText.Substring(pos, 1)) Or RTFText.Substring(pos, 1) = "-"
                        ind &= RTFText.Substring(pos, 1)
                        pos += 1
                    End While
                    indent = CInt(ind) \ 720
                Else
                    pos += 1
                End If
            End While
            ' Steps past the delimiter that ended the scan.
            pos += 1

            ' True when a new table must be started: either no table is open, or the open one has
            ' a different alignment or indent and has just been closed.
            Dim tableOpen As Boolean = False
            If Me.InsideTable Then
                If Me.TableAlign <> rowAlign Or Me.TableIndent <> indent Then
                    FHOut = FHOut & "</table>" & vbCrLf
                    tableOpen = True
                End If
            Else
                tableOpen = True
            End If
            If tableOpen Then
                Me.TableAlign = rowAlign
                Me.TableIndent = indent
                Me.ClearParaCellDef(False)
                Me.InsideTable = True
                ' Resetting the column count makes the next \cellx words write a fresh <table="
                ' header instead of starting a row.
                Me.TableColumnCount = 0
                Me.TableColumnCountCompleted = False

                ' A table's indent and alignment are written as a prefix before its header, just
                ' like a paragraph's.
                For x As Integer = 1 To Me.TableIndent
                    FHOut &= ">"
                Next

                If Me.TableAlign <> "l" Then
                    FHOut &= "<align=""" & Me.TableAlign & """>"
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs after \fldinst. It first collects the target after "HYPERLINK " up to the closing
        ''' brace of that group, then finds \fldrslt{ and collects the visible text up to its
        ''' closing brace. Only then does it write one &lt;rec=...&gt; or &lt;web=...&gt; tag.
        ''' </summary>
        Public Sub ProcessHyperLink(ByRef RTFText As String, ByRef FHOut As String, ByRef pos As Integer)
            Dim openBraceCount As Integer = 0
            Dim hyperlinkstart As Boolean = False
            Dim hyperlinkend As Boolean = False

            Dim hyperlink As String = ""
            Dim hyperlinktextstart As Boolean = False
            Dim hyperlinktextend As Boolean = False
            Dim hyperlinktext As String = ""
            ' Set after a backslash. It means the next characters belong to a control word, so
            ' they are skipped until a space ends the word.
            Dim escape As Boolean

            ' The brace counter follows nesting relative to where the field starts. The loop stops
            ' once the result text has closed and the count is back at zero, which leaves any
            ' outer closing braces for ParseRTF.
            While pos < RTFText.Length
                If Not hyperlinkstart Then
                    ' Ten characters are compared here, so this test needs ten characters still
                    ' left in the text.
                    If RTFText.Substring(pos, 10) = "HYPERLINK " Then
                        pos += 10
                        hyperlinkstart = True
                    End If
                End If

                If Not escape Then
                    If hyperlinkend And Not hyperlinktextstart Then
                        If RTFText.Substring(pos, 9) = "\fldrslt{" Then
                            openBraceCount += 1
                            pos += 9
                            If RTFText.Substring(pos, 1) = "\" And Char.IsLetter(RTFText.Substring(pos + 1, 1)) Then
                                While RTFText.Substring(pos, 1) <> " "
                                    pos += 1
                                End While
                            End If
                            hyperlinktextstart = True
                        End If
                    End If
                End If

                If hyperlinkstart And Not hyperlinkend And RTFText.Substring(pos, 1) = "}" Then
                    hyperlinkend = True
                    pos += 1
                    escape = False
                    openBraceCount -= 1
                ElseIf hyperlinktextstart And Not hyperlinktextend And RTFText.Substring(pos, 1) = "\" And Not escape And RTFText.Substring(pos + 1, 1) = "\" Then
                    escape = False
                    hyperlinktext &= RTFText.Substring(pos, 1)
                    pos += 2
                ElseIf hyperlinktextstart And Not hyperlinktextend And RTFText.Substring(pos, 1) = "}" Then
                    hyperlinktextend = True
                    pos += 1
                    openBraceCount -= 1
                ElseIf RTFText.Substring(pos, 1) = "\" And Not escape Then
                    escape = True
                    pos += 1
                ElseIf RTFText.Substring(pos, 1) = "{" And Not escape Then
                    openBraceCount += 1
                    pos += 1
                ElseIf RTFText.Substring(pos, 1) = "}" And Not escape Then
                    openBraceCount -= 1
                    pos += 1
                ElseIf escape And RTFText.Substring(pos, 1) = " " Then
                    escape = False
                    pos += 1
                ElseIf escape And RTFText.Substring(pos, 1) = "'" And hyperlinktextstart And Not hyperlinktextend Then
                    escape = False
                    pos += 1
                    If Uri.IsHexDigit(CChar(RTFText.Substring(pos, 1))) And Uri.IsHexDigit(CChar(RTFText.Substring(pos + 1, 1))) Then
                        Dim newchar As Char = Convert.ToChar(Convert.ToInt16(RTFText.Substring(pos, 2), 16))
                        hyperlinktext &= newchar
                        pos += 2
                    End If
                ElseIf Not escape Then
                    escape = False
                    If hyperlinkstart And Not hyperlinkend Then
                        hyperlink &= RTFText.Substring(pos, 1)
                    Else
                        If hyperlinktextstart And Not hyperlinktextend Then
                            hyperlinktext &= RTFText.Substring(pos, 1)
                        End If
                    End If
                    pos += 1
                Else
                    pos += 1
                End If

                If openBraceCount = 0 And hyperlinktextend Then
                    Exit While
                End If
            End While

            ' Removes surrounding spaces and quotes, so  "x"  becomes x.
            hyperlink = hyperlink.Trim().Trim(""""c)
            hyperlinktext = hyperlinktext.Trim()

            ' rec: links produce a record tag only for a numeric id or one of the three listed
            ' tokens. Any other rec: link writes nothing, and its visible text is lost.
            If hyperlink.StartsWith("rec:") Then
                If IsNumeric(hyperlink.Substring(4)) Or hyperlink.Substring(4) = "@INDM1@" Or hyperlink.Substring(4) = "@INDFT@" Or hyperlink.Substring(4) = "@INDMT@" Then
                    FHOut &= "<rec=" & hyperlink.Substring(4) & ",""" & AncestralSourcesGlobals.AutoTextFunctions.EscapeFunctionString(hyperlinktext, True) & """,text>"
                End If
            Else
                ' When the target and text match, the one-argument form is enough.
                If hyperlink = hyperlinktext Then
                    FHOut &= "<web=""" & AncestralSourcesGlobals.AutoTextFunctions.EscapeFunctionString(hyperlink, True) & """>"
                Else
                    If hyperlink.Length >= 2 AndAlso
                        (hyperlink.ToLower() = hyperlinktext.ToLower() AndAlso hyperlink.Substring(0, 1) <> hyperlinktext.Substring(0, 1) AndAlso hyperlink.Substring(1) = hyperlinktext.Substring(1)) Then
                        FHOut &= "<web=""" & AncestralSourcesGlobals.AutoTextFunctions.EscapeFunctionString(hyperlinktext, True) & """>"
                    Else
                        ' Otherwise both the target and the visible text are written, each escaped
                        ' by EscapeFunctionString.
                        FHOut &= "<web=""" & AncestralSourcesGlobals.AutoTextFunctions.EscapeFunctionString(hyperlink, True) & """,""" & AncestralSourcesGlobals.AutoTextFunctions.EscapeFunctionString(hyperlinktext, True) & """>"
                    End If
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' One entry of the RTF font table. Entries are added in the order they appear, and \fN later
    ''' looks them up by list position N.
    ''' </summary>
    Private Class FontInfo
        Public FontName As String
        Public FontFamily As String
        Public CharSet As String

        Public Sub New()
            FontName = ""
            FontFamily = ""
            CharSet = ""
        End Sub

        ''' <summary>
        ''' Drops the leading "f", so "froman" becomes "roman".
        ''' </summary>
        Public Sub SetFamily(s As String)
            FontFamily = s.Substring(1)
        End Sub

        ''' <summary>
        ''' Drops the eight characters of "fcharset", so "fcharset0" becomes "0".
        ''' </summary>
        Public Sub SetCharSet(s As String)
            CharSet = s.Substring(8)
        End Sub

        Public Sub SetFontName(s As String)
            FontName = s.Trim()
            ' The lookup uses the lowercased but untrimmed name. A missing key yields Nothing,
            ' CInt turns that into 0, no case matches, and the family read from the family word is
            ' kept. Codes 1 to 5 replace it.
            Select Case CInt(_FontHashTable(s.ToLower()))
                Case 1
                    FontFamily = "roman"
                Case 2
                    FontFamily = "swiss"
                Case 3
                    FontFamily = "modern"
                Case 4
                    FontFamily = "script"
                Case 5
                    FontFamily = "decor"
            End Select
        End Sub

        ''' <summary>
        ''' Any open font tag is closed first, so font tags never nest. A new tag is opened only
        ''' when this font differs from both the current and the default font.
        ''' </summary>
        Public Function GetFHFontReference(ByRef pi As ParseInfo)
            Dim Result As String = ""
            If pi.FontOpen Then
                Result = "</font>"
                pi.FontOpen = False
            End If

            If pi.CurrentFont <> FontName.ToLower() And pi.DefaultFont <> FontName.ToLower() Then
                Result &= "<font=""" & FontName & """"
                ' Possible outputs: <font="Times New Roman","roman",0> when a family is known (an
                ' empty charset becomes "0" and is stored back), <font="Name",,2> for family nil
                ' with a charset, and <font="Name"> otherwise.
                If FontFamily <> "nil" Then
                    If CharSet = "" Then
                        CharSet = "0"
                    End If
                    Result &= ",""" & FontFamily & """," & CharSet & ">"
                ElseIf CharSet <> "" Then
                    Result &= ",," & CharSet & ">"
                Else
                    Result &= ">"
                End If
                pi.FontOpen = True
            End If
            Return Result
        End Function
    End Class

    ''' <summary>
    ''' Shared across all instances, so the most recently constructed handler's control is the one
    ''' held.
    ''' </summary>
    Protected Shared CallingObject As Control
    '==================================================================================

    Private _DefaultFont As Font
    Public LinkedUsers As New List(Of Integer)

    ''' <summary>
    ''' Both lists are rebuilt for each conversion. Colour entries are six hex digits RRGGBB, and
    ''' list index 0 belongs to \cf1.
    ''' </summary>
    Private FontList As List(Of FontInfo)
    Private ColourTableList As List(Of String)
    ''' <summary>
    ''' Maps lowercased font names to family codes 1 to 5. Every constructor replaces it for all
    ''' instances.
    ''' </summary>
    Protected Shared _FontHashTable As Hashtable

    Public Sub New(DefaultFont As Font, e As Control, FontList As Hashtable)
        _DefaultFont = DefaultFont
        CallingObject = e
        _FontHashTable = FontList
    End Sub

    ''' <summary>
    ''' Strips a run of tags from the end of the text. Scanning backwards, a "&gt;" starts a tag and
    ''' the matching "&lt;" cuts the string there. The scan stops when a "&gt;" is preceded by "/",
    ''' or when the removed tag is not directly preceded by another "&gt;". Example:
    ''' "abc&lt;b&gt;&lt;i&gt;" becomes "abc&lt;b&gt;" and then "abc".
    ''' </summary>
    Private Sub RemoveEndCommands(ByRef FHOut As String)
        Dim seencommand As Boolean = True
        For x As Integer = FHOut.Length - 1 To 1 Step -1
            If seencommand And (FHOut.Substring(x, 1) = ">") Then
                If x > 0 Then
                    If Not FHOut.Substring(x - 1, 1) = "/" Then
                        seencommand = False
                    Else
                        Exit For
                    End If
                End If
            ElseIf Not seencommand And FHOut.Substring(x, 1) = "<" Then
                If x > 0 Then
                    If (Not FHOut.Substring(x - 1, 1) = "/") Then
                        seencommand = True
                        FHOut = FHOut.Substring(0, x)
                        ' Carries on only when another tag ends right before the one just removed.
                        If x <= 2 OrElse FHOut.Substring(x - 1, 1) <> ">" OrElse FHOut.Substring(x - 2, 1) = "/" Then
                            Exit For
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sizes are compared in whole points, and the tag gives the difference from the default. With
    ''' default 10, a size of 12 gives &lt;fs="+2"&gt;. A size of 8 gives &lt;fs="-2"&gt;, because
    ''' the minus comes from the difference itself.
    ''' </summary>
    Private Function DisplayFontSize(FontSize As Integer, ByRef pi As ParseInfo) As String
        Dim toReturn As String = ""
        ' Nothing is written when the size is unchanged.
        If pi.CurrentFontSize = -1 Or (pi.CurrentFontSize <> -1 And FontSize <> pi.CurrentFontSize) Then
            ' Going back to the default closes the size tag, but only if a change tag was written
            ' earlier.
            If FontSize = pi.DefaultFontSize Then
                If pi.CurrentFontSize <> -1 And pi.FontSizeChanged Then
                    toReturn = "</fs>"
                End If
            Else
                pi.CurrentFontSize = FontSize
                Dim sign As String = IIf(FontSize > pi.DefaultFontSize, "+", "")
                Dim diff As String = (FontSize - pi.DefaultFontSize)
                toReturn = "<fs=""" & sign & diff & """>"
                pi.FontSizeChanged = True
            End If
        End If
        ' The current size is recorded in every case so the next comparison uses it.
        pi.CurrentFontSize = FontSize
        Return toReturn
    End Function

    ''' <summary>
    ''' Reads \redR\greenG\blueB; entries up to the first "}" and stores each as hex. For example,
    ''' \red255\green0\blue128; becomes "FF0080".
    ''' </summary>
    Private Sub ProcessColourTable(ByRef RTFText As String, ByRef CurrentPos As Integer, ByRef pi As ParseInfo)
        Dim closepos As Integer = RTFText.IndexOf("}", CurrentPos)
        Dim retval As String = ""
        While RTFText.Substring(CurrentPos, 1) <> "}"
            Dim redpos As Integer = RTFText.IndexOf("\red", CurrentPos)
            ' The loop ends when no further \red appears before the closing brace. An entry
            ' without \red is never added.
            If Not (redpos > -1 And redpos < closepos) Then
                Exit While
            End If
            Dim greenpos As Integer = RTFText.IndexOf("\green", redpos)
            Dim bluepos As Integer = RTFText.IndexOf("\blue", greenpos)
            Dim semicolonpos As Integer = RTFText.IndexOf(";", bluepos)
            ' Right("0" & Hex(...), 2) pads single digits, so 5 becomes "05".
            retval = Right("0" & Hex(Val(RTFText.Substring(redpos + 4, greenpos - (redpos + 4)))), 2) &
                     Right("0" & Hex(Val(RTFText.Substring(greenpos + 6, bluepos - (greenpos + 6)))), 2) &
                     Right("0" & Hex(Val(RTFText.Substring(bluepos + 5, semicolonpos - (bluepos + 5)))), 2)
            ColourTableList.Add(retval)
            CurrentPos = semicolonpos
        End While
        ' Leaves the position on the closing brace so ParseRTF consumes it and leaves the colour
        ' table group.
        CurrentPos = closepos
    End Sub

    ''' <summary>
    ''' Entry point: the RTF string comes in and the markup is written to FHOut by reference.
    ''' </summary>
    Public Sub ConvertRTFtoFHFormat(ByRef RTFText As String, ByRef FHOut As String)
        Dim CurrentPos As Integer = 0
        Dim CurrentIndent As String = ""
        Dim BraceCount As Integer = 0
        Dim pi As New ParseInfo(_DefaultFont)

        ' In the font table a name is read only after a word that follows the \fN word. Adding
        ' \fnil gives a family-less entry such a word. Outside the font table \fnil matches no
        ' case and is ignored.
        If RTFText.Contains("{\f0 ") Then
            RTFText = RTFText.Replace("{\f0 ", "{\f0\fnil ")
        End If

        FontList = New List(Of FontInfo)
        ColourTableList = New List(Of String)

        ' Starting at level 0 makes the outer {\rtf1 group level 1, the only level whose plain
        ' text is kept.
        ParseRTF(RTFText, FHOut, CurrentPos, CurrentIndent, BraceCount, pi)
        ' URL wrapping runs after parsing, so it sees the markup with its backslash escapes
        ' already in place.
        ConvertURLs(FHOut)
    End Sub

    Public Sub ConvertURLs(ByRef FHText As String)
        ' Runs only when the option is set and the text contains a candidate prefix.
        If (AncestralSourcesGlobals.Opt IsNot Nothing AndAlso AncestralSourcesGlobals.Opt.GetBooleanValue("RTFAutoConvertURLs", "00")) AndAlso (FHText.Contains("http") Or FHText.Contains("www.")) Then
            Dim urllist As New List(Of String)({"https://", "http://", "www."})
            For Each httpstring In urllist
                Dim newText As String = ""
                Dim pos As Integer = 0
                While pos < FHText.Length
                    Dim httppos As Integer = FHText.IndexOf(httpstring, pos)
                    If httppos = -1 Then
                        newText &= FHText.Substring(pos, FHText.Length - pos)
                        Exit While
                    Else
                        ' A match inside an existing tag is copied up to and including its first
                        ' character. Scanning resumes one character later so the same match is not
                        ' found again.
                        If InsideFHGedcomCommand(FHText, httppos) Then
                            newText &= FHText.Substring(pos, httppos + 1 - pos)
                            pos = httppos + 1
                        Else
                            Dim curpos As Integer = httppos + httpstring.Length
                            Dim escaped As Boolean = False
                            ' The link ends at a space, CR or LF, or at an unescaped |, <, > or *.
                            ' A backslash escapes the next character and is kept in the link text.
                            While curpos < FHText.Length
                                Dim curchar As Char = FHText.Substring(curpos, 1)
                                If curchar = "\" And Not escaped Then
                                    'Unescape the next character
                                    escaped = True
                                Else
                                    If ((curchar = "|" Or curchar = "<" Or curchar = ">" Or curchar = "*") And Not escaped) Or curchar = vbCr Or curchar = vbLf Or curchar = " " Then
                                        Exit While
                                    Else
                                        If escaped Then
                                            escaped = False
                                        End If
                                    End If
                                End If
                                curpos += 1
                            End While
                            If curpos - httppos > 4 Then
                                newText &= FHText.Substring(pos, httppos - pos) & "<web=""" & FHText.Substring(httppos, curpos - httppos) & """>"
                                pos = curpos
                            Else
                                newText &= FHText.Substring(pos, httppos + 1 - pos)
                                pos = httppos + 1
                            End If
                        End If
                    End If
                End While
                FHText = newText
            Next
        End If
    End Sub

    ''' <summary>
    ''' Scans backwards from Pos, including Pos itself. The nearest "&lt;" not preceded by a
    ''' backslash means inside a tag. The nearest such "&gt;" means outside. Reaching the start with
    ''' neither means outside.
    ''' </summary>
    Private Function InsideFHGedcomCommand(FHText As String, Pos As Integer) As Boolean
        While Pos >= 0
            If FHText.Substring(Pos, 1) = "<" Then
                If Pos = 0 Then
                    Return True
                End If
                If FHText.Substring(Pos - 1, 1) <> "\" Then
                    Return True
                End If
            ElseIf FHText.Substring(Pos, 1) = ">" Then
                If Pos = 0 Then
                    Return False
                End If
                If FHText.Substring(Pos - 1, 1) <> "\" Then
                    Return False
                End If
            End If
            Pos -= 1
        End While
        Return False
    End Function

    ''' <summary>
    ''' Handles one brace group. A "{" recurses one level deeper and a "}" consumes itself and
    ''' returns. Because ThisFont is local, each font-table entry group starts with no current font.
    ''' </summary>
    Private Sub ParseRTF(ByRef RTFText As String, ByRef FHOut As String, ByRef CurrentPos As Integer, Parent As String, Level As Integer, ByRef pi As ParseInfo)
        Dim ThisFont As FontInfo = Nothing

        Do While CurrentPos <= RTFText.Length - 1
            ' Parent is passed by value here, so a group marked as the font table passes that down
            ' to its subgroups but not back to its siblings.
            If RTFText.Substring(CurrentPos, 1) = "{" Then
                CurrentPos += 1
                ParseRTF(RTFText, FHOut, CurrentPos, Parent, Level + 1, pi)
            ElseIf RTFText.Substring(CurrentPos, 1) = "\" Then
                CurrentPos += 1
                ' Escaped backslash and braces are copied at any level. A backslash is doubled so
                ' it stays escaped in the markup.
                If RTFText.Substring(CurrentPos, 1) = "\" Or RTFText.Substring(CurrentPos, 1) = "{" Or RTFText.Substring(CurrentPos, 1) = "}" Then
                    'We want to add the character anyway
                    FHOut = FHOut & RTFText.Substring(CurrentPos, 1)
                    If RTFText.Substring(CurrentPos, 1) = "\" Then
                        FHOut = FHOut & "\"
                    End If
                    CurrentPos += 1
                Else
                    ParseCommand(RTFText, FHOut, CurrentPos, Parent, Level, ThisFont, pi)
                End If
            Else
                ' Ends this group and hands control back to the enclosing call.
                If RTFText.Substring(CurrentPos, 1) = "}" Then
                    CurrentPos += 1
                    Exit Sub
                End If

                ' Text in deeper groups, such as the font and colour tables or field instructions,
                ' is dropped. Characters that have a meaning in the markup are escaped with a
                ' backslash.
                If Level = 1 Then
                    'Actual text we want to keep
                    Select Case RTFText.Substring(CurrentPos, 1)
                        Case "*", "<", "|", ">"
                            FHOut = FHOut & "\"
                        Case "\"
                            FHOut = FHOut & "\"
                    End Select
                    ' Line breaks in the RTF source are ignored, because output line breaks come
                    ' only from \par and table ends.
                    If RTFText.Substring(CurrentPos, 1) <> vbCr And RTFText.Substring(CurrentPos, 1) <> vbLf Then
                        FHOut = FHOut & RTFText.Substring(CurrentPos, 1)
                    End If
                End If
                CurrentPos += 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Inverts each channel as 255 minus its value. "FF0080" becomes "00FF7F".
    ''' </summary>
    Private Function ConvertColourFromDarkVersion(Original As String) As String
        For counter As Integer = 0 To 2
            Dim num As Integer = 255 - Integer.Parse(Original.Substring(counter * 2, 2), Globalization.NumberStyles.HexNumber)
            Original = Original.Remove(counter * 2, 2)
            Original = Original.Insert(counter * 2, num.ToString("X2"))
        Next
        Return Original
    End Function

    ' Parse commands and text
    Private Sub ParseCommand(ByRef RTFText As String, ByRef FHOut As String, ByRef CurrentPos As Integer, ByRef Parent As String, Level As Integer, ByRef ThisFont As FontInfo, ByRef pi As ParseInfo)
        ' Any error in one command shows a modal report with the RTF, the output so far and the
        ' position. Parsing then goes on from wherever the position was left.
        Try
            'Get Command
            Dim CompareText As String = ""
            While CurrentPos <= RTFText.Length - 1
                CompareText = CompareText & RTFText.Substring(CurrentPos, 1)
                CurrentPos += 1
                ' A word ends before a space, brace, backslash, CR or LF, and an ending space is
                ' consumed as the RTF delimiter. A word starting with "'" is not ended by a space,
                ' so the following text is gathered into it.
                If RTFText.Substring(CurrentPos, 1) = " " Or RTFText.Substring(CurrentPos, 1) = "{" Or RTFText.Substring(CurrentPos, 1) = "}" Or RTFText.Substring(CurrentPos, 1) = "\" Or (RTFText.Substring(CurrentPos, 1) = vbCr Or RTFText.Substring(CurrentPos, 1) = vbLf) Then
                    If Not (RTFText.Substring(CurrentPos, 1) = " " And CompareText.StartsWith("'")) Then
                        If RTFText.Substring(CurrentPos, 1) = " " Then
                            CurrentPos += 1
                        End If
                        Exit While
                    End If
                End If
            End While

            ' The original case is kept for decoding hex and numbers, while the lowercased copy is
            ' used for matching.
            Dim CommandText As String = CompareText
            CompareText = CompareText.ToLower().Trim()

            ' Parent becomes "fonttbl" through the \fonttbl case below, so every word in the rest
            ' of that group is read as font data.
            If Parent = "fonttbl" Then
                '===================================================================================================================================================================
                '==================================================== If we are actually in the font table =========================================================================
                '===================================================================================================================================================================
                If CompareText.StartsWith("f") And ThisFont Is Nothing Then
                    ThisFont = New FontInfo()
                    FontList.Add(ThisFont)
                Else
                    Select Case CompareText
                        Case "fnil", "froman", "fswiss", "fmodern", "fscript", "fdecor", "ftech", "fbidi"
                            ThisFont.SetFamily(CompareText)
                        Case Else
                            If CompareText.StartsWith("fcharset") Then
                                ThisFont.SetCharSet(CompareText)
                            End If
                    End Select

                    ' A space before the current position means the word was ended by a space, so
                    ' the font name follows it. The name runs up to, but not including, ";". For
                    ' example, {\f1\fswiss\fcharset0 Arial;} gives the name Arial.
                    If RTFText.Substring(CurrentPos - 1, 1) = " " Then
                        Dim FName As String = ""
                        While CurrentPos <= RTFText.Length - 1
                            FName = FName & RTFText.Substring(CurrentPos, 1)
                            CurrentPos += 1
                            If RTFText.Substring(CurrentPos, 1) = ";" Then Exit While
                        End While
                        ThisFont.SetFontName(FName)
                    End If
                End If
            Else
                '=======================================================================================================================================================================
                '========================================================================= End of Font Table ===========================================================================
                '=======================================================================================================================================================================
                'We are now entering the main text body of the document and aren't in the font table

                If Level = 1 Then
                    ' \'hh at level 1 is written as the character whose code is the hex byte.
                    If CompareText.StartsWith("'") And (CompareText.Length >= 3) Then
                        Dim ReturnValue As Char = Convert.ToChar(Convert.ToInt16(CommandText.Substring(1, 2), 16)) 'Hex to characters
                        FHOut = FHOut & ReturnValue
                        ' Anything read past the two hex digits is ordinary text swept into the
                        ' word by the rule above, so it is written back with markup characters
                        ' escaped as for body text.
                        If CommandText.Length > 3 Then
                            For Each c As Char In CommandText.Substring(3)
                                If c = "*"c Or c = "<"c Or c = "|"c Or c = ">"c Then
                                    FHOut &= "\"
                                End If
                                FHOut &= c
                            Next
                        End If
                    ElseIf CompareText.StartsWith("u") And CompareText.Length >= 4 AndAlso IsNumeric(CompareText.Substring(1, CompareText.Length - 2)) Then
                        Dim ReturnValue As Char = Convert.ToChar(Convert.ToUInt16(Hex(Convert.ToInt16(CommandText.Substring(1, CommandText.Length - 2), 10)), 16))
                        FHOut &= ReturnValue
                    ElseIf CompareText.StartsWith("f") And CompareText.Length >= 2 AndAlso IsNumeric(CompareText.Substring(1)) Then
                        FHOut = FHOut & FontList(Val(CompareText.Substring(1))).GetFHFontReference(pi)
                    ElseIf CompareText.StartsWith("fs") And CompareText.Length >= 3 AndAlso IsNumeric(CompareText.Substring(2)) Then
                        If IsNumeric(CompareText.Substring(2)) Then
                            ' Half-points are divided by 2 and rounded half to even, so \fs24
                            ' gives 12, \fs21 gives 10, and \fs23 gives 12.
                            FHOut = FHOut & DisplayFontSize(CInt(CompareText.Substring(2) / 2), pi)
                        End If
                    ElseIf CompareText.StartsWith("cf") And CompareText.Length >= 3 AndAlso IsNumeric(CompareText.Substring(2)) Then
                        Dim ColourNumber As Integer = CInt(CompareText.Substring(2))
                        If ColourNumber = 0 Then
                            FHOut &= "</clr>"
                        Else
                            Dim ColourVal As String = ColourTableList.Item(ColourNumber - 1)
                            'If there is no custom user colour scheme, this is the standard light blue scheme and no change is needed here
                            If Not (AncestralSourcesGlobals.ColourSchemeCurrent Is Nothing) Then
                                If AncestralSourcesGlobals.ColourSchemeCurrent.RichTextDarkMode = True Then
                                    ColourVal = ConvertColourFromDarkVersion(ColourVal)
                                End If
                            End If
                            FHOut &= "<clr=" & """" & ColourVal & """" & ">"
                        End If

                    ElseIf CompareText.StartsWith("highlight") And CompareText.Length >= 10 AndAlso IsNumeric(CompareText.Substring(9)) Then
                        Dim ColourNumber As Integer = CInt(CompareText.Substring(9))
                        If ColourNumber = 0 Then
                            FHOut &= "</hl>"
                        Else
                            FHOut &= "<hl=" & """" & ColourTableList.Item(ColourNumber - 1) & """" & ">"
                        End If

            '======================================================================================================================================================================
            '================================================================ Begin paragraph/table styling =======================================================================
            '======================================================================================================================================================================
                    ElseIf CompareText.StartsWith("li") And CompareText.Length >= 3 AndAlso IsNumeric(CompareText.Substring(2)) Then
                        If IsNumeric(CompareText.Substring(2)) Then
                            pi.RecordIndentDefinition(CInt(CompareText.Substring(2)) \ 720)
                        End If

                    ElseIf CompareText.StartsWith("cellx") And pi.InsideTable Then
                        ' For a new row after the header is done, a column layout that differs
                        ' from the recorded one closes the current table. A fresh header is then
                        ' built from this \cellx.
                        If pi.TableColumnCountCompleted And pi.CurrentTableDef <> "" And Not pi.TableInRow Then
                            Dim endTableDef As Integer = RTFText.IndexOf("\pard", CurrentPos)
                            Dim currentTableDef As String = RTFText.Substring(CurrentPos - CompareText.Length, endTableDef - (CurrentPos - CompareText.Length))
                            If currentTableDef <> pi.CurrentTableDef Then
                                pi.CurrentTableDef = currentTableDef
                                FHOut = FHOut & "</table>" & vbCrLf
                                pi.CurrentTableDef = ""
                                pi.TableColumnCountCompleted = False
                                pi.TableColumnCount = 0
                            End If
                        End If

                        If Not pi.TableColumnCountCompleted Then
                            If pi.CurrentTableDef = "" Then
                                Dim endTableDef As Integer = RTFText.IndexOf("\pard", CurrentPos)
                                pi.CurrentTableDef = RTFText.Substring(CurrentPos - CompareText.Length, endTableDef - (CurrentPos - CompareText.Length))
                            End If
                            If IsNumeric(CompareText.Substring(5)) Then
                                Dim CellDefWidth As Integer = CInt(CompareText.Substring(5))
                                If pi.TableColumnCount = 0 Then
                                    FHOut = FHOut & "<table=" & """" & CellDefWidth
                                Else
                                    FHOut = FHOut & "|" & (CellDefWidth - pi.TableColumnPreviousWidth)
                                End If

                                pi.TableColumnPreviousWidth = CellDefWidth
                                pi.TableColumnCount += +1
                            End If
                        Else
                            ' The first \cellx of a later row opens it. The start position points
                            ' just before the trailing space so a cell prefix lands after <row>.
                            If Not pi.TableInRow Then
                                pi.TableInRow = True
                                FHOut = FHOut & "<row> "
                                pi.ClearParaCellDef(True)
                                pi.CellRowStartPos = FHOut.Length - 1
                            End If
                        End If
                    End If
                End If

                ' These words apply at any level outside the font table. Each toggle writes a tag
                ' only when the state changes, so repeated \b adds a single <b>.
                Select Case CompareText
                    Case "b"
                        If Not pi.BoldOpen Then
                            FHOut = FHOut & "<b>"
                            pi.BoldOpen = True
                        End If

                    Case "b0"
                        If pi.BoldOpen Then
                            FHOut = FHOut & "</b>"
                            pi.BoldOpen = False
                        End If

                    Case "ul"
                        If Not pi.UnderlineOpen Then
                            FHOut = FHOut & "<u>"
                            pi.UnderlineOpen = True
                        End If

                    Case "ulnone"
                        If pi.UnderlineOpen Then
                            FHOut = FHOut & "</u>"
                            pi.UnderlineOpen = False
                        End If

                    Case "i"
                        If Not pi.ItalicOpen Then
                            FHOut = FHOut & "<i>"
                            pi.ItalicOpen = True
                        End If

                    Case "i0"
                        If pi.ItalicOpen Then
                            FHOut = FHOut & "</i>"
                            pi.ItalicOpen = False
                        End If

                    Case "strike"
                        If Not pi.StrikeOpen Then
                            FHOut = FHOut & "<s>"
                            pi.StrikeOpen = True
                        End If

                    Case "strike0"
                        If pi.StrikeOpen Then
                            FHOut = FHOut & "</s>"
                            pi.StrikeOpen = False
                        End If

                    Case "par"
                        ' The finished paragraph or cell gets its pending prefix before the line
                        ' break, and then the start of the next one is recorded.
                        pi.DisplayFHParagraphIndentAlignBullet(pi.InsideTable, FHOut)
                        FHOut &= vbCrLf
                        If pi.InsideTable Then
                            pi.CellRowStartPos = FHOut.Length 'Start of para, remember this if there is an indent, alignment or bullet following
                        Else
                            pi.ParaRowStartPos = FHOut.Length 'For non table rows, this code is always the first (ignoring fonts) that follows on from \pard
                        End If

                    ' Inside a table whose header is still open, \pard closes the header and opens
                    ' the first row. Otherwise it resets the paragraph or cell settings it applies
                    ' to.
                    Case "pard"
                        If pi.InsideTable And Not pi.TableColumnCountCompleted And pi.TableColumnCount > 0 Then
                            FHOut &= """" & ">" & vbCrLf
                            pi.TableColumnCountCompleted = True
                            FHOut &= "<row> "
                        Else
                            pi.ClearParaCellDef(pi.InsideTable)
                        End If

                        If pi.InsideTable Then
                            pi.CellRowStartPos = FHOut.Length 'Start of para, remember this if there is an indent, alignment or bullet following
                        Else
                            pi.ParaRowStartPos = FHOut.Length 'For non table rows, this code is always the first (ignoring fonts) that follows on from \pard
                        End If

                        ' A \pard not directly followed by \intbl ends the table, as does one too
                        ' near the end of the text to check.
                        If pi.InsideTable Then
                            If CurrentPos <= RTFText.Length - 7 Then
                                If RTFText.Substring(CurrentPos, 6) = "\intbl" Then
                                    'still inside table so carry on
                                Else
                                    pi.InsideTable = False
                                    FHOut = FHOut & "</table>" & vbCrLf
                                End If
                            Else
                                pi.InsideTable = False
                                FHOut = FHOut & "</table>" & vbCrLf
                            End If

                        End If

                    ' The row-definition scan moves CurrentPos past the row's alignment and indent
                    ' words.
                    Case "trowd"
                        pi.NewTableRowCheck(RTFText, FHOut, CurrentPos)

                    ' Each cell gets its pending prefix. It is then closed as the row's end when
                    ' \row follows directly, or with a " | " separator otherwise, and the next
                    ' cell's start is recorded.
                    Case "cell"
                        If pi.InsideTable Then
                            pi.DisplayFHParagraphIndentAlignBullet(True, FHOut)
                            If CurrentPos <= RTFText.Length - 4 Then
                                If RTFText.Substring(CurrentPos, 4) = "\row" Then
                                    FHOut = FHOut & " </row>" & vbCrLf
                                    pi.ClearParaCellDef(True)
                                    pi.TableInRow = False
                                Else
                                    FHOut = FHOut & " | "
                                End If
                            Else
                                FHOut = FHOut & " | "
                            End If
                            pi.CellRowStartPos = FHOut.Length
                        End If
                    ' Stores the letter after "q": "c", "r" or "j". Left alignment comes back
                    ' through ClearParaCellDef.
                    Case "qc", "qr", "qj" 'alignment C,R,Justified
                        pi.RecordAlignmentDefinition(CompareText.Substring(1))
            '========================================================================================================================================================================
            'End of Paragraph and table styling
            '========================================================================================================================================================================
                    Case "fonttbl" 'Start reading the font table
                        ' Parent is ByRef, so this marks the rest of the calling group as the font
                        ' table.
                        Parent = "fonttbl"
                    Case "colortbl" 'Read the colour map
            '========================================================================================================================================================================
            'Start of Colour Table and bullet code
            '========================================================================================================================================================================
                        ' Colour 0, the default that \cf0 closes, is empty in Windows' table (" ;")
                        ' and written out in Mono's ("\red0\green0\blue0;"), so reading starts after it.
                        CurrentPos = RTFText.IndexOf(";", CurrentPos)
                        ' Reading starts after colour 0, and afterwards the position sits on the
                        ' table's closing brace.
                        ProcessColourTable(RTFText, CurrentPos, pi)
                    ' When ";" directly follows the word it is read as part of the word, so the
                    ' position is already past colour 0.
                    Case "colortbl;"
                        ProcessColourTable(RTFText, CurrentPos, pi)
                    Case "rtf1" 'Document start
                        Parent = "rtf1"
                    ' At level 1, \'b7 is written as text by the branch above. Inside a level 2
                    ' group it is taken as a bullet marker for the current paragraph or cell.
                    Case "'b7"
                        If Level = 2 Then
                            pi.RecordBulletDefinition()
                        End If
            '========================================================================================================================================================================
            'End of Colour Table and bullet code
            '========================================================================================================================================================================
                    Case "fldinst"
                        ' The whole field instruction and its result are consumed here, because
                        ' result text in nested groups would otherwise be dropped.
                        pi.ProcessHyperLink(RTFText, FHOut, CurrentPos)

                    ' Tabs are kept only in body text at level 1.
                    Case "tab"
                        If Level = 1 Then
                            FHOut = FHOut & vbTab
                        End If
                End Select
            End If
        Catch ex As Exception
            ' The report includes the complete input and output so far, so it can be long.
            Dim s As String = "**ParseCommand Error** " & vbCrLf
            s = s & "*RTFText*: " & RTFText & vbCrLf
            s = s & "*FH Out*: " & FHOut & vbCrLf
            s = s & "*CurrentPos*: " & CurrentPos.ToString() & vbCrLf
            s &= "==============================================" & vbCrLf
            s = s & "*Error*: " & ex.Message & vbCrLf & ex.StackTrace & vbCrLf
            Lanlevo_Sources_Functions.ImageViewerOnTopCheckBefore()
            ' The dialog is modal, so the conversion waits until it is dismissed.
            My.Forms.frmErrorViewer.ShowDialog(s, False)
            My.Forms.frmErrorViewer.Close()
            Lanlevo_Sources_Functions.ImageViewerOnTopCheckAfter()
        End Try
    End Sub

    ''' <summary>
    ''' Collects a run of consecutive \cellxN words, starting one character before CurrentPos.
    ''' "\cellx2000\cellx5000\pard" gives "\cellx2000\cellx5000".
    ''' </summary>
    Private Function GetTableDef(RTFText As String, CurrentPos As Integer) As String
        Dim pt As Integer = CurrentPos - 1
        ' Six characters are compared on each pass, and digits after each \cellx are skipped.
        While RTFText.Substring(pt, 6) = "\cellx"
            pt += 6
            While IsNumeric(RTFText.Substring(pt, 1))
                pt += 1
            End While
        End While
        ' Returns the text from the starting point up to the first character that is not part of
        ' the run.
        Return RTFText.Substring(CurrentPos - 1, pt - (CurrentPos - 1))
    End Function
End Class
